Namespace FenlaRen
''' <summary>
''' Colour conversions for the colours the settings hold as text.
''' </summary>
Public Class GlobFunctions

    ''' <summary>
    ''' With byName False the text is a signed ARGB integer, e.g. "-2894893". With byName True it is
    ''' a colour name ("lightblue") or six hex digits without a prefix ("E9E9E9").
    ''' </summary>
    Public Shared Function StringToColor(ByVal value As String, ByVal byName As Boolean) As Color
        If Not byName Then Return Color.FromArgb(CInt(value))
        If value Like "[0-9A-Fa-f][0-9A-Fa-f][0-9A-Fa-f][0-9A-Fa-f][0-9A-Fa-f][0-9A-Fa-f]" Then
            Return Color.FromArgb(&HFF000000 Or CInt("&H" & value))
        End If
        Return Color.FromName(value)
    End Function

    ''' <summary>
    ''' Gives the text that StringToColor(…, False) reads back.
    ''' </summary>
    Public Shared Function ColorToString(ByVal value As Color) As String
        Return CStr(value.ToArgb)
    End Function

End Class
End Namespace
