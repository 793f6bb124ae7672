Namespace FenlaRen
''' <summary>
''' The buttons' tooltip window: a borderless top-level form placed in screen coordinates, whose
''' Label1 carries the tip text and sets its width.
''' </summary>
Public Class TipTextMark
    Inherits System.Windows.Forms.Form

    Public Label1 As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Label1 = New System.Windows.Forms.Label
        Label1.AutoSize = True
        Label1.Location = New Point(0, 0)
        Label1.BackColor = SystemColors.Info
        Label1.ForeColor = SystemColors.InfoText
        Label1.Font = New Font(AppDefaults.TooltipFontFamily, CSng(AppDefaults.TooltipFontSize))
        Controls.Add(Label1)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        BackColor = SystemColors.Info
        MinimumSize = New Size(1, 1)
    End Sub

    ''' <summary>
    ''' The tip shows without taking focus from the button under the mouse.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
End Namespace
