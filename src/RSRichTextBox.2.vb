Namespace FenlaRen
Partial Public Class RSRichTextBox

    ''' <summary>
    ''' Loads a UTF-16 file as its raw characters, byte order mark first, as the callers expect;
    ''' Mono's own Unicode load drops the mark and the line breaks.
    ''' </summary>
    Public Shadows Sub LoadFile(ByVal path As String, ByVal fileType As RichTextBoxStreamType)
        If fileType = RichTextBoxStreamType.UnicodePlainText Then
            Text = System.Text.Encoding.Unicode.GetString(System.IO.File.ReadAllBytes(path))
        Else
            MyBase.LoadFile(path, fileType)
        End If
    End Sub

End Class
End Namespace
