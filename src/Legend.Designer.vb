Namespace FenlaRen
Partial Class Legend
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainPnl = New System.Windows.Forms.Panel
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.LinkLabel19 = New System.Windows.Forms.Button
        Me.LinkLabel18 = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.LinkLabel17 = New System.Windows.Forms.Button
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.LinkLabel16 = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LinkLabel15 = New System.Windows.Forms.Button
        Me.LinkLabel14 = New System.Windows.Forms.Button
        Me.LinkLabel13 = New System.Windows.Forms.Button
        Me.LinkLabel12 = New System.Windows.Forms.Button
        Me.LinkLabel11 = New System.Windows.Forms.Button
        Me.LinkLabel10 = New System.Windows.Forms.Button
        Me.LinkLabel9 = New System.Windows.Forms.Button
        Me.LinkLabel8 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel7 = New System.Windows.Forms.Button
        Me.LinkLabel6 = New System.Windows.Forms.Button
        Me.LinkLabel5 = New System.Windows.Forms.Button
        Me.LinkLabel4 = New System.Windows.Forms.Button
        Me.LinkLabel3 = New System.Windows.Forms.Button
        Me.LinkLabel2 = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.MainPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPnl
        '
        Me.MainPnl.BackColor = System.Drawing.SystemColors.Window
        Me.MainPnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainPnl.Controls.Add(Me.Panel26)
        Me.MainPnl.Controls.Add(Me.Panel27)
        Me.MainPnl.Controls.Add(Me.Panel25)
        Me.MainPnl.Controls.Add(Me.Panel22)
        Me.MainPnl.Controls.Add(Me.Panel23)
        Me.MainPnl.Controls.Add(Me.Panel18)
        Me.MainPnl.Controls.Add(Me.Panel19)
        Me.MainPnl.Controls.Add(Me.Panel20)
        Me.MainPnl.Controls.Add(Me.Panel21)
        Me.MainPnl.Controls.Add(Me.Panel17)
        Me.MainPnl.Controls.Add(Me.Panel16)
        Me.MainPnl.Controls.Add(Me.Panel14)
        Me.MainPnl.Controls.Add(Me.Panel15)
        Me.MainPnl.Controls.Add(Me.Panel12)
        Me.MainPnl.Controls.Add(Me.Panel13)
        Me.MainPnl.Controls.Add(Me.Panel10)
        Me.MainPnl.Controls.Add(Me.Panel11)
        Me.MainPnl.Controls.Add(Me.Panel9)
        Me.MainPnl.Controls.Add(Me.LinkLabel19)
        Me.MainPnl.Controls.Add(Me.LinkLabel18)
        Me.MainPnl.Controls.Add(Me.Panel8)
        Me.MainPnl.Controls.Add(Me.LinkLabel17)
        Me.MainPnl.Controls.Add(Me.Panel7)
        Me.MainPnl.Controls.Add(Me.LinkLabel16)
        Me.MainPnl.Controls.Add(Me.Panel6)
        Me.MainPnl.Controls.Add(Me.Panel5)
        Me.MainPnl.Controls.Add(Me.LinkLabel15)
        Me.MainPnl.Controls.Add(Me.LinkLabel14)
        Me.MainPnl.Controls.Add(Me.LinkLabel13)
        Me.MainPnl.Controls.Add(Me.LinkLabel12)
        Me.MainPnl.Controls.Add(Me.LinkLabel11)
        Me.MainPnl.Controls.Add(Me.LinkLabel10)
        Me.MainPnl.Controls.Add(Me.LinkLabel9)
        Me.MainPnl.Controls.Add(Me.LinkLabel8)
        Me.MainPnl.Controls.Add(Me.Panel4)
        Me.MainPnl.Controls.Add(Me.Panel3)
        Me.MainPnl.Controls.Add(Me.Panel2)
        Me.MainPnl.Controls.Add(Me.Panel1)
        Me.MainPnl.Controls.Add(Me.LinkLabel7)
        Me.MainPnl.Controls.Add(Me.LinkLabel6)
        Me.MainPnl.Controls.Add(Me.LinkLabel5)
        Me.MainPnl.Controls.Add(Me.LinkLabel4)
        Me.MainPnl.Controls.Add(Me.LinkLabel3)
        Me.MainPnl.Controls.Add(Me.LinkLabel2)
        Me.MainPnl.Controls.Add(Me.LinkLabel1)
        Me.MainPnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainPnl.Location = New System.Drawing.Point(0, 0)
        Me.MainPnl.Name = "MainPnl"
        Me.MainPnl.Size = New System.Drawing.Size(322, 350)
        Me.MainPnl.TabIndex = 0
        '
        'Panel26
        '
        Me.Panel26.Location = New System.Drawing.Point(40, 297)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1, 35)
        Me.Panel26.BackColor = Color.Silver
        Me.Panel26.TabIndex = 46
        '
        'Panel27
        '
        Me.Panel27.Location = New System.Drawing.Point(40, 309)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(15, 1)
        Me.Panel27.BackColor = Color.Silver
        Me.Panel27.TabIndex = 45
        '
        'Panel25
        '
        Me.Panel25.Location = New System.Drawing.Point(40, 330)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(15, 1)
        Me.Panel25.BackColor = Color.Silver
        Me.Panel25.TabIndex = 43
        '
        'Panel22
        '
        Me.Panel22.Location = New System.Drawing.Point(89, 212)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1, 15)
        Me.Panel22.BackColor = Color.Silver
        Me.Panel22.TabIndex = 42
        '
        'Panel23
        '
        Me.Panel23.Location = New System.Drawing.Point(89, 225)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(15, 1)
        Me.Panel23.BackColor = Color.Silver
        Me.Panel23.TabIndex = 41
        '
        'Panel18
        '
        Me.Panel18.Location = New System.Drawing.Point(64, 263)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(15, 1)
        Me.Panel18.BackColor = Color.Silver
        Me.Panel18.TabIndex = 40
        '
        'Panel19
        '
        Me.Panel19.Location = New System.Drawing.Point(64, 243)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(15, 1)
        Me.Panel19.BackColor = Color.Silver
        Me.Panel19.TabIndex = 39
        '
        'Panel20
        '
        Me.Panel20.Location = New System.Drawing.Point(64, 191)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1, 75)
        Me.Panel20.BackColor = Color.Silver
        Me.Panel20.TabIndex = 38
        '
        'Panel21
        '
        Me.Panel21.Location = New System.Drawing.Point(64, 204)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(15, 1)
        Me.Panel21.BackColor = Color.Silver
        Me.Panel21.TabIndex = 37
        '
        'Panel17
        '
        Me.Panel17.Location = New System.Drawing.Point(64, 139)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(15, 1)
        Me.Panel17.BackColor = Color.Silver
        Me.Panel17.TabIndex = 36
        '
        'Panel16
        '
        Me.Panel16.Location = New System.Drawing.Point(64, 114)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(15, 1)
        Me.Panel16.BackColor = Color.Silver
        Me.Panel16.TabIndex = 35
        '
        'Panel14
        '
        Me.Panel14.Location = New System.Drawing.Point(90, 82)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1, 15)
        Me.Panel14.BackColor = Color.Silver
        Me.Panel14.TabIndex = 34
        '
        'Panel15
        '
        Me.Panel15.Location = New System.Drawing.Point(90, 95)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(15, 1)
        Me.Panel15.BackColor = Color.Silver
        Me.Panel15.TabIndex = 33
        '
        'Panel12
        '
        Me.Panel12.Location = New System.Drawing.Point(64, 62)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1, 80)
        Me.Panel12.BackColor = Color.Silver
        Me.Panel12.TabIndex = 32
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(64, 75)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(15, 1)
        Me.Panel13.BackColor = Color.Silver
        Me.Panel13.TabIndex = 31
        '
        'Panel10
        '
        Me.Panel10.Location = New System.Drawing.Point(39, 42)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1, 15)
        Me.Panel10.BackColor = Color.Silver
        Me.Panel10.TabIndex = 30
        '
        'Panel11
        '
        Me.Panel11.Location = New System.Drawing.Point(39, 55)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(15, 1)
        Me.Panel11.BackColor = Color.Silver
        Me.Panel11.TabIndex = 29
        '
        'Panel9
        '
        Me.Panel9.Location = New System.Drawing.Point(40, 172)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1, 15)
        Me.Panel9.BackColor = Color.Silver
        Me.Panel9.TabIndex = 28
        '
        'LinkLabel19
        '
        Me.LinkLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel19.Location = New System.Drawing.Point(55, 320)
        Me.LinkLabel19.Name = "LinkLabel19"
        Me.LinkLabel19.Size = New System.Drawing.Size(110, 20)
        Me.LinkLabel19.TabIndex = 27
        Me.LinkLabel19.TabStop = True
        Me.LinkLabel19.Text = "AppInfo"
        Me.LinkLabel19.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif7)
        Me.LinkLabel19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel18
        '
        Me.LinkLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel18.Location = New System.Drawing.Point(55, 300)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel18.TabIndex = 26
        Me.LinkLabel18.TabStop = True
        Me.LinkLabel18.Text = "Documentation"
        Me.LinkLabel18.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif12)
        Me.LinkLabel18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(10, 289)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(20, 1)
        Me.Panel8.BackColor = Color.Silver
        Me.Panel8.TabIndex = 25
        '
        'LinkLabel17
        '
        Me.LinkLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel17.Location = New System.Drawing.Point(190, 268)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(125, 20)
        Me.LinkLabel17.TabIndex = 24
        Me.LinkLabel17.TabStop = True
        Me.LinkLabel17.Text = "AttributeGroup"
        Me.LinkLabel17.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif2)
        Me.LinkLabel17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Location = New System.Drawing.Point(10, 277)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(190, 1)
        Me.Panel7.BackColor = Color.Silver
        Me.Panel7.TabIndex = 23
        '
        'LinkLabel16
        '
        Me.LinkLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel16.Location = New System.Drawing.Point(209, 13)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(80, 20)
        Me.LinkLabel16.TabIndex = 22
        Me.LinkLabel16.TabStop = True
        Me.LinkLabel16.Text = "Group"
        Me.LinkLabel16.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif2)
        Me.LinkLabel16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(10, 22)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 1)
        Me.Panel6.BackColor = Color.Silver
        Me.Panel6.TabIndex = 21
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(184, 184)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(27, 1)
        Me.Panel5.BackColor = Color.Silver
        Me.Panel5.TabIndex = 20
        '
        'LinkLabel15
        '
        Me.LinkLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel15.Location = New System.Drawing.Point(210, 175)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(106, 20)
        Me.LinkLabel15.TabIndex = 19
        Me.LinkLabel15.TabStop = True
        Me.LinkLabel15.Text = "AnyAttribute"
        Me.LinkLabel15.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif9)
        Me.LinkLabel15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel14
        '
        Me.LinkLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel14.Location = New System.Drawing.Point(80, 255)
        Me.LinkLabel14.Name = "LinkLabel14"
        Me.LinkLabel14.Size = New System.Drawing.Size(70, 20)
        Me.LinkLabel14.TabIndex = 18
        Me.LinkLabel14.TabStop = True
        Me.LinkLabel14.Text = "All"
        Me.LinkLabel14.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif4)
        Me.LinkLabel14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel13
        '
        Me.LinkLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel13.Location = New System.Drawing.Point(80, 235)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel13.TabIndex = 17
        Me.LinkLabel13.TabStop = True
        Me.LinkLabel13.Text = "Choice"
        Me.LinkLabel13.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif4)
        Me.LinkLabel13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel12
        '
        Me.LinkLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel12.Location = New System.Drawing.Point(104, 215)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(63, 20)
        Me.LinkLabel12.TabIndex = 16
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Text = "Any"
        Me.LinkLabel12.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif9)
        Me.LinkLabel12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel11
        '
        Me.LinkLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel11.Location = New System.Drawing.Point(80, 195)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel11.TabIndex = 15
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Text = "Sequence"
        Me.LinkLabel11.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif4)
        Me.LinkLabel11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel10
        '
        Me.LinkLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel10.Location = New System.Drawing.Point(55, 175)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel10.TabIndex = 14
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "Complex Type"
        Me.LinkLabel10.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif1)
        Me.LinkLabel10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel9
        '
        Me.LinkLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel9.Location = New System.Drawing.Point(80, 130)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel9.TabIndex = 13
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "List"
        Me.LinkLabel9.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif6)
        Me.LinkLabel9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel8.Location = New System.Drawing.Point(80, 105)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel8.TabIndex = 12
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "Union"
        Me.LinkLabel8.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif6)
        Me.LinkLabel8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(40, 185)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(15, 1)
        Me.Panel4.BackColor = Color.Silver
        Me.Panel4.TabIndex = 11
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(10, 164)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(20, 1)
        Me.Panel3.BackColor = Color.Silver
        Me.Panel3.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(10, 34)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(20, 1)
        Me.Panel2.BackColor = Color.Silver
        Me.Panel2.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(10, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1, 273)
        Me.Panel1.BackColor = Color.Silver
        Me.Panel1.TabIndex = 8
        '
        'LinkLabel7
        '
        Me.LinkLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel7.Location = New System.Drawing.Point(105, 85)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel7.TabIndex = 7
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Facet"
        Me.LinkLabel7.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif5)
        Me.LinkLabel7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel6.Location = New System.Drawing.Point(80, 65)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel6.TabIndex = 6
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "Restriction"
        Me.LinkLabel6.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif6)
        Me.LinkLabel6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.Location = New System.Drawing.Point(55, 45)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel5.TabIndex = 5
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Simple Type"
        Me.LinkLabel5.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif11)
        Me.LinkLabel5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel4.Location = New System.Drawing.Point(30, 280)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel4.TabIndex = 4
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Annotation"
        Me.LinkLabel4.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif3)
        Me.LinkLabel4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.Location = New System.Drawing.Point(30, 155)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel3.TabIndex = 3
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Element"
        Me.LinkLabel3.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif10)
        Me.LinkLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(30, 25)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel2.TabIndex = 2
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Attribute"
        Me.LinkLabel2.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif8)
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(5, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(130, 20)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Schema"
        Me.LinkLabel1.Image = SchGifOBJ.StringImage(SchGifOBJ.SchGif0)
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Window
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.Button1.Image = Nothing
        Me.Button1.Location = New System.Drawing.Point(120, 355)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 22)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Close"
        '
        'frmLegend
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 381)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MainPnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLegend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XSD Schema Legend"
        Me.MainPnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPnl As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel3 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel4 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel5 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel6 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel7 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel9 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel10 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel11 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel12 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel13 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel14 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel15 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel16 As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel17 As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel18 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel19 As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel

End Class
End Namespace
