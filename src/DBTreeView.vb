Namespace FenlaRen
' PLACEHOLDER: replaced by the Tree tab's issue.
Public Class DBTreeView
    Inherits System.Windows.Forms.UserControl
    Public DBtrVw As New System.Windows.Forms.TreeView
    Public lblRows As New System.Windows.Forms.Label
    Public TopStrings() As Object
    Public TopStringsEdit(,) As String
    Public Modified As Boolean
    Public cSize As Size
    Public DataSet As DataSet
    Public Function DataSetRecordsCount(ByVal ds As DataSet) As Integer
        Return 0
    End Function
    Public Function FontValue(ByVal s As String) As FontStyle
        Return FontStyle.Regular
    End Function
End Class
End Namespace
