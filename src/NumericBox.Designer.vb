Namespace FenlaRen
Partial Class NumericBox
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public WithEvents EditBox As NumericTextBox

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.EditBox = New NumericTextBox
        Me.EditBox.BorderStyle = BorderStyle.None
        Me.Controls.AddRange(New Control() {Me.EditBox})
        Me.SuspendLayout()

        Me.EditBox.Dock = DockStyle.Fill
        Me.EditBox.Visible = True
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
