Namespace FenlaRen
Partial Public Class RSRichTextBox

    ''' <summary>
    ''' Loads a UTF-16 file as its raw characters, byte order mark first, as the callers expect;
    ''' Mono's own Unicode load drops the mark and the line breaks. A plain-text file is read in the
    ''' encoding the document declares, where Mono's own load reads UTF-8 whatever it declares.
    ''' </summary>
    Public Shadows Sub LoadFile(ByVal path As String, ByVal fileType As RichTextBoxStreamType)
        If fileType = RichTextBoxStreamType.UnicodePlainText Then
            Text = System.Text.Encoding.Unicode.GetString(System.IO.File.ReadAllBytes(path))
        ElseIf fileType = RichTextBoxStreamType.PlainText Then
            Text = System.IO.File.ReadAllText(path, DeclaredEncoding)
        Else
            MyBase.LoadFile(path, fileType)
        End If
    End Sub

    ''' <summary>
    ''' The encoding the open document declares, kept in AppDefaults.DocumentEncoding; UTF-8 when it
    ''' declares none.
    ''' </summary>
    Friend Shared Function DeclaredEncoding() As System.Text.Encoding
        Return System.Text.Encoding.GetEncoding(IIf(AppDefaults.DocumentEncoding = "", "UTF-8", AppDefaults.DocumentEncoding).ToString)
    End Function

End Class
End Namespace
