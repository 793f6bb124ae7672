' Shows an expired-evaluation notice for the application named in curAppName and offers four ways
' out: a purchase page keyed by frmNumber, a website, a feedback email, or a plain close. Load
' reads the public fields, so the caller must set them before showing the form. Each link closes
' the form after a successful launch.
Imports System.ComponentModel
Namespace FenlaRen
Partial Public Class frmRegister

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Set by the caller before the form loads; Load and the link handlers read curAppName, and
    ''' only the purchase link reads frmNumber.
    ''' </summary>
    Public curAppName, frmNumber As String
    Public frmHeight As Integer

    Private Sub frmRegister_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Text = "Sorry, your evaluation version of Bluefield " & curAppName & " is expired. Please note that " & _
        curAppName & " is shareware. This software has become a Demo. You can either register it or browse the Demo version." & _
        " If you like to use " & curAppName & " please buy retail version."
        ' 90,000 ms is 90 seconds.
        Timer1.Interval = 90000
        Timer1.Enabled = True
        ' Only a frmHeight of exactly 1024 gives 156; any other value, including an unset 0, gives
        ' 184.
        Me.Height = IIf(frmHeight = 1024, 156, 184)
    End Sub

    Private Sub lnkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLabel.LinkClicked
        Try
            ' If Process.Start throws, Close is skipped, so the form stays open behind the
            ' warning.
            System.Diagnostics.Process.Start("http://www.regsoft.net/purchase.php3?productid=" & frmNumber)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Internet connection problem!", curAppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.bluefield.example")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Internet connection problem!", curAppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("mailto:support@bluefield.example?subject=" & curAppName & " feedback&body=Hello Alex,")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Internet connection problem!", curAppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes without launching anything.
        Me.Close()
    End Sub

End Class
End Namespace
