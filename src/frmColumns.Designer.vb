Namespace FenlaRen
    Partial Public Class frmColumns
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Friend WithEvents Button1 As Button
        Friend WithEvents Button11 As Button
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents txbxValue As System.Windows.Forms.TextBox
        Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.ComboBox1 = New System.Windows.Forms.ComboBox()
            Me.txbxValue = New System.Windows.Forms.TextBox()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.TextBox1 = New System.Windows.Forms.TextBox()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Button1 = New Button()
            Me.Button11 = New Button()
            Me.Panel1.SuspendLayout()
            Me.SuspendLayout()
            '
            'Panel1
            '
            Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button1, Me.ComboBox1, Me.txbxValue, Me.Label4, Me.Label3, Me.TextBox1, Me.Label2, Me.Label1, Me.Button11})
            Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Panel1.Name = "Panel1"
            Me.Panel1.Size = New System.Drawing.Size(330, 166)
            Me.Panel1.TabIndex = 0
            '
            'ComboBox1
            '
            Me.ComboBox1.Location = New System.Drawing.Point(106, 58)
            Me.ComboBox1.Name = "ComboBox1"
            Me.ComboBox1.Size = New System.Drawing.Size(215, 24)
            Me.ComboBox1.TabIndex = 1
            Me.ComboBox1.Text = "ComboBox1"
            '
            'txbxValue
            '
            Me.txbxValue.Location = New System.Drawing.Point(106, 90)
            Me.txbxValue.Name = "txbxValue"
            Me.txbxValue.Size = New System.Drawing.Size(215, 22)
            Me.txbxValue.TabIndex = 2
            Me.txbxValue.Text = ""
            '
            'Label4
            '
            Me.Label4.Location = New System.Drawing.Point(6, 93)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(103, 19)
            Me.Label4.TabIndex = 5
            Me.Label4.Text = "Default Value:"
            '
            'Label3
            '
            Me.Label3.Location = New System.Drawing.Point(6, 62)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(103, 19)
            Me.Label3.TabIndex = 4
            Me.Label3.Text = "Mapping Type:"
            '
            'TextBox1
            '
            Me.TextBox1.Location = New System.Drawing.Point(106, 27)
            Me.TextBox1.Name = "TextBox1"
            Me.TextBox1.Size = New System.Drawing.Size(215, 22)
            Me.TextBox1.TabIndex = 0
            Me.TextBox1.Text = ""
            '
            'Label2
            '
            Me.Label2.Location = New System.Drawing.Point(6, 31)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(103, 20)
            Me.Label2.TabIndex = 2
            Me.Label2.Text = "Field Name:"
            '
            'Label1
            '
            Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(326, 30)
            Me.Label1.TabIndex = 1
            Me.Label1.Text = "Label1"
            Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'Button1
            '
            Me.Button1.BackColor = System.Drawing.SystemColors.Window
            Me.Button1.ButtonTipText = ""
            Me.Button1.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Button1.Image = Nothing
            Me.Button1.ImageAlign = Button.ImageAligns.Left
            Me.Button1.Location = New System.Drawing.Point(30, 125)
            Me.Button1.Name = "Button1"
            Me.Button1.Size = New System.Drawing.Size(100, 29)
            Me.Button1.TabIndex = 3
            Me.Button1.Text = "Ok"
            '
            'Button11
            '
            Me.Button11.BackColor = System.Drawing.SystemColors.Window
            Me.Button11.ButtonTipText = ""
            Me.Button11.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Button11.Image = Nothing
            Me.Button11.ImageAlign = Button.ImageAligns.Left
            Me.Button11.Location = New System.Drawing.Point(196, 125)
            Me.Button11.Name = "Button11"
            Me.Button11.Size = New System.Drawing.Size(100, 29)
            Me.Button11.TabIndex = 6
            Me.Button11.Text = "Cancel"
            '
            'frmColumns
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
            Me.ClientSize = New System.Drawing.Size(330, 166)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.Name = "frmColumns"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Field Properties"
            Me.Panel1.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
