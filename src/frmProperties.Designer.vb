Namespace FenlaRen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmProperties
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents prpView As PropertyView
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblHelp = New System.Windows.Forms.Label
        Me.prpView = New PropertyView(Me.lblHelp)
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'prpView
        '
        Me.prpView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prpView.HelpVisible = False
        Me.prpView.Name = "prpView"
        Me.prpView.TabIndex = 0
        Me.prpView.ToolbarVisible = False
        '
        'lblHelp
        '
        Me.lblHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(292, 44)
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(292, 24)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'frmProperties
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(292, 400)
        Me.Controls.Add(Me.prpView)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Properties"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
