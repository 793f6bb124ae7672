Namespace FenlaRen
''' <summary>
''' The Tree tab: each table of the DataSet, its rows, and each row's field values, with the
''' record count below. A field node's Tag is table &amp; strTableTagMark &amp; strRowTagMark &amp;
''' row &amp; strColumnTagMark &amp; column &amp; strFieldTagMark &amp; field name, the form CheckNode
''' looks for; an edit of a field node goes into the DataSet at once.
''' </summary>
Partial Public Class DBTreeView

    ''' <summary>
    ''' The document's prolog, one entry per node: NodeType &amp; strPrologNameMark &amp; Name &amp;
    ''' strPrologValueMark &amp; Value &amp; strPrologEndMark, and for a DOCTYPE its external
    ''' identifier after them.
    ''' </summary>
    Public TopStrings(0) As Object
    ''' <summary>
    ''' TopStrings taken apart, one row per entry: node type, name, value, external identifier.
    ''' </summary>
    Public TopStringsEdit(,) As String
    ''' <summary>
    ''' Set when the user changes the data in the tree.
    ''' </summary>
    Public Modified As Boolean
    Private data As DataSet

    ''' <summary>
    ''' Setting builds the tree and TopStringsEdit; the data as set counts as unchanged. Getting
    ''' gives the same DataSet, which holds the tree's edits.
    ''' </summary>
    Public Property DataSet() As DataSet
        Get
            Return data
        End Get
        Set(ByVal value As DataSet)
            data = value
            data.AcceptChanges()
            Modified = False
            ReDim TopStringsEdit(UBound(TopStrings), 3)
            For i As Integer = 0 To UBound(TopStrings)
                Dim parts() As String = Split(Replace(Replace(TopStrings(i) & "", StringConstants.strPrologValueMark, StringConstants.strPrologNameMark), _
                        StringConstants.strPrologEndMark, StringConstants.strPrologNameMark), StringConstants.strPrologNameMark, 4)
                If parts.Length = 4 Then
                    For j As Integer = 0 To 3
                        TopStringsEdit(i, j) = parts(j)
                    Next
                End If
            Next
            DBtrVw.BeginUpdate()
            DBtrVw.Nodes.Clear()
            For Each t As DataTable In data.Tables
                Dim tableNode As TreeNode = DBtrVw.Nodes.Add(t.TableName)
                tableNode.Tag = t.TableName & StringConstants.strTableTagMark
                For r As Integer = 0 To t.Rows.Count - 1
                    Dim rowNode As TreeNode = tableNode.Nodes.Add(t.TableName & " " & (r + 1))
                    rowNode.Tag = tableNode.Tag & StringConstants.strRowTagMark & r
                    ' Columns that only join nested tables are not shown.
                    For c As Integer = 0 To t.Columns.Count - 1
                        If t.Columns(c).ColumnMapping <> MappingType.Hidden Then
                            rowNode.Nodes.Add(t.Rows(r)(c).ToString).Tag = rowNode.Tag & StringConstants.strColumnTagMark & c _
                                    & StringConstants.strFieldTagMark & t.Columns(c).ColumnName
                        End If
                    Next
                Next
            Next
            DBtrVw.EndUpdate()
        End Set
    End Property

    ''' <summary>
    ''' Places the view in its panel below the panel's 25-pixel row of tree buttons.
    ''' </summary>
    Public WriteOnly Property cSize() As Size
        Set(ByVal value As Size)
            SetBounds(0, 25, value.Width, Math.Max(value.Height - 25, 0))
        End Set
    End Property

    ''' <summary>
    ''' A node's Tag in its parts: table, "", row, column, field name, as far as the node has them.
    ''' </summary>
    Private Function TagParts(ByVal node As TreeNode) As String()
        Return Split(Replace(Replace(Replace(node.Tag & "", StringConstants.strRowTagMark, StringConstants.strTableTagMark), _
                StringConstants.strColumnTagMark, StringConstants.strTableTagMark), StringConstants.strFieldTagMark, StringConstants.strTableTagMark), StringConstants.strTableTagMark)
    End Function

    ''' <summary>
    ''' The data row of a row node or field node; Nothing for a table node.
    ''' </summary>
    Public Function NodeRow(ByVal node As TreeNode) As DataRow
        Dim parts() As String = TagParts(node)
        If parts.Length < 3 Then Return Nothing
        Return data.Tables(parts(0)).Rows(CInt(parts(2)))
    End Function

    ''' <summary>
    ''' Puts text into the field a field node stands for and shows it there. False, with nothing
    ''' changed, for any other node or a value the column's type does not take.
    ''' </summary>
    Public Function SetField(ByVal node As TreeNode, ByVal text As String) As Boolean
        Dim parts() As String = TagParts(node)
        If parts.Length < 5 Then Return False
        Try
            NodeRow(node)(CInt(parts(3))) = text
        Catch ex As Exception
            Return False
        End Try
        node.Text = text
        Modified = True
        Return True
    End Function

    Private Sub FieldEditStart(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles DBtrVw.BeforeLabelEdit
        e.CancelEdit = TagParts(e.Node).Length < 5
    End Sub

    Private Sub FieldEditEnd(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles DBtrVw.AfterLabelEdit
        ' A label of Nothing means the edit was left without a change.
        If e.Label IsNot Nothing Then e.CancelEdit = Not SetField(e.Node, e.Label)
    End Sub

    ''' <summary>
    ''' The rows of all tables; 0 with no data, as for a schema.
    ''' </summary>
    Public Function DataSetRecordsCount(ByVal ds As DataSet) As Integer
        Dim count As Integer = 0
        If ds Is Nothing Then Return 0
        For Each t As DataTable In ds.Tables
            count += t.Rows.Count
        Next
        Return count
    End Function

    ''' <summary>
    ''' The style a font dialog saved as text, e.g. "Bold, Italic".
    ''' </summary>
    Public Function FontValue(ByVal style As String) As FontStyle
        Return CType([Enum].Parse(GetType(FontStyle), style), FontStyle)
    End Function

End Class
End Namespace
