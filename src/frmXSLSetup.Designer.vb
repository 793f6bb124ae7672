Namespace FenlaRen
    Partial Class frmXSLSetup
        Inherits System.Windows.Forms.Form

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents btnHelp As Button
        Public WithEvents btnCancel As Button
        Friend WithEvents btnOk As Button
        Friend WithEvents ProgressBar4 As System.Windows.Forms.Panel
        Friend WithEvents ProgressBar1 As System.Windows.Forms.Panel
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
        Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
        Friend WithEvents Button1 As Button
        Friend WithEvents txtbxTitleFont As System.Windows.Forms.TextBox
        Friend WithEvents Button2 As Button
        Friend WithEvents txtbxTitleFClr As System.Windows.Forms.TextBox
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents txtbxTitleStyle As System.Windows.Forms.TextBox
        Friend WithEvents txtbxTitleSize As System.Windows.Forms.TextBox
        Friend WithEvents Button3 As Button
        Friend WithEvents txtbxTitleBClr As System.Windows.Forms.TextBox
        Friend WithEvents pnlOddBClr As System.Windows.Forms.Panel
        Friend WithEvents ButtonO3 As Button
        Friend WithEvents txtbxOddBClr As System.Windows.Forms.TextBox
        Friend WithEvents pnlOddFClr As System.Windows.Forms.Panel
        Friend WithEvents txtbxOddStyle As System.Windows.Forms.TextBox
        Friend WithEvents txtbxOddSize As System.Windows.Forms.TextBox
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents ButtonO2 As Button
        Friend WithEvents txtbxOddFClr As System.Windows.Forms.TextBox
        Friend WithEvents ButtonO1 As Button
        Friend WithEvents txtbxOddFont As System.Windows.Forms.TextBox
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Label11 As System.Windows.Forms.Label
        Friend WithEvents ProgressBar2 As System.Windows.Forms.Panel
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents pnlEvenBClr As System.Windows.Forms.Panel
        Friend WithEvents ButtonE3 As Button
        Friend WithEvents txtbxEvenBClr As System.Windows.Forms.TextBox
        Friend WithEvents pnlEvenFClr As System.Windows.Forms.Panel
        Friend WithEvents txtbxEvenStyle As System.Windows.Forms.TextBox
        Friend WithEvents txtbxEvenSize As System.Windows.Forms.TextBox
        Friend WithEvents Label13 As System.Windows.Forms.Label
        Friend WithEvents ButtonE2 As Button
        Friend WithEvents txtbxEvenFClr As System.Windows.Forms.TextBox
        Friend WithEvents ButtonE1 As Button
        Friend WithEvents txtbxEvenFont As System.Windows.Forms.TextBox
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents Label15 As System.Windows.Forms.Label
        Friend WithEvents Label16 As System.Windows.Forms.Label
        Friend WithEvents Label17 As System.Windows.Forms.Label
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents ProgressBar3 As System.Windows.Forms.Panel
        Friend WithEvents pnlTitleBClr As System.Windows.Forms.Panel
        Friend WithEvents pnlTitleFClr As System.Windows.Forms.Panel
        Friend WithEvents ProgressBar5 As System.Windows.Forms.Panel
        Friend WithEvents Label19 As System.Windows.Forms.Label
        Friend WithEvents Label20 As System.Windows.Forms.Label
        Friend WithEvents Label21 As System.Windows.Forms.Label
        Friend WithEvents Label22 As System.Windows.Forms.Label
        Friend WithEvents Label23 As System.Windows.Forms.Label
        Friend WithEvents Label24 As System.Windows.Forms.Label
        Friend WithEvents Label25 As System.Windows.Forms.Label
        Friend WithEvents Label26 As System.Windows.Forms.Label
        Friend WithEvents pnlBorderClr As System.Windows.Forms.Panel
        Friend WithEvents ButtonT2 As Button
        Friend WithEvents txtbxBorderClr As System.Windows.Forms.TextBox
        Friend WithEvents pnlBgClr As System.Windows.Forms.Panel
        Friend WithEvents ButtonT1 As Button
        Friend WithEvents txtbxBgClr As System.Windows.Forms.TextBox
        Friend WithEvents pnlBorderClrDrk As System.Windows.Forms.Panel
        Friend WithEvents ButtonT4 As Button
        Friend WithEvents txtbxBorderClrDrk As System.Windows.Forms.TextBox
        Friend WithEvents pnlBorderClrLgt As System.Windows.Forms.Panel
        Friend WithEvents ButtonT3 As Button
        Friend WithEvents txtbxBorderClrLgt As System.Windows.Forms.TextBox
        Friend WithEvents txtbxBorder As System.Windows.Forms.TextBox
        Friend WithEvents txtbxCellP As System.Windows.Forms.TextBox
        Friend WithEvents txtbxCellS As System.Windows.Forms.TextBox
        Friend WithEvents btnView As Button
        Friend WithEvents ProgressBar6 As System.Windows.Forms.Panel
        Friend WithEvents chbx As System.Windows.Forms.CheckBox
        Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.Panel1 = New System.Windows.Forms.Panel
            Me.chbx = New System.Windows.Forms.CheckBox
            Me.ProgressBar6 = New System.Windows.Forms.Panel
            Me.btnView = New Button
            Me.txtbxCellS = New System.Windows.Forms.TextBox
            Me.Label26 = New System.Windows.Forms.Label
            Me.txtbxCellP = New System.Windows.Forms.TextBox
            Me.Label25 = New System.Windows.Forms.Label
            Me.txtbxBorder = New System.Windows.Forms.TextBox
            Me.Label24 = New System.Windows.Forms.Label
            Me.pnlBorderClrDrk = New System.Windows.Forms.Panel
            Me.ButtonT4 = New Button
            Me.txtbxBorderClrDrk = New System.Windows.Forms.TextBox
            Me.pnlBorderClrLgt = New System.Windows.Forms.Panel
            Me.ButtonT3 = New Button
            Me.txtbxBorderClrLgt = New System.Windows.Forms.TextBox
            Me.Label22 = New System.Windows.Forms.Label
            Me.Label23 = New System.Windows.Forms.Label
            Me.pnlBorderClr = New System.Windows.Forms.Panel
            Me.ButtonT2 = New Button
            Me.txtbxBorderClr = New System.Windows.Forms.TextBox
            Me.pnlBgClr = New System.Windows.Forms.Panel
            Me.ButtonT1 = New Button
            Me.txtbxBgClr = New System.Windows.Forms.TextBox
            Me.Label20 = New System.Windows.Forms.Label
            Me.Label21 = New System.Windows.Forms.Label
            Me.ProgressBar5 = New System.Windows.Forms.Panel
            Me.Label19 = New System.Windows.Forms.Label
            Me.ProgressBar3 = New System.Windows.Forms.Panel
            Me.pnlEvenBClr = New System.Windows.Forms.Panel
            Me.ButtonE3 = New Button
            Me.txtbxEvenBClr = New System.Windows.Forms.TextBox
            Me.pnlEvenFClr = New System.Windows.Forms.Panel
            Me.txtbxEvenStyle = New System.Windows.Forms.TextBox
            Me.txtbxEvenSize = New System.Windows.Forms.TextBox
            Me.Label13 = New System.Windows.Forms.Label
            Me.ButtonE2 = New Button
            Me.txtbxEvenFClr = New System.Windows.Forms.TextBox
            Me.ButtonE1 = New Button
            Me.txtbxEvenFont = New System.Windows.Forms.TextBox
            Me.Label14 = New System.Windows.Forms.Label
            Me.Label15 = New System.Windows.Forms.Label
            Me.Label16 = New System.Windows.Forms.Label
            Me.Label17 = New System.Windows.Forms.Label
            Me.Label18 = New System.Windows.Forms.Label
            Me.pnlOddBClr = New System.Windows.Forms.Panel
            Me.ButtonO3 = New Button
            Me.txtbxOddBClr = New System.Windows.Forms.TextBox
            Me.pnlOddFClr = New System.Windows.Forms.Panel
            Me.txtbxOddStyle = New System.Windows.Forms.TextBox
            Me.txtbxOddSize = New System.Windows.Forms.TextBox
            Me.Label7 = New System.Windows.Forms.Label
            Me.ButtonO2 = New Button
            Me.txtbxOddFClr = New System.Windows.Forms.TextBox
            Me.ButtonO1 = New Button
            Me.txtbxOddFont = New System.Windows.Forms.TextBox
            Me.Label8 = New System.Windows.Forms.Label
            Me.Label9 = New System.Windows.Forms.Label
            Me.Label10 = New System.Windows.Forms.Label
            Me.Label11 = New System.Windows.Forms.Label
            Me.ProgressBar2 = New System.Windows.Forms.Panel
            Me.Label12 = New System.Windows.Forms.Label
            Me.pnlTitleBClr = New System.Windows.Forms.Panel
            Me.Button3 = New Button
            Me.txtbxTitleBClr = New System.Windows.Forms.TextBox
            Me.pnlTitleFClr = New System.Windows.Forms.Panel
            Me.txtbxTitleStyle = New System.Windows.Forms.TextBox
            Me.txtbxTitleSize = New System.Windows.Forms.TextBox
            Me.Label6 = New System.Windows.Forms.Label
            Me.Button2 = New Button
            Me.txtbxTitleFClr = New System.Windows.Forms.TextBox
            Me.Button1 = New Button
            Me.txtbxTitleFont = New System.Windows.Forms.TextBox
            Me.Label5 = New System.Windows.Forms.Label
            Me.Label4 = New System.Windows.Forms.Label
            Me.Label3 = New System.Windows.Forms.Label
            Me.Label2 = New System.Windows.Forms.Label
            Me.ProgressBar1 = New System.Windows.Forms.Panel
            Me.Label1 = New System.Windows.Forms.Label
            Me.btnHelp = New Button
            Me.btnCancel = New Button
            Me.btnOk = New Button
            Me.ProgressBar4 = New System.Windows.Forms.Panel
            Me.dlgFont = New System.Windows.Forms.FontDialog
            Me.dlgColor = New System.Windows.Forms.ColorDialog
            Me.dlgSave = New System.Windows.Forms.SaveFileDialog
            Me.Panel1.SuspendLayout()
            Me.SuspendLayout()
            '
            'Panel1
            '
            Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chbx, Me.ProgressBar6, Me.btnView, Me.txtbxCellS, Me.Label26, Me.txtbxCellP, Me.Label25, Me.txtbxBorder, Me.Label24, Me.pnlBorderClrDrk, Me.ButtonT4, Me.txtbxBorderClrDrk, Me.pnlBorderClrLgt, Me.ButtonT3, Me.txtbxBorderClrLgt, Me.Label22, Me.Label23, Me.pnlBorderClr, Me.ButtonT2, Me.txtbxBorderClr, Me.pnlBgClr, Me.ButtonT1, Me.txtbxBgClr, Me.Label20, Me.Label21, Me.ProgressBar5, Me.Label19, Me.ProgressBar3, Me.pnlEvenBClr, Me.ButtonE3, Me.txtbxEvenBClr, Me.pnlEvenFClr, Me.txtbxEvenStyle, Me.txtbxEvenSize, Me.Label13, Me.ButtonE2, Me.txtbxEvenFClr, Me.ButtonE1, Me.txtbxEvenFont, Me.Label14, Me.Label15, Me.Label16, Me.Label17, Me.Label18, Me.pnlOddBClr, Me.ButtonO3, Me.txtbxOddBClr, Me.pnlOddFClr, Me.txtbxOddStyle, Me.txtbxOddSize, Me.Label7, Me.ButtonO2, Me.txtbxOddFClr, Me.ButtonO1, Me.txtbxOddFont, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.ProgressBar2, Me.Label12, Me.pnlTitleBClr, Me.Button3, Me.txtbxTitleBClr, Me.pnlTitleFClr, Me.txtbxTitleStyle, Me.txtbxTitleSize, Me.Label6, Me.Button2, Me.txtbxTitleFClr, Me.Button1, Me.txtbxTitleFont, Me.Label5, Me.Label4, Me.Label3, Me.Label2, Me.ProgressBar1, Me.Label1, Me.btnHelp, Me.btnCancel, Me.btnOk, Me.ProgressBar4})
            Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Panel1.Name = "Panel1"
            Me.Panel1.Size = New System.Drawing.Size(370, 359)
            Me.Panel1.TabIndex = 0
            '
            'chbx
            '
            Me.chbx.Location = New System.Drawing.Point(12, 302)
            Me.chbx.Name = "chbx"
            Me.chbx.Size = New System.Drawing.Size(344, 16)
            Me.chbx.TabIndex = 23
            Me.chbx.Text = "Transform Character Mnemonic Codes (x00N based)"
            '
            'ProgressBar6
            '
            Me.ProgressBar6.Location = New System.Drawing.Point(6, 296)
            Me.ProgressBar6.Name = "ProgressBar6"
            Me.ProgressBar6.Size = New System.Drawing.Size(354, 1)
            Me.ProgressBar6.BackColor = Color.Silver
            Me.ProgressBar6.TabIndex = 93
            '
            'btnView
            '
            Me.btnView.BackColor = System.Drawing.SystemColors.Window
            Me.btnView.ButtonTipText = ""
            Me.btnView.DialogResult = System.Windows.Forms.DialogResult.None
            Me.btnView.Image = Nothing
            Me.btnView.ImageAlign = Button.ImageAligns.Left
            Me.btnView.Location = New System.Drawing.Point(50, 268)
            Me.btnView.Name = "btnView"
            Me.btnView.Size = New System.Drawing.Size(59, 21)
            Me.btnView.TabIndex = 22
            Me.btnView.Text = "View"
            '
            'txtbxCellS
            '
            Me.txtbxCellS.Location = New System.Drawing.Point(80, 244)
            Me.txtbxCellS.Name = "txtbxCellS"
            Me.txtbxCellS.Size = New System.Drawing.Size(28, 20)
            Me.txtbxCellS.TabIndex = 17
            Me.txtbxCellS.Text = ""
            '
            'Label26
            '
            Me.Label26.Location = New System.Drawing.Point(10, 248)
            Me.Label26.Name = "Label26"
            Me.Label26.Size = New System.Drawing.Size(69, 16)
            Me.Label26.TabIndex = 90
            Me.Label26.Text = "Cell Spacing"
            '
            'txtbxCellP
            '
            Me.txtbxCellP.Location = New System.Drawing.Point(80, 221)
            Me.txtbxCellP.Name = "txtbxCellP"
            Me.txtbxCellP.Size = New System.Drawing.Size(28, 20)
            Me.txtbxCellP.TabIndex = 16
            Me.txtbxCellP.Text = ""
            '
            'Label25
            '
            Me.Label25.Location = New System.Drawing.Point(10, 226)
            Me.Label25.Name = "Label25"
            Me.Label25.Size = New System.Drawing.Size(69, 16)
            Me.Label25.TabIndex = 88
            Me.Label25.Text = "Cell Padding"
            '
            'txtbxBorder
            '
            Me.txtbxBorder.Location = New System.Drawing.Point(80, 198)
            Me.txtbxBorder.Name = "txtbxBorder"
            Me.txtbxBorder.Size = New System.Drawing.Size(28, 20)
            Me.txtbxBorder.TabIndex = 15
            Me.txtbxBorder.Text = ""
            '
            'Label24
            '
            Me.Label24.Location = New System.Drawing.Point(10, 202)
            Me.Label24.Name = "Label24"
            Me.Label24.Size = New System.Drawing.Size(76, 16)
            Me.Label24.TabIndex = 86
            Me.Label24.Text = "Border width"
            '
            'pnlBorderClrDrk
            '
            Me.pnlBorderClrDrk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBorderClrDrk.Location = New System.Drawing.Point(312, 270)
            Me.pnlBorderClrDrk.Name = "pnlBorderClrDrk"
            Me.pnlBorderClrDrk.Size = New System.Drawing.Size(16, 15)
            Me.pnlBorderClrDrk.TabIndex = 85
            '
            'ButtonT4
            '
            Me.ButtonT4.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonT4.ButtonTipText = ""
            Me.ButtonT4.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonT4.Image = Nothing
            Me.ButtonT4.ImageAlign = Button.ImageAligns.Left
            Me.ButtonT4.Location = New System.Drawing.Point(331, 269)
            Me.ButtonT4.Name = "ButtonT4"
            Me.ButtonT4.Size = New System.Drawing.Size(16, 17)
            Me.ButtonT4.TabIndex = 84
            Me.ButtonT4.Visible = False
            '
            'txtbxBorderClrDrk
            '
            Me.txtbxBorderClrDrk.Location = New System.Drawing.Point(234, 267)
            Me.txtbxBorderClrDrk.Name = "txtbxBorderClrDrk"
            Me.txtbxBorderClrDrk.Size = New System.Drawing.Size(115, 20)
            Me.txtbxBorderClrDrk.TabIndex = 21
            Me.txtbxBorderClrDrk.Text = ""
            '
            'pnlBorderClrLgt
            '
            Me.pnlBorderClrLgt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBorderClrLgt.Location = New System.Drawing.Point(312, 247)
            Me.pnlBorderClrLgt.Name = "pnlBorderClrLgt"
            Me.pnlBorderClrLgt.Size = New System.Drawing.Size(16, 15)
            Me.pnlBorderClrLgt.TabIndex = 82
            '
            'ButtonT3
            '
            Me.ButtonT3.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonT3.ButtonTipText = ""
            Me.ButtonT3.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonT3.Image = Nothing
            Me.ButtonT3.ImageAlign = Button.ImageAligns.Left
            Me.ButtonT3.Location = New System.Drawing.Point(331, 246)
            Me.ButtonT3.Name = "ButtonT3"
            Me.ButtonT3.Size = New System.Drawing.Size(16, 17)
            Me.ButtonT3.TabIndex = 81
            Me.ButtonT3.Visible = False
            '
            'txtbxBorderClrLgt
            '
            Me.txtbxBorderClrLgt.Location = New System.Drawing.Point(234, 244)
            Me.txtbxBorderClrLgt.Name = "txtbxBorderClrLgt"
            Me.txtbxBorderClrLgt.Size = New System.Drawing.Size(115, 20)
            Me.txtbxBorderClrLgt.TabIndex = 20
            Me.txtbxBorderClrLgt.Text = ""
            '
            'Label22
            '
            Me.Label22.Location = New System.Drawing.Point(144, 272)
            Me.Label22.Name = "Label22"
            Me.Label22.Size = New System.Drawing.Size(99, 16)
            Me.Label22.TabIndex = 79
            Me.Label22.Text = "Border Color Dark"
            '
            'Label23
            '
            Me.Label23.Location = New System.Drawing.Point(144, 248)
            Me.Label23.Name = "Label23"
            Me.Label23.Size = New System.Drawing.Size(96, 16)
            Me.Label23.TabIndex = 78
            Me.Label23.Text = "Border Color Light"
            '
            'pnlBorderClr
            '
            Me.pnlBorderClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBorderClr.Location = New System.Drawing.Point(312, 224)
            Me.pnlBorderClr.Name = "pnlBorderClr"
            Me.pnlBorderClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlBorderClr.TabIndex = 77
            '
            'ButtonT2
            '
            Me.ButtonT2.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonT2.ButtonTipText = ""
            Me.ButtonT2.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonT2.Image = Nothing
            Me.ButtonT2.ImageAlign = Button.ImageAligns.Left
            Me.ButtonT2.Location = New System.Drawing.Point(331, 223)
            Me.ButtonT2.Name = "ButtonT2"
            Me.ButtonT2.Size = New System.Drawing.Size(16, 17)
            Me.ButtonT2.TabIndex = 76
            Me.ButtonT2.Visible = False
            '
            'txtbxBorderClr
            '
            Me.txtbxBorderClr.Location = New System.Drawing.Point(234, 221)
            Me.txtbxBorderClr.Name = "txtbxBorderClr"
            Me.txtbxBorderClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxBorderClr.TabIndex = 19
            Me.txtbxBorderClr.Text = ""
            '
            'pnlBgClr
            '
            Me.pnlBgClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBgClr.Location = New System.Drawing.Point(312, 201)
            Me.pnlBgClr.Name = "pnlBgClr"
            Me.pnlBgClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlBgClr.TabIndex = 74
            '
            'ButtonT1
            '
            Me.ButtonT1.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonT1.ButtonTipText = ""
            Me.ButtonT1.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonT1.Image = Nothing
            Me.ButtonT1.ImageAlign = Button.ImageAligns.Left
            Me.ButtonT1.Location = New System.Drawing.Point(331, 200)
            Me.ButtonT1.Name = "ButtonT1"
            Me.ButtonT1.Size = New System.Drawing.Size(16, 17)
            Me.ButtonT1.TabIndex = 73
            Me.ButtonT1.Visible = False
            '
            'txtbxBgClr
            '
            Me.txtbxBgClr.Location = New System.Drawing.Point(234, 198)
            Me.txtbxBgClr.Name = "txtbxBgClr"
            Me.txtbxBgClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxBgClr.TabIndex = 18
            Me.txtbxBgClr.Text = ""
            '
            'Label20
            '
            Me.Label20.Location = New System.Drawing.Point(144, 226)
            Me.Label20.Name = "Label20"
            Me.Label20.Size = New System.Drawing.Size(93, 16)
            Me.Label20.TabIndex = 71
            Me.Label20.Text = "Border Color"
            '
            'Label21
            '
            Me.Label21.Location = New System.Drawing.Point(144, 202)
            Me.Label21.Name = "Label21"
            Me.Label21.Size = New System.Drawing.Size(91, 16)
            Me.Label21.TabIndex = 70
            Me.Label21.Text = "Back Table Color"
            '
            'ProgressBar5
            '
            Me.ProgressBar5.Location = New System.Drawing.Point(98, 190)
            Me.ProgressBar5.Name = "ProgressBar5"
            Me.ProgressBar5.Size = New System.Drawing.Size(262, 1)
            Me.ProgressBar5.BackColor = Color.Silver
            Me.ProgressBar5.TabIndex = 69
            '
            'Label19
            '
            Me.Label19.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
            Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label19.ForeColor = System.Drawing.SystemColors.Highlight
            Me.Label19.Location = New System.Drawing.Point(6, 184)
            Me.Label19.Name = "Label19"
            Me.Label19.Size = New System.Drawing.Size(86, 16)
            Me.Label19.TabIndex = 68
            Me.Label19.Text = "Table (borders)"
            '
            'ProgressBar3
            '
            Me.ProgressBar3.Location = New System.Drawing.Point(74, 129)
            Me.ProgressBar3.Name = "ProgressBar3"
            Me.ProgressBar3.Size = New System.Drawing.Size(287, 1)
            Me.ProgressBar3.BackColor = Color.Silver
            Me.ProgressBar3.TabIndex = 67
            '
            'pnlEvenBClr
            '
            Me.pnlEvenBClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlEvenBClr.Location = New System.Drawing.Point(312, 164)
            Me.pnlEvenBClr.Name = "pnlEvenBClr"
            Me.pnlEvenBClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlEvenBClr.TabIndex = 66
            '
            'ButtonE3
            '
            Me.ButtonE3.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonE3.ButtonTipText = ""
            Me.ButtonE3.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonE3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonE3.Image = Nothing
            Me.ButtonE3.ImageAlign = Button.ImageAligns.Left
            Me.ButtonE3.Location = New System.Drawing.Point(331, 163)
            Me.ButtonE3.Name = "ButtonE3"
            Me.ButtonE3.Size = New System.Drawing.Size(16, 17)
            Me.ButtonE3.TabIndex = 65
            Me.ButtonE3.Visible = False
            '
            'txtbxEvenBClr
            '
            Me.txtbxEvenBClr.Location = New System.Drawing.Point(234, 161)
            Me.txtbxEvenBClr.Name = "txtbxEvenBClr"
            Me.txtbxEvenBClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxEvenBClr.TabIndex = 14
            Me.txtbxEvenBClr.Text = ""
            '
            'pnlEvenFClr
            '
            Me.pnlEvenFClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlEvenFClr.Location = New System.Drawing.Point(312, 141)
            Me.pnlEvenFClr.Name = "pnlEvenFClr"
            Me.pnlEvenFClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlEvenFClr.TabIndex = 63
            '
            'txtbxEvenStyle
            '
            Me.txtbxEvenStyle.Location = New System.Drawing.Point(94, 161)
            Me.txtbxEvenStyle.Name = "txtbxEvenStyle"
            Me.txtbxEvenStyle.Size = New System.Drawing.Size(57, 20)
            Me.txtbxEvenStyle.TabIndex = 12
            Me.txtbxEvenStyle.Text = ""
            '
            'txtbxEvenSize
            '
            Me.txtbxEvenSize.Location = New System.Drawing.Point(42, 161)
            Me.txtbxEvenSize.Name = "txtbxEvenSize"
            Me.txtbxEvenSize.Size = New System.Drawing.Size(18, 20)
            Me.txtbxEvenSize.TabIndex = 11
            Me.txtbxEvenSize.Text = ""
            '
            'Label13
            '
            Me.Label13.Location = New System.Drawing.Point(62, 164)
            Me.Label13.Name = "Label13"
            Me.Label13.Size = New System.Drawing.Size(31, 16)
            Me.Label13.TabIndex = 60
            Me.Label13.Text = "Style"
            '
            'ButtonE2
            '
            Me.ButtonE2.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonE2.ButtonTipText = ""
            Me.ButtonE2.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonE2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonE2.Image = Nothing
            Me.ButtonE2.ImageAlign = Button.ImageAligns.Left
            Me.ButtonE2.Location = New System.Drawing.Point(331, 140)
            Me.ButtonE2.Name = "ButtonE2"
            Me.ButtonE2.Size = New System.Drawing.Size(16, 17)
            Me.ButtonE2.TabIndex = 59
            Me.ButtonE2.Visible = False
            '
            'txtbxEvenFClr
            '
            Me.txtbxEvenFClr.Location = New System.Drawing.Point(234, 138)
            Me.txtbxEvenFClr.Name = "txtbxEvenFClr"
            Me.txtbxEvenFClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxEvenFClr.TabIndex = 13
            Me.txtbxEvenFClr.Text = ""
            '
            'ButtonE1
            '
            Me.ButtonE1.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonE1.ButtonTipText = ""
            Me.ButtonE1.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonE1.Image = Nothing
            Me.ButtonE1.ImageAlign = Button.ImageAligns.Left
            Me.ButtonE1.Location = New System.Drawing.Point(133, 141)
            Me.ButtonE1.Name = "ButtonE1"
            Me.ButtonE1.Size = New System.Drawing.Size(16, 17)
            Me.ButtonE1.TabIndex = 57
            Me.ButtonE1.Visible = False
            '
            'txtbxEvenFont
            '
            Me.txtbxEvenFont.Location = New System.Drawing.Point(42, 139)
            Me.txtbxEvenFont.Name = "txtbxEvenFont"
            Me.txtbxEvenFont.Size = New System.Drawing.Size(109, 20)
            Me.txtbxEvenFont.TabIndex = 10
            Me.txtbxEvenFont.Text = ""
            '
            'Label14
            '
            Me.Label14.Location = New System.Drawing.Point(172, 166)
            Me.Label14.Name = "Label14"
            Me.Label14.Size = New System.Drawing.Size(56, 16)
            Me.Label14.TabIndex = 55
            Me.Label14.Text = "BackColor"
            '
            'Label15
            '
            Me.Label15.Location = New System.Drawing.Point(173, 142)
            Me.Label15.Name = "Label15"
            Me.Label15.Size = New System.Drawing.Size(56, 16)
            Me.Label15.TabIndex = 54
            Me.Label15.Text = "ForeColor"
            '
            'Label16
            '
            Me.Label16.Location = New System.Drawing.Point(10, 164)
            Me.Label16.Name = "Label16"
            Me.Label16.Size = New System.Drawing.Size(27, 16)
            Me.Label16.TabIndex = 53
            Me.Label16.Text = "Size"
            '
            'Label17
            '
            Me.Label17.Location = New System.Drawing.Point(10, 142)
            Me.Label17.Name = "Label17"
            Me.Label17.Size = New System.Drawing.Size(27, 16)
            Me.Label17.TabIndex = 52
            Me.Label17.Text = "Font"
            '
            'Label18
            '
            Me.Label18.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
            Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label18.ForeColor = System.Drawing.SystemColors.Highlight
            Me.Label18.Location = New System.Drawing.Point(7, 123)
            Me.Label18.Name = "Label18"
            Me.Label18.Size = New System.Drawing.Size(61, 16)
            Me.Label18.TabIndex = 50
            Me.Label18.Text = "Even rows"
            '
            'pnlOddBClr
            '
            Me.pnlOddBClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlOddBClr.Location = New System.Drawing.Point(311, 103)
            Me.pnlOddBClr.Name = "pnlOddBClr"
            Me.pnlOddBClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlOddBClr.TabIndex = 49
            '
            'ButtonO3
            '
            Me.ButtonO3.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonO3.ButtonTipText = ""
            Me.ButtonO3.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonO3.Image = Nothing
            Me.ButtonO3.ImageAlign = Button.ImageAligns.Left
            Me.ButtonO3.Location = New System.Drawing.Point(330, 102)
            Me.ButtonO3.Name = "ButtonO3"
            Me.ButtonO3.Size = New System.Drawing.Size(16, 17)
            Me.ButtonO3.TabIndex = 48
            Me.ButtonO3.Visible = False
            '
            'txtbxOddBClr
            '
            Me.txtbxOddBClr.Location = New System.Drawing.Point(233, 100)
            Me.txtbxOddBClr.Name = "txtbxOddBClr"
            Me.txtbxOddBClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxOddBClr.TabIndex = 9
            Me.txtbxOddBClr.Text = ""
            '
            'pnlOddFClr
            '
            Me.pnlOddFClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlOddFClr.Location = New System.Drawing.Point(311, 80)
            Me.pnlOddFClr.Name = "pnlOddFClr"
            Me.pnlOddFClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlOddFClr.TabIndex = 46
            '
            'txtbxOddStyle
            '
            Me.txtbxOddStyle.Location = New System.Drawing.Point(95, 100)
            Me.txtbxOddStyle.Name = "txtbxOddStyle"
            Me.txtbxOddStyle.Size = New System.Drawing.Size(57, 20)
            Me.txtbxOddStyle.TabIndex = 7
            Me.txtbxOddStyle.Text = ""
            '
            'txtbxOddSize
            '
            Me.txtbxOddSize.Location = New System.Drawing.Point(41, 100)
            Me.txtbxOddSize.Name = "txtbxOddSize"
            Me.txtbxOddSize.Size = New System.Drawing.Size(18, 20)
            Me.txtbxOddSize.TabIndex = 6
            Me.txtbxOddSize.Text = ""
            '
            'Label7
            '
            Me.Label7.Location = New System.Drawing.Point(63, 103)
            Me.Label7.Name = "Label7"
            Me.Label7.Size = New System.Drawing.Size(31, 16)
            Me.Label7.TabIndex = 43
            Me.Label7.Text = "Style"
            '
            'ButtonO2
            '
            Me.ButtonO2.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonO2.ButtonTipText = ""
            Me.ButtonO2.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonO2.Image = Nothing
            Me.ButtonO2.ImageAlign = Button.ImageAligns.Left
            Me.ButtonO2.Location = New System.Drawing.Point(330, 79)
            Me.ButtonO2.Name = "ButtonO2"
            Me.ButtonO2.Size = New System.Drawing.Size(16, 17)
            Me.ButtonO2.TabIndex = 42
            Me.ButtonO2.Visible = False
            '
            'txtbxOddFClr
            '
            Me.txtbxOddFClr.Location = New System.Drawing.Point(233, 77)
            Me.txtbxOddFClr.Name = "txtbxOddFClr"
            Me.txtbxOddFClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxOddFClr.TabIndex = 8
            Me.txtbxOddFClr.Text = ""
            '
            'ButtonO1
            '
            Me.ButtonO1.BackColor = System.Drawing.SystemColors.Window
            Me.ButtonO1.ButtonTipText = ""
            Me.ButtonO1.DialogResult = System.Windows.Forms.DialogResult.None
            Me.ButtonO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonO1.Image = Nothing
            Me.ButtonO1.ImageAlign = Button.ImageAligns.Left
            Me.ButtonO1.Location = New System.Drawing.Point(134, 80)
            Me.ButtonO1.Name = "ButtonO1"
            Me.ButtonO1.Size = New System.Drawing.Size(16, 17)
            Me.ButtonO1.TabIndex = 40
            Me.ButtonO1.Visible = False
            '
            'txtbxOddFont
            '
            Me.txtbxOddFont.Location = New System.Drawing.Point(41, 78)
            Me.txtbxOddFont.Name = "txtbxOddFont"
            Me.txtbxOddFont.Size = New System.Drawing.Size(111, 20)
            Me.txtbxOddFont.TabIndex = 5
            Me.txtbxOddFont.Text = ""
            '
            'Label8
            '
            Me.Label8.Location = New System.Drawing.Point(171, 105)
            Me.Label8.Name = "Label8"
            Me.Label8.Size = New System.Drawing.Size(56, 16)
            Me.Label8.TabIndex = 38
            Me.Label8.Text = "BackColor"
            '
            'Label9
            '
            Me.Label9.Location = New System.Drawing.Point(171, 81)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(56, 16)
            Me.Label9.TabIndex = 37
            Me.Label9.Text = "ForeColor"
            '
            'Label10
            '
            Me.Label10.Location = New System.Drawing.Point(9, 103)
            Me.Label10.Name = "Label10"
            Me.Label10.Size = New System.Drawing.Size(27, 16)
            Me.Label10.TabIndex = 36
            Me.Label10.Text = "Size"
            '
            'Label11
            '
            Me.Label11.Location = New System.Drawing.Point(9, 81)
            Me.Label11.Name = "Label11"
            Me.Label11.Size = New System.Drawing.Size(27, 16)
            Me.Label11.TabIndex = 35
            Me.Label11.Text = "Font"
            '
            'ProgressBar2
            '
            Me.ProgressBar2.Location = New System.Drawing.Point(67, 68)
            Me.ProgressBar2.Name = "ProgressBar2"
            Me.ProgressBar2.Size = New System.Drawing.Size(292, 1)
            Me.ProgressBar2.BackColor = Color.Silver
            Me.ProgressBar2.TabIndex = 34
            '
            'Label12
            '
            Me.Label12.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
            Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label12.ForeColor = System.Drawing.SystemColors.Highlight
            Me.Label12.Location = New System.Drawing.Point(6, 62)
            Me.Label12.Name = "Label12"
            Me.Label12.Size = New System.Drawing.Size(57, 16)
            Me.Label12.TabIndex = 33
            Me.Label12.Text = "Odd rows"
            '
            'pnlTitleBClr
            '
            Me.pnlTitleBClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlTitleBClr.Location = New System.Drawing.Point(310, 43)
            Me.pnlTitleBClr.Name = "pnlTitleBClr"
            Me.pnlTitleBClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlTitleBClr.TabIndex = 32
            '
            'Button3
            '
            Me.Button3.BackColor = System.Drawing.SystemColors.Window
            Me.Button3.ButtonTipText = ""
            Me.Button3.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button3.Image = Nothing
            Me.Button3.ImageAlign = Button.ImageAligns.Left
            Me.Button3.Location = New System.Drawing.Point(329, 42)
            Me.Button3.Name = "Button3"
            Me.Button3.Size = New System.Drawing.Size(16, 17)
            Me.Button3.TabIndex = 31
            Me.Button3.Visible = False
            '
            'txtbxTitleBClr
            '
            Me.txtbxTitleBClr.Location = New System.Drawing.Point(232, 40)
            Me.txtbxTitleBClr.Name = "txtbxTitleBClr"
            Me.txtbxTitleBClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxTitleBClr.TabIndex = 4
            Me.txtbxTitleBClr.Text = ""
            '
            'pnlTitleFClr
            '
            Me.pnlTitleFClr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlTitleFClr.Location = New System.Drawing.Point(310, 20)
            Me.pnlTitleFClr.Name = "pnlTitleFClr"
            Me.pnlTitleFClr.Size = New System.Drawing.Size(16, 15)
            Me.pnlTitleFClr.TabIndex = 29
            '
            'txtbxTitleStyle
            '
            Me.txtbxTitleStyle.Location = New System.Drawing.Point(95, 40)
            Me.txtbxTitleStyle.Name = "txtbxTitleStyle"
            Me.txtbxTitleStyle.Size = New System.Drawing.Size(57, 20)
            Me.txtbxTitleStyle.TabIndex = 2
            Me.txtbxTitleStyle.Text = ""
            '
            'txtbxTitleSize
            '
            Me.txtbxTitleSize.Location = New System.Drawing.Point(40, 40)
            Me.txtbxTitleSize.Name = "txtbxTitleSize"
            Me.txtbxTitleSize.Size = New System.Drawing.Size(18, 20)
            Me.txtbxTitleSize.TabIndex = 1
            Me.txtbxTitleSize.Text = ""
            '
            'Label6
            '
            Me.Label6.Location = New System.Drawing.Point(63, 43)
            Me.Label6.Name = "Label6"
            Me.Label6.Size = New System.Drawing.Size(31, 16)
            Me.Label6.TabIndex = 26
            Me.Label6.Text = "Style"
            '
            'Button2
            '
            Me.Button2.BackColor = System.Drawing.SystemColors.Window
            Me.Button2.ButtonTipText = ""
            Me.Button2.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button2.Image = Nothing
            Me.Button2.ImageAlign = Button.ImageAligns.Left
            Me.Button2.Location = New System.Drawing.Point(329, 19)
            Me.Button2.Name = "Button2"
            Me.Button2.Size = New System.Drawing.Size(16, 17)
            Me.Button2.TabIndex = 25
            Me.Button2.Visible = False
            '
            'txtbxTitleFClr
            '
            Me.txtbxTitleFClr.Location = New System.Drawing.Point(232, 17)
            Me.txtbxTitleFClr.Name = "txtbxTitleFClr"
            Me.txtbxTitleFClr.Size = New System.Drawing.Size(115, 20)
            Me.txtbxTitleFClr.TabIndex = 3
            Me.txtbxTitleFClr.Text = ""
            '
            'Button1
            '
            Me.Button1.BackColor = System.Drawing.SystemColors.Window
            Me.Button1.ButtonTipText = ""
            Me.Button1.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button1.Image = Nothing
            Me.Button1.ImageAlign = Button.ImageAligns.Left
            Me.Button1.Location = New System.Drawing.Point(134, 20)
            Me.Button1.Name = "Button1"
            Me.Button1.Size = New System.Drawing.Size(16, 17)
            Me.Button1.TabIndex = 23
            Me.Button1.Visible = False
            '
            'txtbxTitleFont
            '
            Me.txtbxTitleFont.Location = New System.Drawing.Point(40, 18)
            Me.txtbxTitleFont.Name = "txtbxTitleFont"
            Me.txtbxTitleFont.Size = New System.Drawing.Size(112, 20)
            Me.txtbxTitleFont.TabIndex = 0
            Me.txtbxTitleFont.Text = ""
            '
            'Label5
            '
            Me.Label5.Location = New System.Drawing.Point(170, 45)
            Me.Label5.Name = "Label5"
            Me.Label5.Size = New System.Drawing.Size(56, 16)
            Me.Label5.TabIndex = 21
            Me.Label5.Text = "BackColor"
            '
            'Label4
            '
            Me.Label4.Location = New System.Drawing.Point(170, 21)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(56, 16)
            Me.Label4.TabIndex = 20
            Me.Label4.Text = "ForeColor"
            '
            'Label3
            '
            Me.Label3.Location = New System.Drawing.Point(8, 43)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(27, 16)
            Me.Label3.TabIndex = 19
            Me.Label3.Text = "Size"
            '
            'Label2
            '
            Me.Label2.Location = New System.Drawing.Point(8, 21)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(27, 16)
            Me.Label2.TabIndex = 18
            Me.Label2.Text = "Font"
            '
            'ProgressBar1
            '
            Me.ProgressBar1.Location = New System.Drawing.Point(168, 8)
            Me.ProgressBar1.Name = "ProgressBar1"
            Me.ProgressBar1.Size = New System.Drawing.Size(192, 1)
            Me.ProgressBar1.BackColor = Color.Silver
            Me.ProgressBar1.TabIndex = 17
            '
            'Label1
            '
            Me.Label1.AccessibleRole = System.Windows.Forms.AccessibleRole.Separator
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
            Me.Label1.Location = New System.Drawing.Point(5, 2)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(160, 16)
            Me.Label1.TabIndex = 16
            Me.Label1.Text = "XML output Title (header row)"
            '
            'btnHelp
            '
            Me.btnHelp.BackColor = System.Drawing.SystemColors.Window
            Me.btnHelp.DialogResult = System.Windows.Forms.DialogResult.None
            Me.btnHelp.Image = Nothing
            Me.btnHelp.Location = New System.Drawing.Point(253, 328)
            Me.btnHelp.Name = "btnHelp"
            Me.btnHelp.Size = New System.Drawing.Size(80, 24)
            Me.btnHelp.TabIndex = 26
            Me.btnHelp.Text = "Help"
            '
            'btnCancel
            '
            Me.btnCancel.BackColor = System.Drawing.SystemColors.Window
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.None
            Me.btnCancel.Image = Nothing
            Me.btnCancel.Location = New System.Drawing.Point(145, 328)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(80, 24)
            Me.btnCancel.TabIndex = 25
            Me.btnCancel.Text = "Cancel"
            '
            'btnOk
            '
            Me.btnOk.BackColor = System.Drawing.SystemColors.Window
            Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.None
            Me.btnOk.Image = Nothing
            Me.btnOk.Location = New System.Drawing.Point(37, 328)
            Me.btnOk.Name = "btnOk"
            Me.btnOk.Size = New System.Drawing.Size(80, 24)
            Me.btnOk.TabIndex = 24
            Me.btnOk.Text = "OK"
            '
            'ProgressBar4
            '
            Me.ProgressBar4.Location = New System.Drawing.Point(7, 320)
            Me.ProgressBar4.Name = "ProgressBar4"
            Me.ProgressBar4.Size = New System.Drawing.Size(354, 1)
            Me.ProgressBar4.BackColor = Color.Silver
            Me.ProgressBar4.TabIndex = 12
            '
            'dlgFont
            '
            Me.dlgFont.AllowScriptChange = False
            Me.dlgFont.ShowEffects = False
            '
            'dlgSave
            '
            Me.dlgSave.FileName = "doc1"
            '
            'frmXSLSetup
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(370, 359)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmXSLSetup"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "XSL style-sheet Setup"
            Me.Panel1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub
    End Class
End Namespace
