Namespace FenlaRen
Public Class Button
    Inherits System.Windows.Forms.Control
    Implements System.Windows.Forms.IButtonControl

    Private Shared _ButtonList As New ArrayList

    Private _IsDefaultButton As Boolean
    Private _DialogResult As System.Windows.Forms.DialogResult
    Private _TipShow As New TipTextMark


    Public Enum States
        Normal
        MouseOn
        Clicked
    End Enum

    Private _State As States


    ' Adddded
    Private m_Image As Image
    Public Property Image() As Image
        Get
            Return (m_Image)
        End Get
        Set(ByVal Value As Image)
            m_Image = Value
            Me.Invalidate()
        End Set
    End Property

    Public Enum ImageAligns
        Left
        Top
        Bottom
        Right
    End Enum
    Private m_ImageAlign As ImageAligns
    Public Property ImageAlign() As ImageAligns
        Get
            Return (m_ImageAlign)
        End Get
        Set(ByVal Value As ImageAligns)
            m_ImageAlign = Value
            Me.Invalidate()
        End Set
    End Property

    Private m_ButtonTipText As String
    Public Property ButtonTipText() As String
        Get
            Return (m_ButtonTipText)
        End Get
        Set(ByVal value As String)
            m_ButtonTipText = value
            Me.Invalidate()
        End Set
    End Property


    ' Pár objektumjavító fv
    Public Overrides Property Text() As String
        Get
            Return (MyBase.Text)
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    Protected Overloads Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            Return False
        End Get
    End Property


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Me._TipShow.Hide()
        If disposing Then Me._TipShow.Dispose()
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    ' Gomb Eseménykezelők
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        Me._State = States.MouseOn
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
        If Me.m_ButtonTipText <> String.Empty Then
            With Me._TipShow
                .Left = System.Windows.Forms.Cursor.Position.X + SystemInformation.CursorSize.Width / 3
                .Top = System.Windows.Forms.Cursor.Position.Y + SystemInformation.CursorSize.Height / 2
                .Label1.Text = " " & Me.m_ButtonTipText & "  "
                .Show()
                .Height = .Label1.Font.Height + 3
                .Width = .Label1.Width
                .Refresh()
            End With
            Focus()
        End If
    End Sub 'OnMouseEnter

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        If Me.m_ButtonTipText <> String.Empty Then Me._TipShow.Hide()
        Me._State = States.Normal
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub 'OnMouseLeave

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Me._State = States.Clicked
            Me.Focus()
            Me.Invalidate()
        End If
        If Me.m_ButtonTipText <> String.Empty Then Me._TipShow.Hide()
        MyBase.OnMouseDown(e)
    End Sub 'OnMouseDown

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnEnter(e)
    End Sub 'OnEnter

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Me.Invalidate()
        If Me.m_ButtonTipText <> String.Empty Then Me._TipShow.Hide()
        MyBase.OnLeave(e)
    End Sub 'OnLeave

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Me._State = States.MouseOn
            Me.Invalidate()
        End If
        If Me.m_ButtonTipText <> String.Empty Then Me._TipShow.Hide()
        MyBase.OnMouseUp(e)
    End Sub 'OnMouseUp

    ' Kirajzolás
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim ptCentered As Point
        Dim w As Integer = Me.Width
        Dim h As Integer = Me.Height
        Dim iOffsetX As Integer = 0
        Dim iOffsetY As Integer = 0
        Const iButtonTHK As Integer = 7 'Button thickness
        Dim iTextWidth As Integer = e.Graphics.MeasureString(Me.Text, Me.Font).ToSize.Width

        'Calculate the text lenght and image lenght sum and 
        'calculate their position with the chosen ImageAlign property.
        If Me.m_Image Is Nothing Then
            ' Just text, no image
            ptCentered = New Point((w - iTextWidth) / 2, (h - Me.Font.Height) / 2)
        ElseIf Me.Text.Length = 0 Then
            ' Just image, no text
            iOffsetX = (w - Me.m_Image.Width) / 2
            iOffsetY = (h - Me.m_Image.Height) / 2
            ptCentered = New Point((iButtonTHK + Me.m_Image.Width + iButtonTHK), (h - Me.Font.Height) / 2)
        Else
            Select Case Me.m_ImageAlign
                Case ImageAligns.Left
                    iOffsetX = iButtonTHK
                    iOffsetY = (h - Me.m_Image.Height) / 2
                    ptCentered = New Point((iButtonTHK + Me.m_Image.Width + iButtonTHK), (h - Me.Font.Height) / 2)
                Case ImageAligns.Right
                    iOffsetX = w - iButtonTHK - Me.m_Image.Width
                    iOffsetY = (h - Me.m_Image.Height) / 2
                    ptCentered = New Point(iButtonTHK, (h - Me.Font.Height) / 2)
                Case ImageAligns.Top
                    iOffsetX = (w - Me.m_Image.Width) / 2
                    iOffsetY = iButtonTHK
                    ptCentered = New Point((w - iTextWidth) / 2, iButtonTHK + Me.m_Image.Height + iButtonTHK)
                Case ImageAligns.Bottom
                    iOffsetX = (w - Me.m_Image.Width) / 2
                    iOffsetY = h - iButtonTHK - Me.m_Image.Height
                    ptCentered = New Point((w - iTextWidth) / 2, iButtonTHK)
            End Select
        End If

        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected
        If Enabled = False Then
            ' Draws a disable button 
            e.Graphics.FillRectangle(Me._Brush11, 2, 2, w - 4, h - 4)
            e.Graphics.DrawLine(Me._Pen23, 3, 1, w - 4, 1)
            e.Graphics.DrawLine(Me._Pen23, 3, h - 2, w - 4, h - 2)
            e.Graphics.DrawLine(Me._Pen23, 1, 3, 1, h - 4)
            e.Graphics.DrawLine(Me._Pen23, w - 2, 3, w - 2, h - 4)
            e.Graphics.DrawLine(Me._Pen24, 1, 2, 2, 1)
            e.Graphics.DrawLine(Me._Pen24, 1, h - 3, 2, h - 2)
            e.Graphics.DrawLine(Me._Pen24, w - 2, 2, w - 3, 1)
            e.Graphics.DrawLine(Me._Pen24, w - 2, h - 3, w - 3, h - 2)
            e.Graphics.FillRectangles(Me._Brush10, Me._Rectangles02)
            If Not (Me.m_Image Is Nothing) Then
                ControlPaint.DrawImageDisabled(e.Graphics, Me.Image, iOffsetX, iOffsetY, Me.BackColor)
            End If
            e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlText, ptCentered.X, ptCentered.Y)
            Exit Sub

            ' Paint Body
        End If


        e.Graphics.FillRectangle(Me._Brush00, New Rectangle(Me.Left, Me.Top, w, h))

        ' Paint the glass body
        Select Case Me._State
            ' Normal state
            Case States.Normal
                e.Graphics.FillRectangle(Me._Brush01, 2, 2, w - 4, h - 7)
                e.Graphics.DrawLine(Me._Pen01, 2, h - 5, w - 2, h - 5)
                e.Graphics.DrawLine(Me._Pen02, 2, h - 4, w - 2, h - 4)
                e.Graphics.DrawLine(Me._Pen03, 2, h - 3, w - 2, h - 3)
                ' Only an Aftereffect:
                e.Graphics.DrawLine(Me._Pen04, w - 4, 4, (w - 4), (h - 5))
                e.Graphics.DrawLine(Me._Pen05, w - 3, 4, (w - 3), (h - 5))

                ' ...ez meg az aftereffectstateje - nemtudom hogy MÉNK IDE
                If Me._IsDefaultButton = True Then
                    e.Graphics.FillRectangles(Me._Brush02, Me._Rectangles01)
                    e.Graphics.DrawLine(Me._Pen06, 2, 2, w - 3, 2)
                    e.Graphics.DrawLine(Me._Pen07, 2, 3, w - 3, 3)
                    e.Graphics.DrawLine(Me._Pen08, 2, h - 4, w - 3, h - 4)
                    e.Graphics.DrawLine(Me._Pen09, 2, h - 3, w - 3, h - 3)
                End If

                ' Over state
            Case States.MouseOn
                e.Graphics.FillRectangle(Me._Brush01, 2, 2, w - 4, h - 7)
                e.Graphics.DrawLine(Me._Pen01, 2, h - 5, w - 4, h - 5)
                e.Graphics.DrawLine(Me._Pen02, 2, h - 4, w - 4, h - 4)
                e.Graphics.DrawLine(Me._Pen03, 2, h - 3, w - 4, h - 3)
                ' Only an Aftereffect:
                e.Graphics.DrawLine(Me._Pen04, w - 4, 4, (w - 4), (h - 5))
                e.Graphics.DrawLine(Me._Pen05, w - 3, 4, (w - 3), (h - 5))

                e.Graphics.FillRectangles(Me._Brush03, Me._Rectangles01)
                e.Graphics.DrawLine(Me._Pen10, 2, 2, w - 3, 2)
                e.Graphics.DrawLine(Me._Pen11, 2, 3, w - 3, 3)
                e.Graphics.DrawLine(Me._Pen12, 2, h - 4, w - 3, h - 4)
                e.Graphics.DrawLine(Me._Pen13, 2, h - 3, w - 3, h - 3)

                ' Clicked state
            Case States.Clicked
                e.Graphics.FillRectangle(Me._Brush04, 2, 4, w - 4, h - 8)
                e.Graphics.DrawLine(Me._Pen17, 2, 3, 2, h - 4)
                e.Graphics.DrawLine(Me._Pen18, 3, 3, 3, h - 4)
                e.Graphics.DrawLine(Me._Pen19, 2, 2, w - 3, 2)
                e.Graphics.DrawLine(Me._Pen20, 2, 3, w - 3, 3)
                e.Graphics.DrawLine(Me._Pen21, 2, h - 4, w - 3, h - 4)
                e.Graphics.DrawLine(Me._Pen22, 2, h - 3, w - 3, h - 3)
        End Select

        ' Paint Glass at the corners:
        e.Graphics.DrawLine(Me._Pen15, 1, 3, 3, 1)
        e.Graphics.DrawLine(Me._Pen15, w - 2, 3, w - 4, 1)
        e.Graphics.DrawLine(Me._Pen15, 1, h - 4, 3, h - 2)
        e.Graphics.DrawLine(Me._Pen15, w - 2, h - 4, w - 4, h - 2)
        e.Graphics.DrawLine(Me._Pen16, 1, 2, 2, 1)
        e.Graphics.DrawLine(Me._Pen16, 1, h - 3, 2, h - 2)
        e.Graphics.DrawLine(Me._Pen16, w - 2, 2, w - 3, 1)
        e.Graphics.DrawLine(Me._Pen16, w - 2, h - 3, w - 3, h - 2)

        e.Graphics.DrawLine(Me._Pen14, 3, 1, (w - 4), 1)
        e.Graphics.DrawLine(Me._Pen14, 3, (h - 2), (w - 4), (h - 2))
        e.Graphics.DrawLine(Me._Pen14, 1, 3, 1, (h - 4))
        e.Graphics.DrawLine(Me._Pen14, (w - 2), 3, (w - 2), (h - 4))
        e.Graphics.FillRectangles(Me._Brush07, Me._Rectangles02)
        If Not (Me.m_Image Is Nothing) Then
            ' To image moving only when me is down
            If Me._State = States.MouseOn Or Me.Focused Then
                e.Graphics.DrawImage(Me.Image, iOffsetX, iOffsetY)
            Else
                Dim _atrib As New Drawing.Imaging.ImageAttributes
                _atrib.SetGamma(0.6F)
                e.Graphics.DrawImage(Me.Image, New Rectangle(iOffsetX, iOffsetY, Me.Image.Width, Me.Image.Height), 0, 0, Me.Image.Width, Me.Image.Height, GraphicsUnit.Pixel, _atrib)
                _atrib.Dispose()
            End If
        End If
        e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlText, ptCentered.X, ptCentered.Y)
    End Sub 'OnPaint

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        If Me._State = States.Clicked Then
            Me._State = States.Normal
            Me.Invalidate()
        End If
        If Me._DialogResult <> System.Windows.Forms.DialogResult.None Then

            'Set the dialog result on the parent form.
            FindForm().DialogResult = Me._DialogResult
        End If
        MyBase.OnClick(e)
    End Sub 'OnClick

    Protected Overrides Sub OnKeyDown(ByVal ke As KeyEventArgs)
        If ke.KeyData = Keys.Enter Then OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        MyBase.OnKeyDown(ke)
    End Sub 'OnKeyDown

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        ' Enter pressed the button in OnKeyDown; its release clicks it.
        If e.KeyData = Keys.Enter And Me._State = States.Clicked Then Me.PerformClick()
        MyBase.OnKeyUp(e)
    End Sub 'OnKeyUp

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        Me.Bounds = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
        OnParentChanged(e)
        Me.Invalidate()
        MyBase.OnResize(e)
    End Sub 'OnResize

    ''' <summary>
    ''' Builds the corner rectangles, the clip region with cut corners, and the brushes and pens for
    ''' the current size; OnResize calls it on every size change.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        Dim w As Integer = Me.Width
        Dim h As Integer = Me.Height
        Me._Rectangles01 = New Rectangle() {New Rectangle(2, 4, 2, h - 8), New Rectangle(w - 4, 4, 2, h - 8)}
        Me._Rectangles02 = New Rectangle() {New Rectangle(2, 1, 2, 2), New Rectangle(1, 2, 2, 2), New Rectangle(w - 4, 1, 2, 2), New Rectangle(w - 3, 2, 2, 2), _
            New Rectangle(2, h - 3, 2, 2), New Rectangle(1, h - 4, 2, 2), New Rectangle(w - 4, h - 3, 2, 2), New Rectangle(w - 3, h - 4, 2, 2)}
        Dim outline As New Drawing2D.GraphicsPath
        outline.AddPolygon(New Point() {New Point(1, 0), New Point(w - 1, 0), New Point(w - 1, 1), New Point(w, 1), New Point(w, h - 1), New Point(w - 1, h - 1), _
            New Point(w - 1, h), New Point(1, h), New Point(1, h - 1), New Point(0, h - 1), New Point(0, 1), New Point(1, 1)})
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(outline)
        outline.Dispose()
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        Me.BackColor = Color.FromKnownColor(KnownColor.Window)
        MakeBrushesAndPens()
        MyBase.OnParentChanged(e)
    End Sub 'OnParentChanged

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        If Control.IsMnemonic(charCode, MyBase.Text) Then
            Me.PerformClick()
            Return True
        Else
            Return MyBase.ProcessMnemonic(charCode)
        End If
    End Function 'ProcessMnemonic


    ' ÚJ GOMB - ÚJ KHAzK
    Private _Rectangles01 As Rectangle()
    Private _Rectangles02 As Rectangle()
    Private _Brush00 As Drawing2D.LinearGradientBrush
    Private _Brush01 As Drawing2D.LinearGradientBrush
    Private _Brush02 As Drawing2D.LinearGradientBrush
    Private _Brush03 As Drawing2D.LinearGradientBrush
    Private _Brush04 As Drawing2D.LinearGradientBrush
    Private _Brush05 As Drawing2D.LinearGradientBrush
    Private _Brush06 As Drawing2D.LinearGradientBrush
    Private _Brush07 As SolidBrush
    Private _Brush08 As SolidBrush
    Private _Brush09 As SolidBrush
    Private _Brush10 As SolidBrush
    Private _Brush11 As SolidBrush
    Private _Pen01 As Pen
    Private _Pen02 As Pen
    Private _Pen03 As Pen
    Private _Pen04 As Pen
    Private _Pen05 As Pen
    Private _Pen06 As Pen
    Private _Pen07 As Pen
    Private _Pen08 As Pen
    Private _Pen09 As Pen
    Private _Pen10 As Pen
    Private _Pen11 As Pen
    Private _Pen12 As Pen
    Private _Pen13 As Pen
    Private _Pen14 As Pen
    Private _Pen15 As Pen
    Private _Pen16 As Pen
    Private _Pen17 As Pen
    Private _Pen18 As Pen
    Private _Pen19 As Pen
    Private _Pen20 As Pen
    Private _Pen21 As Pen
    Private _Pen22 As Pen
    Private _Pen23 As Pen
    Private _Pen24 As Pen


    ' Ajjaj - Megint kell az ablak belümérete - menni mint a féreg
    Private Sub MakeBrushesAndPens()
        'This method creates the brushes and pens for the current size of the button.
        Dim ci As ColorInterface
        Dim w As Integer = Me.Width
        Dim h As Integer = Me.Height
        ci = New ColorInterface
        ' The brushes and pens made for the previous size are released first.
        For Each old As IDisposable In New IDisposable() {_Brush00, _Brush01, _Brush02, _Brush03, _Brush04, _Brush07, _Brush10, _Brush11, _Pen01, _Pen02, _Pen03, _Pen04, _Pen05, _Pen06, _
                _Pen07, _Pen08, _Pen09, _Pen10, _Pen11, _Pen12, _Pen13, _Pen14, _Pen15, _Pen16, _Pen17, _Pen18, _Pen19, _Pen20, _Pen21, _Pen22, _Pen23, _Pen24}
            If old IsNot Nothing Then old.Dispose()
        Next

        Me._Brush00 = ci.Brush00(New Rectangle(0, 0, w, h))
        Me._Brush02 = ci.Brush02(New Rectangle(2, 3, (w - 4), (h - 7)))
        Me._Brush03 = ci.Brush03(New Rectangle(2, 3, (w - 4), (h - 7)))

        Me._Brush07 = ci.Brush04()
        Me._Pen06 = ci.Pen06()
        Me._Pen07 = ci.Pen07()
        Me._Pen08 = ci.Pen08()
        Me._Pen09 = ci.Pen09()
        Me._Pen10 = ci.Pen10()
        Me._Pen11 = ci.Pen11()
        Me._Pen12 = ci.Pen12()
        Me._Pen13 = ci.Pen13()
        Me._Pen14 = ci.Pen14()
        Me._Pen15 = ci.Pen15()
        Me._Pen16 = ci.Pen16()

        Me._Brush10 = ci._Brush01()
        Me._Brush11 = ci._Brush02()
        Me._Pen23 = ci._Pen01()
        Me._Pen24 = ci._Pen02()

        Me._Brush01 = ci.Brush01(New Rectangle(2, 2, (w - 5), (h - 7)))
        Me._Brush04 = ci.Brush05(New Rectangle(2, 2, (w - 5), (h - 7)))

        Me._Pen01 = ci.Pen01()
        Me._Pen02 = ci.Pen02()
        Me._Pen03 = ci.Pen03()
        Me._Pen04 = ci.Pen04(New Rectangle(w - 3, 4, 1, (h - 5)))
        Me._Pen05 = ci.Pen05(New Rectangle(w - 2, 4, 1, (h - 5)))
        Me._Pen17 = ci.Pen17(New Rectangle(2, 3, (w - 4), (h - 7)))
        Me._Pen18 = ci.Pen18(New Rectangle(3, 3, (w - 4), (h - 7)))
        Me._Pen19 = ci.Pen19()
        Me._Pen20 = ci.Pen20()
        Me._Pen21 = ci.Pen21()
        Me._Pen22 = ci.Pen22()

    End Sub 'MakeBrushesAndPens

    ' Button Data
    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return (Me._DialogResult)
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            Me._DialogResult = Value
        End Set
    End Property 'DialogResult

    Public Sub NotifyDefault(ByVal value As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault
        Me._IsDefaultButton = value
        Me.Invalidate()
    End Sub 'NotifyDefault

    Public Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick
        If Me.CanSelect Then OnClick(System.EventArgs.Empty)
    End Sub 'PerformClick


End Class 'Button


End Namespace
