Namespace FenlaRen
' PLACEHOLDER: replaced by the grid printing issue.
Public Class DataGridViewPrint
    Public Title, Footer As String
    Public TitleFont, FooterFont As Font
    Public TitleAlignment, FooterAlignment As StringAlignment
    Public PrintTitle, PrintFooter, printBlackWhite As Boolean
    Public Sub New(ByVal doc As Drawing.Printing.PrintDocument, ByVal grid As DataGridView, ByVal blackWhite As Boolean)
    End Sub
    Public Function Print(ByVal g As Graphics, Optional ByVal pageNo As Integer = 0, Optional ByVal pageCount As Integer = 0) As Boolean
        Return False
    End Function
    Public Function Print(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal toImage As Boolean, ByVal pageNo As Integer, ByVal pageCount As Integer) As Boolean
        Return False
    End Function
End Class
End Namespace
