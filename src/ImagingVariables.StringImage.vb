' Decodes an image from a byte array through a memory stream, giving Nothing on failure.
Imports System.IO

Namespace FenlaRen
Partial Public Class ImagingVariables

    Public Function StringImage(ByVal ImgByte As Byte()) As Image
        Dim img As Image
        Try
            img = Image.FromStream(New MemoryStream(ImgByte))
        Catch ex As Exception
            ' Null or undecodable bytes end here, so callers must check for Nothing.
            img = Nothing
        End Try
        Return img
    End Function

End Class
End Namespace
