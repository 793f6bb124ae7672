' Handles schema validation messages, rebuilds the editor text from a compiled schema or a
' temporary XML file, and pushes an edited cell value back into the database tree. ReWriteXMLTree
' builds a table marker and cell tag that CheckNode then searches for, depth-first. For UTF-16
' files, the first character is kept in AppDefaults and removed from the text.
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits UserControl

#Region "Validation"
#Region "callback validation"
    Public Sub ValidationCallbackOne(ByVal sender As Object, ByVal args As ValidationEventArgs)
        BottomPanelActivate(args.Message, 0, 0)
    End Sub
#End Region
#Region "SchemaFromXSD"
    ' Write XMLSChema to RichTextBox and validate
    Private Sub CompileSchemaToText(ByVal rewriteText As Boolean)
        ' Compile errors go to the bottom panel through ReportSchemaValidation before the schema
        ' is serialized.
        schema.Compile(AddressOf ReportSchemaValidation)
        Dim sw As New System.IO.StringWriter
        schema.Write(sw)
        ' Without rewriteText the schema is only compiled and checked, and the text box is left as
        ' it is.
        If rewriteText Then
            rchTextBox.Text = InDeclaredEncoding(sw.ToString)
            rchTextBox.Modified = False
        End If
    End Sub
    Private Sub ReportSchemaValidation(ByVal sender As Object, ByVal e As ValidationEventArgs)
        BottomPanelActivate(e.Message, 0, 0)
    End Sub
#End Region
#Region "Schema for the xml file being edited"
    Private Sub LoadSchemaTree()
        tvSchema.Nodes.Clear()
        Dim rootNode As New TreeNode("Schema:")
        ' Line and position are reset to zero before the schema becomes the root node's Tag.
        schema.LineNumber = 0
        schema.LinePosition = 0
        rootNode.Tag = schema
        tvSchema.Nodes.Add(rootNode)
    End Sub
#End Region


#End Region
#Region "ReCreate"

    Public Sub ReWriteXMLScript(ByVal tempXMLfileName As String)
        With rchTextBox
            If isUtf16 = False Then
                .LoadFile(tempXMLfileName, RichTextBoxStreamType.PlainText)
            Else
                .LoadFile(tempXMLfileName, RichTextBoxStreamType.UnicodePlainText)
                ' The first character is stored as the byte order mark and cut from the text, so
                ' the editor shows only the document.
                AppDefaults.ByteOrderMark = Mid(rchTextBox.Text, 1, 1)
                rchTextBox.Text = Mid(rchTextBox.Text, 2)
            End If
            .Refresh()
            .Modified = False
        End With

    End Sub
    Public Sub ReWriteXMLTree(ByVal tbl As String, ByVal row As Integer, ByVal col As Integer, ByVal val As String, ByVal fld As String)
        Dim cellTag As String
        Dim tableMarker As String
        ' Keeps the text after the last dot, so "db.Orders" becomes "Orders" plus the table mark,
        ' while a name with no dot is kept whole.
        tableMarker = Mid(tbl, IIf(InStrRev(tbl, ".") > 0, InStrRev(tbl, ".") + 1, 1)) & StringConstants.strTableTagMark
        cellTag = StringConstants.strRowTagMark & row & StringConstants.strColumnTagMark & col & StringConstants.strFieldTagMark & fld
        CheckNode(XMLTrVw.DBtrVw.Nodes, tableMarker, cellTag, val)
    End Sub

    Public Function CheckNode(ByVal nodes As TreeNodeCollection, ByVal findTbl As String, ByVal findTag As String, ByVal val As String) As Boolean
        Try
            For Each n As TreeNode In nodes
                If n.Tag <> String.Empty Then
                    ' A node matches when its tag contains the table marker and ends with the cell
                    ' tag, and the first match found stops the search.
                    If InStr(CStr(n.Tag), findTbl) > 0 And Microsoft.VisualBasic.Right(CStr(n.Tag), Len(findTag)) = findTag Then
                        n.Text = val
                        Return True
                    End If
                End If
                If CheckNode(n.Nodes, findTbl, findTag, val) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
        End Try
    End Function
    Private Sub BuildSchemaTreeSafely(ByVal theSchema As XmlSchema, ByVal parentNode As TreeNode)
        Try
            AddSchemaNode(theSchema, parentNode, "")
        Catch ex As Exception
            ' Errors from AddSchemaNode are shown here instead of being passed to the caller.
            MessageBox.Show(ex.Message, "XSD Schema Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

End Class
End Namespace
