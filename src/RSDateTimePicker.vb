' A DateTimePicker that stores the WParam of each key message in PreProcessKey before the base
' class handles it.
#Region "Imports"
#End Region

#Region "RSDateTimePicker"
Namespace FenlaRen
Public Class RSDateTimePicker
Inherits DateTimePicker
    Shared _array_XRich As New ArrayList
    Public PreProcessKey As Integer

    Protected Overrides Function ProcessKeyMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        PreProcessKey = m.WParam.ToInt32
        Return MyBase.ProcessKeyMessage(m)
    End Function
End Class

#End Region

End Namespace
