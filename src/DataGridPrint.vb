Namespace FenlaRen
' PLACEHOLDER: replaced by the grid printing issue.
Public Class DataGridPrint
End Class
End Namespace
