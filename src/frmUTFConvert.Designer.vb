Namespace FenlaRen
	Partial Class frmUTFConvert
		Inherits System.Windows.Forms.Form

		'Form overrides dispose to clean up the component list.
		Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		'Required by the Windows Form Designer
		Private components As System.ComponentModel.IContainer

		Friend WithEvents Panel1 As System.Windows.Forms.Panel
		Friend WithEvents btnCancel As Button
		Friend WithEvents btnOk As Button
		Friend WithEvents btnHelp As Button
		Friend WithEvents Label1 As System.Windows.Forms.Label
		Friend WithEvents ProgressBar1 As System.Windows.Forms.Panel
		Friend WithEvents Label2 As System.Windows.Forms.Label
		Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
		Friend WithEvents Label3 As System.Windows.Forms.Label
		Friend WithEvents lblEncoding As System.Windows.Forms.Label

		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUTFConvert))
			Me.Panel1 = New System.Windows.Forms.Panel
			Me.lblEncoding = New System.Windows.Forms.Label
			Me.Label3 = New System.Windows.Forms.Label
			Me.ComboBox1 = New System.Windows.Forms.ComboBox
			Me.Label2 = New System.Windows.Forms.Label
			Me.ProgressBar1 = New System.Windows.Forms.Panel
			Me.Label1 = New System.Windows.Forms.Label
			Me.btnCancel = New Button
			Me.btnOk = New Button
			Me.btnHelp = New Button
			Me.Panel1.SuspendLayout()
			Me.SuspendLayout()
			'
			'Panel1
			'
			Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.Panel1.Controls.Add(Me.lblEncoding)
			Me.Panel1.Controls.Add(Me.Label3)
			Me.Panel1.Controls.Add(Me.ComboBox1)
			Me.Panel1.Controls.Add(Me.Label2)
			Me.Panel1.Controls.Add(Me.ProgressBar1)
			Me.Panel1.Controls.Add(Me.Label1)
			Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
			Me.Panel1.Location = New System.Drawing.Point(0, 0)
			Me.Panel1.Name = "Panel1"
			Me.Panel1.Size = New System.Drawing.Size(292, 72)
			Me.Panel1.TabIndex = 0
			'
			'lblEncoding
			'
			Me.lblEncoding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblEncoding.ForeColor = System.Drawing.SystemColors.ActiveCaption
			Me.lblEncoding.Location = New System.Drawing.Point(122, 22)
			Me.lblEncoding.Name = "lblEncoding"
			Me.lblEncoding.Size = New System.Drawing.Size(160, 16)
			Me.lblEncoding.TabIndex = 5
			'
			'Label3
			'
			Me.Label3.Location = New System.Drawing.Point(5, 22)
			Me.Label3.Name = "Label3"
			Me.Label3.Size = New System.Drawing.Size(120, 16)
			Me.Label3.TabIndex = 4
			Me.Label3.Text = "Current XML encoding:"
			'
			'ComboBox1
			'
			Me.ComboBox1.Location = New System.Drawing.Point(112, 44)
			Me.ComboBox1.Name = "ComboBox1"
			Me.ComboBox1.Size = New System.Drawing.Size(169, 21)
			Me.ComboBox1.TabIndex = 3
			'
			'Label2
			'
			Me.Label2.Location = New System.Drawing.Point(5, 40)
			Me.Label2.Name = "Label2"
			Me.Label2.Size = New System.Drawing.Size(99, 26)
			Me.Label2.TabIndex = 2
			Me.Label2.Text = "New encoding for the current XML is:"
			'
			'ProgressBar1
			'
			Me.ProgressBar1.BackColor = System.Drawing.Color.Silver
			Me.ProgressBar1.Location = New System.Drawing.Point(160, 12)
			Me.ProgressBar1.Name = "ProgressBar1"
			Me.ProgressBar1.Size = New System.Drawing.Size(122, 1)
			Me.ProgressBar1.TabIndex = 1
			'
			'Label1
			'
			Me.Label1.Location = New System.Drawing.Point(5, 5)
			Me.Label1.Name = "Label1"
			Me.Label1.Size = New System.Drawing.Size(155, 16)
			Me.Label1.TabIndex = 0
			Me.Label1.Text = "Define new encoding for XML"
			'
			'btnCancel
			'
			Me.btnCancel.BackColor = System.Drawing.SystemColors.Window
			Me.btnCancel.ButtonTipText = ""
			Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.None
			Me.btnCancel.Image = Nothing
			Me.btnCancel.ImageAlign = Button.ImageAligns.Left
			Me.btnCancel.Location = New System.Drawing.Point(111, 80)
			Me.btnCancel.Name = "btnCancel"
			Me.btnCancel.Size = New System.Drawing.Size(70, 25)
			Me.btnCancel.TabIndex = 1
			Me.btnCancel.Text = "Cancel"
			'
			'btnOk
			'
			Me.btnOk.BackColor = System.Drawing.SystemColors.Window
			Me.btnOk.ButtonTipText = ""
			Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.None
			Me.btnOk.Image = Nothing
			Me.btnOk.ImageAlign = Button.ImageAligns.Left
			Me.btnOk.Location = New System.Drawing.Point(20, 80)
			Me.btnOk.Name = "btnOk"
			Me.btnOk.Size = New System.Drawing.Size(70, 25)
			Me.btnOk.TabIndex = 2
			Me.btnOk.Text = "Ok"
			'
			'btnHelp
			'
			Me.btnHelp.BackColor = System.Drawing.SystemColors.Window
			Me.btnHelp.ButtonTipText = ""
			Me.btnHelp.DialogResult = System.Windows.Forms.DialogResult.None
			Me.btnHelp.Image = Nothing
			Me.btnHelp.ImageAlign = Button.ImageAligns.Left
			Me.btnHelp.Location = New System.Drawing.Point(202, 80)
			Me.btnHelp.Name = "btnHelp"
			Me.btnHelp.Size = New System.Drawing.Size(70, 25)
			Me.btnHelp.TabIndex = 3
			Me.btnHelp.Text = "Help"
			'
			'frmUTFConvert
			'
			Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
			Me.ClientSize = New System.Drawing.Size(292, 117)
			Me.Controls.Add(Me.btnHelp)
			Me.Controls.Add(Me.btnOk)
			Me.Controls.Add(Me.btnCancel)
			Me.Controls.Add(Me.Panel1)
			Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
			Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
			Me.MaximizeBox = False
			Me.MinimizeBox = False
			Me.Name = "frmUTFConvert"
			Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
			Me.Text = "Convert encoding"
			Me.Panel1.ResumeLayout(False)
			Me.ResumeLayout(False)

		End Sub

	End Class
End Namespace
