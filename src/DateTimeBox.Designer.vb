Namespace FenlaRen
Partial Public Class DateTimeBox
    Inherits System.Windows.Forms.UserControl

    Public WithEvents DateTimeInput As DateTimeTextBox
    Public WithEvents AMPM As Label
    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        DateTimeInput = New DateTimeTextBox
        AMPM = New Label

        Me.Controls.AddRange(New Control() {DateTimeInput, AMPM})
        Me.SuspendLayout()

        'DateTimeInput
        DateTimeInput.Dock = DockStyle.Fill
        DateTimeInput.Visible = True

        'AMPM
        AMPM.Dock = DockStyle.Right
        AMPM.Width = 22
        AMPM.Text = "AM"
        AMPM.Visible = False

        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
