Namespace FenlaRen
    Partial Public Class frmAdFenlaRenAdvance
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

        Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Button1 As System.Windows.Forms.Button
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents TextBox1 As System.Windows.Forms.RichTextBox

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdFenlaRenAdvance))
            Me.PictureBox1 = New System.Windows.Forms.PictureBox
            Me.Label1 = New System.Windows.Forms.Label
            Me.Button1 = New System.Windows.Forms.Button
            Me.Label2 = New System.Windows.Forms.Label
            Me.Label3 = New System.Windows.Forms.Label
            Me.TextBox1 = New System.Windows.Forms.RichTextBox
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'PictureBox1
            '
            Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
            Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.Size = New System.Drawing.Size(96, 96)
            Me.PictureBox1.TabIndex = 0
            Me.PictureBox1.TabStop = False
            '
            'Label1
            '
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.Color.SaddleBrown
            Me.Label1.Location = New System.Drawing.Point(260, 256)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(44, 15)
            Me.Label1.TabIndex = 4
            Me.Label1.Text = "Close"
            '
            'Button1
            '
            Me.Button1.BackColor = System.Drawing.SystemColors.Window
            Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Button1.Location = New System.Drawing.Point(2, 245)
            Me.Button1.Name = "Button1"
            Me.Button1.Size = New System.Drawing.Size(250, 23)
            Me.Button1.TabIndex = 5
            Me.Button1.Text = "Download FenlaRen Advance"
            Me.Button1.UseVisualStyleBackColor = False
            '
            'Label2
            '
            Me.Label2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.Label2.Location = New System.Drawing.Point(112, 8)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(176, 23)
            Me.Label2.TabIndex = 6
            Me.Label2.Text = "FenlaRen Advance"
            '
            'Label3
            '
            Me.Label3.Location = New System.Drawing.Point(104, 34)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(188, 67)
            Me.Label3.TabIndex = 7
            Me.Label3.Text = "DrareRen represents FenlaRen Advance. This version of  FenlaRen is an advanced XMLF" & _
                "ox XML/XSD Editor with the following new attractive features:"
            '
            'TextBox1
            '
            Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            Me.TextBox1.Location = New System.Drawing.Point(8, 104)
            Me.TextBox1.Name = "TextBox1"
            Me.TextBox1.ReadOnly = True
            Me.TextBox1.Size = New System.Drawing.Size(284, 136)
            Me.TextBox1.TabIndex = 8
            Me.TextBox1.Text = ""
            '
            'frmAdFenlaRenAdvance
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(188, Byte), Integer))
            Me.ClientSize = New System.Drawing.Size(299, 273)
            Me.Controls.Add(Me.TextBox1)
            Me.Controls.Add(Me.Label3)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.Button1)
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.PictureBox1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Name = "frmAdFenlaRenAdvance"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "frmAdFenlaRenAdvance"
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
