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
        If AppDefaults.SearchText.Trim <> "" Then OpenPath(AppDefaults.SearchText.Trim, AppDefaults.SearchText.Trim)
    End Sub

    Private Sub OpenPath(ByVal path As String, ByVal saveTo As String)
        fileName = saveTo
        View.XMLfileName = Dir(path)
        View.PopulateTabs(path)
        AppDefaults.WordWrap = False
        Text = Dir(path) & " - FenlaRen"
    End Sub

    ''' <summary>
    ''' Opens a new document: 1 an XML document, 2 an XSD schema.
    ''' </summary>
    Public Sub createNewFile(ByVal kind As Integer)
        CheckFileModified()
        Directory.CreateDirectory(AppDefaults.UserDataFolder)
        Dim path As String = AppDefaults.UserDataFolder & IIf(kind = 2, "New1.xsd", "New1.xml").ToString
        If kind = 2 Then
            File.WriteAllText(path, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"">" & vbLf & "</xs:schema>" & vbLf)
        Else
            File.WriteAllText(path, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<root>" & vbLf & "</root>" & vbLf)
        End If
        OpenPath(path, "")
    End Sub

    Public Sub OpenFile()
        CheckFileModified()
        Using dlg As New OpenFileDialog
            dlg.Filter = "XML Files (*.xml)|*.xml|XSD Schema Files (*.xsd)|*.xsd|All Files (*.*)|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenPath(dlg.FileName, dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the script text to the open file, asking where for a new document.
    ''' </summary>
    Public Sub SaveFile()
        View.ScriptFromData()
        If fileName = "" Then
            Using dlg As New SaveFileDialog
                dlg.FileName = View.XMLfileName
                dlg.Filter = "XML Files (*.xml)|*.xml|XSD Schema Files (*.xsd)|*.xsd|All Files (*.*)|*.*"
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                fileName = dlg.FileName
            End Using
        End If
        Try
            ' In the encoding the document declares; UTF-8 when it declares none.
            File.WriteAllText(fileName, View.rchTextBox.Text, RSRichTextBox.DeclaredEncoding)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "File is not saved", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        View.rchTextBox.Modified = False
        AppDefaults.WordWrap = False
        View.XMLfileName = Dir(fileName)
        Text = Dir(fileName) & " - FenlaRen"
    End Sub

    Public Sub PrintDocument()
        View.ScriptFromData()
        View.PrintPreviewDialog1.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Offers to save a changed document before it is replaced.
    ''' </summary>
    Public Sub CheckFileModified()
        View.ScriptFromData()
        If AppDefaults.WordWrap AndAlso MessageBox.Show("Save the changes to " & Text & "?", "FenlaRen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then SaveFile()
        AppDefaults.WordWrap = False
    End Sub

End Class
End Namespace
