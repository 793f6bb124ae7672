Option Strict Off
Option Explicit On

Namespace FenlaRen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptions
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents btnHelp As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOk = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.cbxHideGrid = New System.Windows.Forms.CheckBox
		Me.cbxHideTree = New System.Windows.Forms.CheckBox
		Me.cbxHideScript = New System.Windows.Forms.CheckBox
		Me.cbxHideView = New System.Windows.Forms.CheckBox
		Me.cbxNeverShow = New System.Windows.Forms.CheckBox
		Me.ProgressBar4 = New System.Windows.Forms.Panel
		Me.Label10 = New System.Windows.Forms.Label
		Me.ProgressBar3 = New System.Windows.Forms.Panel
		Me.Label6 = New System.Windows.Forms.Label
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Window
		Me.btnCancel.Location = New System.Drawing.Point(113, 187)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(70, 25)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnOk
		'
		Me.btnOk.BackColor = System.Drawing.SystemColors.Window
		Me.btnOk.Location = New System.Drawing.Point(22, 187)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(70, 25)
		Me.btnOk.TabIndex = 2
		Me.btnOk.Text = "Ok"
		Me.btnOk.UseVisualStyleBackColor = False
		'
		'btnHelp
		'
		Me.btnHelp.BackColor = System.Drawing.SystemColors.Window
		Me.btnHelp.Location = New System.Drawing.Point(204, 187)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(70, 25)
		Me.btnHelp.TabIndex = 3
		Me.btnHelp.Text = "Help"
		Me.btnHelp.UseVisualStyleBackColor = False
		'
		'Panel2
		'
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel2.Controls.Add(Me.cbxHideGrid)
		Me.Panel2.Controls.Add(Me.cbxHideTree)
		Me.Panel2.Controls.Add(Me.cbxHideScript)
		Me.Panel2.Controls.Add(Me.cbxHideView)
		Me.Panel2.Controls.Add(Me.cbxNeverShow)
		Me.Panel2.Controls.Add(Me.ProgressBar4)
		Me.Panel2.Controls.Add(Me.Label10)
		Me.Panel2.Controls.Add(Me.ProgressBar3)
		Me.Panel2.Controls.Add(Me.Label6)
		Me.Panel2.Location = New System.Drawing.Point(5, 14)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(292, 167)
		Me.Panel2.TabIndex = 5
		'
		'cbxHideGrid
		'
		Me.cbxHideGrid.Location = New System.Drawing.Point(6, 90)
		Me.cbxHideGrid.Name = "cbxHideGrid"
		Me.cbxHideGrid.Size = New System.Drawing.Size(200, 18)
		Me.cbxHideGrid.TabIndex = 25
		Me.cbxHideGrid.Text = "Hide Grid Page"
		'
		'cbxHideTree
		'
		Me.cbxHideTree.Location = New System.Drawing.Point(6, 65)
		Me.cbxHideTree.Name = "cbxHideTree"
		Me.cbxHideTree.Size = New System.Drawing.Size(200, 18)
		Me.cbxHideTree.TabIndex = 24
		Me.cbxHideTree.Text = "Hide Tree Page"
		'
		'cbxHideScript
		'
		Me.cbxHideScript.Location = New System.Drawing.Point(6, 40)
		Me.cbxHideScript.Name = "cbxHideScript"
		Me.cbxHideScript.Size = New System.Drawing.Size(200, 18)
		Me.cbxHideScript.TabIndex = 23
		Me.cbxHideScript.Text = "Hide Script Page"
		'
		'cbxHideView
		'
		Me.cbxHideView.Location = New System.Drawing.Point(6, 15)
		Me.cbxHideView.Name = "cbxHideView"
		Me.cbxHideView.Size = New System.Drawing.Size(200, 18)
		Me.cbxHideView.TabIndex = 22
		Me.cbxHideView.Text = "Hide View Page"
		'
		'cbxNeverShow
		'
		Me.cbxNeverShow.Location = New System.Drawing.Point(6, 134)
		Me.cbxNeverShow.Name = "cbxNeverShow"
		Me.cbxNeverShow.Size = New System.Drawing.Size(290, 16)
		Me.cbxNeverShow.TabIndex = 21
		Me.cbxNeverShow.Text = "Hide XML/XSD Schema Structure Tree"
		'
		'ProgressBar4
		'
		Me.ProgressBar4.BackColor = System.Drawing.Color.Silver
		Me.ProgressBar4.Location = New System.Drawing.Point(106, 125)
		Me.ProgressBar4.Name = "ProgressBar4"
		Me.ProgressBar4.Size = New System.Drawing.Size(175, 1)
		Me.ProgressBar4.TabIndex = 10
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(6, 118)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(114, 16)
		Me.Label10.TabIndex = 9
		Me.Label10.Text = "XML Schema Tree"
		'
		'ProgressBar3
		'
		Me.ProgressBar3.BackColor = System.Drawing.Color.Silver
		Me.ProgressBar3.Location = New System.Drawing.Point(159, 9)
		Me.ProgressBar3.Name = "ProgressBar3"
		Me.ProgressBar3.Size = New System.Drawing.Size(122, 1)
		Me.ProgressBar3.TabIndex = 3
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(6, 1)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(154, 16)
		Me.Label6.TabIndex = 2
		Me.Label6.Text = "XML Edit Pages Appearance"
		'
		'frmOptions
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(304, 219)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.btnCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmOptions"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Options"
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents ProgressBar4 As System.Windows.Forms.Panel
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents ProgressBar3 As System.Windows.Forms.Panel
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cbxNeverShow As System.Windows.Forms.CheckBox
	Friend WithEvents cbxHideView As System.Windows.Forms.CheckBox
	Friend WithEvents cbxHideScript As System.Windows.Forms.CheckBox
	Friend WithEvents cbxHideGrid As System.Windows.Forms.CheckBox
	Friend WithEvents cbxHideTree As System.Windows.Forms.CheckBox
#End Region 
End Class
End Namespace
