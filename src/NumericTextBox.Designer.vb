Namespace FenlaRen
Partial Class NumericTextBox
    Inherits System.Windows.Forms.TextBox

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Dim ToolTip1 As System.Windows.Forms.ToolTip

    Dim components As System.ComponentModel.Container

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ResumeLayout()
    End Sub

End Class
End Namespace
