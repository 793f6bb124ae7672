Imports System.IO

Namespace FenlaRen
''' <summary>
''' The main window: hosts the XMLView and answers what it asks of its host by late binding.
''' </summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents View As XMLView
    ''' <summary>
    ''' The file the document is saved to; empty for a new document not yet saved.
    ''' </summary>
    Private fileName As String = ""

    Public Sub New()
        MyBase.New()
        View = New XMLView
        Name = "Form1"
        Text = "FenlaRen"
        ClientSize = New Size(900, 600)
        Controls.Add(View)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Directory.CreateDirectory(AppDefaults.UserDataFolder)
        If AppDefaults.CommandLineFile.Trim <> "" Then OpenPath(AppDefaults.CommandLineFile.Trim, AppDefaults.CommandLineFile.Trim)
    End Sub

    Private Sub OpenPath(ByVal path As String, ByVal saveTo As String)
        fileName = saveTo
        View.XMLfileName = Dir(path)
        View.PopulateTabs(path)
        AppDefaults.DocumentChanged = False
        Text = Dir(path) & " - FenlaRen"
    End Sub

    ''' <summary>
    ''' Opens a new document: 1 an XML document, 2 an XSD schema.
    ''' </summary>
    Public Sub createNewFile(ByVal kind As Integer)
        If Not CheckFileModified() Then Exit Sub
        Directory.CreateDirectory(AppDefaults.UserDataFolder)
        Dim path As String = AppDefaults.UserDataFolder & IIf(kind = 2, "New1.xsd", "New1.xml").ToString
        If kind = 2 Then
            File.WriteAllText(path, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"">" & vbLf & "</xs:schema>" & vbLf)
        Else
            File.WriteAllText(path, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<root>" & vbLf & "</root>" & vbLf)
        End If
        OpenPath(path, "")
    End Sub

    ''' <summary>
    ''' Assign XSD to XML: a new document holding the view's data with its schema, the one the
    ''' schema tree shows, inside it. kind is 1, an XML document, as for createNewFile.
    ''' </summary>
    Public Sub createNewFileWithSchema(ByVal kind As Integer)
        If Not CheckFileModified() Then Exit Sub
        Dim path As String = AppDefaults.UserDataFolder & "New1.xml"
        ' As Assign XSD from file does, the schema goes beside the data's root, both in an element
        ' named after the document (encoded as an element name), so the root is validated.
        Using writer As New XmlTextWriter(path, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.WriteStartDocument()
            writer.WriteStartElement(XmlConvert.EncodeLocalName(View.XMLfileName))
            View.XMLTrVw.DataSet.WriteXmlSchema(writer)
            View.XMLTrVw.DataSet.WriteXml(writer, XmlWriteMode.IgnoreSchema)
            writer.WriteEndElement()
        End Using
        OpenPath(path, "")
    End Sub

    ''' <summary>
    ''' Opens the file chosen; a cancelled dialog leaves the document as it was.
    ''' </summary>
    Public Sub OpenFile()
        Using dlg As New OpenFileDialog
            dlg.Filter = "XML Files (*.xml)|*.xml|XSD Schema Files (*.xsd)|*.xsd|All Files (*.*)|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK AndAlso CheckFileModified() Then OpenPath(dlg.FileName, dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the script text to the open file, asking where for a new document; False when it is
    ''' not saved.
    ''' </summary>
    Public Function SaveFile() As Boolean
        View.ScriptFromData()
        If fileName = "" Then
            Using dlg As New SaveFileDialog
                dlg.FileName = View.XMLfileName
                dlg.Filter = "XML Files (*.xml)|*.xml|XSD Schema Files (*.xsd)|*.xsd|All Files (*.*)|*.*"
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
                fileName = dlg.FileName
            End Using
        End If
        Try
            ' In the encoding the document declares; UTF-8 when it declares none.
            File.WriteAllText(fileName, View.rchTextBox.Text, RSRichTextBox.DeclaredEncoding)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "File is not saved", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        View.rchTextBox.Modified = False
        AppDefaults.DocumentChanged = False
        View.XMLfileName = Dir(fileName)
        Text = Dir(fileName) & " - FenlaRen"
        Return True
    End Function

    Public Sub PrintDocument()
        View.ScriptFromData()
        View.PrintPreviewDialog1.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Offers to save a changed document before it is replaced. False when the save offered did not
    ''' happen: the document stays. Else what replaces it is a new document, with no file yet.
    ''' </summary>
    Public Function CheckFileModified() As Boolean
        View.ScriptFromData()
        If AppDefaults.DocumentChanged AndAlso MessageBox.Show("Save the changes to " & Text & "?", "FenlaRen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes AndAlso Not SaveFile() Then Return False
        AppDefaults.DocumentChanged = False
        fileName = ""
        Return True
    End Function

End Class
End Namespace
