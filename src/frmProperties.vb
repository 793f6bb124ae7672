Namespace FenlaRen
' PLACEHOLDER: replaced by the schema editing issue.
Public Class frmProperties
    Inherits System.Windows.Forms.Form
    Public SchemaChanged As Boolean
End Class
End Namespace
