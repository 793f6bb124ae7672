Namespace FenlaRen
Public Class frmAd

    ''' <summary>
    ''' Load reads this value once to pick one of several color, text and picture layouts, so it
    ''' must be set before the form is shown. An unset field is 0, which falls into the first range,
    ''' and so does any negative value.
    ''' </summary>
    Public Scnds As Integer

    ''' <summary>
    ''' First the optional pictures and Label3 are hidden and the shared positions inside Panel2 are
    ''' computed. Then one branch keyed on Scnds shows the pictures it needs and sizes Label2 around
    ''' them. Any exception along the way closes the form.
    ''' </summary>
    Private Sub frmAd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PictureBox2.Visible = False
            PictureBox3.Visible = False
            PictureBox4.Visible = False
            Label3.Visible = False
            ' Label2 spans the full width of Panel2; each branch sets only its Top and Height.
            Label2.Left = 0
            Label2.Width = Panel2.Width
            PictureBox2.Top = PictureBox1.Top
            ' This centers PictureBox2 in the space to the right of PictureBox1. For example, with
            ' Panel2.Width 400, PictureBox1 at Left 10 and Width 60, and PictureBox2.Width 100:
            ' (400 - 10 - 60 - 100) / 2 = 115, plus 70 gives 185. The "/" yields a Double, which
            ' VB rounds to the nearest even integer when it is stored in Left.
            PictureBox2.Left = ((Panel2.Width - PictureBox1.Left - PictureBox1.Width - PictureBox2.Width) / 2) + PictureBox1.Left + PictureBox1.Width
            PictureBox3.Top = PictureBox1.Top
            PictureBox2.Left = PictureBox2.Left
            ' PictureBox4 sits at the bottom of Panel2, 10 pixels above the space Button1 takes
            ' up. With Panel2.Height 300, PictureBox4.Height 40 and Button1.Height 25, its Top is
            ' 300 - 40 - 25 - 10 = 235.
            PictureBox4.Top = Panel2.Height - PictureBox4.Height - Button1.Height - 10
            PictureBox4.Left = (Panel2.Width - PictureBox4.Width) / 2
            ' Label3 starts 3 pixels right of PictureBox1, matches its height, and stretches to 5
            ' pixels short of Panel2's right edge.
            Label3.Left = PictureBox1.Left + PictureBox1.Width + 3
            Label3.Height = PictureBox1.Height
            Label3.Width = Panel2.Width - Label3.Left - 5
            Label3.Text = "DrareRen is glad to represent software products designed for MS Windows®."
            ' The ranges are below 4, 4–6, 7–9, 10–12, 13–15, 16–18, 19–21, 22–25 and 26–35, with
            ' 36 and above going to Else. Each branch sets both panel colors, makes Label1's
            ' background match Panel1, shows its own pictures and places Label2 beneath them.
            If Scnds < 4 Then
                Panel2.BackColor = Color.Pink
                Panel1.BackColor = Color.LightPink
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.Black
                Label3.Visible = True
                PictureBox4.Visible = True
                ' Label2 starts 5 pixels below PictureBox1. With PictureBox1 at Top 10 and Height
                ' 60, Label2.Top becomes 75.
                Label2.Top = PictureBox1.Top + PictureBox1.Height + 5
                ' The height fills the gap between PictureBox1 and PictureBox4 with 15 pixels of
                ' margin. With the sample sizes (Panel2 300, PictureBox1 60 at Top 10, Button1 25,
                ' PictureBox4 40) this gives 300 - 60 - 25 - 10 - 40 - 15 = 150.
                Label2.Height = Panel2.Height - PictureBox1.Height - Button1.Height - PictureBox1.Top - PictureBox4.Height - 15
                Label2.Text = "If you would like to convert XML to Excel, Access mdb database, txt, csv, or HTML format" & _
                " please download and use FenlaRen Advance"
            ElseIf Scnds > 3 And Scnds < 7 Then
                Panel2.BackColor = Color.LightGoldenrodYellow
                Panel1.BackColor = Color.Chartreuse
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.BlueViolet
                Label3.Visible = True
                PictureBox4.Visible = True
                Label2.Top = PictureBox1.Top + PictureBox1.Height + 5
                Label2.Height = Panel2.Height - PictureBox1.Height - Button1.Height - PictureBox1.Top - PictureBox4.Height - 15
                Label2.Text = "DrareRen specializes in intelligent data conversion software solutions for different types" & _
                " of data sources. DrareRen software has reduced cost and provided automated" & _
                " conversion of your source data."
            ElseIf Scnds > 6 And Scnds < 10 Then
                Panel2.BackColor = Color.Magenta
                Panel1.BackColor = Color.DarkMagenta
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.Cyan
                ' Branches that show PictureBox3 leave Label3 and PictureBox4 hidden. Label2 can
                ' therefore run down to 10 pixels above Button1's height, with no PictureBox4 term
                ' in the formula.
                PictureBox3.Visible = True
                Label2.Top = PictureBox3.Top + PictureBox3.Height + 5
                Label2.Height = Panel2.Height - PictureBox3.Height - Button1.Height - PictureBox3.Top - 10
                Label2.Text = "XML Converter is Windows based graphical transformation engine for creating XML documents from your" & _
                " Excel files. XML Converter supports major databases such as Oracle, MS SQL Server, csv, tab-delimited files, and also handles any ODBC database."
            ElseIf Scnds > 9 And Scnds < 13 Then
                Panel1.BackColor = Color.Goldenrod
                Panel2.BackColor = Color.DarkGoldenrod
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.LightBlue
                Label3.Visible = True
                PictureBox4.Visible = True
                Label2.Top = PictureBox1.Top + PictureBox1.Height + 5
                Label2.Height = Panel2.Height - PictureBox1.Height - Button1.Height - PictureBox1.Top - PictureBox4.Height - 15
                Label2.Text = "DrareRen software has reduced cost and provided automated conversion of your source data." & _
                " The trial versions are available for free, so you can fully evaluate them before spending your money."
            ElseIf Scnds > 12 And Scnds < 16 Then
                Panel2.BackColor = Color.Cyan
                Panel1.BackColor = Color.LightCyan
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.DarkGreen
                PictureBox3.Visible = True
                Label2.Top = PictureBox3.Top + PictureBox3.Height + 5
                Label2.Height = Panel2.Height - PictureBox3.Height - Button1.Height - PictureBox3.Top - 10
                Label2.Text = "DrareRen presents XML Converter Professional Edition. XML Converter Professional Edition is" & _
                " a complete solution for the developer who wants the browse facilities provided" & _
                " in the Standard Edition PLUS special modules, which provide command-line interface."
            ElseIf Scnds > 15 And Scnds < 19 Then
                Panel2.BackColor = Color.LightCoral
                Panel1.BackColor = Color.Coral
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.CadetBlue
                ' This range and the ones using PictureBox2 place Label2 under that picture.
                ' PictureBox2 shares PictureBox1's Top, so Label2's Top lands at the same height
                ' as in the PictureBox1 branches.
                PictureBox2.Visible = True
                Label2.Top = PictureBox2.Top + PictureBox2.Height + 5
                Label2.Height = Panel2.Height - PictureBox2.Height - Button1.Height - PictureBox2.Top - 10
                Label2.Text = "DrareRen presents XML Converter tool. XML Converter is a data converting" & _
                " software lets the user to interactively create a data transformation."
            ElseIf Scnds > 18 And Scnds < 22 Then
                Panel2.BackColor = Color.GreenYellow
                Panel1.BackColor = Color.LightGreen
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.DarkRed
                PictureBox2.Visible = True
                Label2.Top = PictureBox2.Top + PictureBox2.Height + 5
                Label2.Height = Panel2.Height - PictureBox3.Height - Button1.Height - PictureBox3.Top - 10
                Label2.Text = "DrareRen presents XML Converter tool. XML Converter allows you to use XML" & _
                " documents by exporting source data into XML file. XML Converter is a visual" & _
                " mapping and conversion tool, which manages all dialects of XML."
            ElseIf Scnds > 21 And Scnds < 26 Then
                Panel2.BackColor = Color.LightCyan
                Panel1.BackColor = Color.DarkCyan
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.LightGreen
                PictureBox3.Visible = True
                Label2.Top = PictureBox3.Top + PictureBox3.Height + 5
                Label2.Height = Panel2.Height - PictureBox3.Height - Button1.Height - PictureBox3.Top - 10
                Label2.Text = "DrareRen presents XML Converter Professional Edition. Using the Professional Edition" & _
                " you will be able to call XML Converter strictly from your own application, with no user " & _
                "interface, allowing you to convert Data Source to XML in batch mode."
            ElseIf Scnds > 25 And Scnds < 36 Then
                Panel2.BackColor = Color.LightCoral
                Panel1.BackColor = Color.LightCoral
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.LightGreen
                ' This range shows no picture at all, so Label2 gets the extra room.
                PictureBox3.Visible = False
                ' No earlier line in Load sets Label2.Top, so it still holds its designer value
                ' here. It is shifted up 15 pixels and widened 5 pixels past Panel2.
                Label2.Top -= 15
                Label2.Width = Panel2.Width + 5
                Label2.Height = Panel2.Height - Button1.Height - PictureBox3.Top - 57
                Label2.Text = "DrareRen presents Sonswish Oracle database browser. Sonswish is an intuitive Oracle" & _
                " browser, allows the Oracle developer create Oracle database objects (such as tables, views, procedures etc.) and show a visual representation of" & _
                " Oracle database table relationships. Sonswish browser is a universal Oracle database browser with data updating operations, record filtering, printing, data format validation and more."
            Else
                ' Scnds values of 36 and above land here, using PictureBox2 with a yellow and
                ' green scheme.
                Panel2.BackColor = Color.Yellow
                Panel1.BackColor = Color.GreenYellow
                Label1.BackColor = Panel1.BackColor
                Label1.ForeColor = Color.DarkBlue
                PictureBox2.Visible = True
                Label2.Top = PictureBox2.Top + PictureBox2.Height + 5
                Label2.Height = Panel2.Height - PictureBox3.Height - Button1.Height - PictureBox3.Top - 10
                Label2.Text = "XML Converter is Windows based graphical transformation engine for creating XML " & _
                                  "documents from your database. XML Converter supports major databases such as Oracle, MySQL, MS SQL Server, " & _
                                  "csv, tab-delimited files, and also handles any ODBC database."
            End If
            ' Label2's background is copied from Panel2 only after the branch has chosen Panel2's
            ' color, so the text blends into whichever scheme was picked. Refresh then repaints it
            ' at once.
            Label2.BackColor = Panel2.BackColor
            Label2.Refresh()
        Catch ex As Exception
            ' If any layout step throws, the form closes instead of staying open half configured.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clicking Label1 closes the form without opening any page.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each promotional picture opens its own page. OpenUrl also closes the form afterward.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        OpenUrl("/XMLConverter.htm")
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        OpenUrl("/XMLConverterPro.htm")
    End Sub

    ''' <summary>
    ''' The page path is appended to a fixed site root. An empty Page opens the root itself.
    ''' </summary>
    Private Sub OpenUrl(Optional ByVal Page As String = "")
        Try
            ' The address is handed to Process.Start, which opens it with the system's default
            ' handler.
            Process.Start("http://www.drareren.example" & Page)
        Catch ex As Exception
            ' If starting the process fails, the user sees a warning box captioned with the
            ' application's product name. The close below runs in both the success and failure
            ' cases.
            MessageBox.Show("Internet connection problem!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' A single handler covers five controls: PictureBox1, PictureBox4, Label2, Label3 and Button1.
    ''' Clicking any of them opens the site root and closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox4.Click, Label2.Click, Label3.Click, Button1.Click
        OpenUrl("")
    End Sub
End Class
End Namespace
