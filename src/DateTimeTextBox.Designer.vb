Namespace FenlaRen
Partial Class DateTimeTextBox
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Dim components As System.ComponentModel.Container

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Dim dateTT As System.Windows.Forms.ToolTip

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        dateTT = New ToolTip(components)
        Me.ResumeLayout()
    End Sub
End Class
End Namespace
