' Draws a custom Windows Forms push button with a clipped, rounded outline, gradient faces and an
' optional image, and implements IButtonControl so a form can use it as its default or cancel
' button. A private State field moves between Normal, MouseOn and Clicked as the mouse and
' Enter-key handlers run, and each change invalidates the control so OnPaint redraws the face for
' that state. Size-dependent geometry, the clip region and every brush and pen are built in
' OnParentChanged, which OnResize also calls, and OnPaint relies on them matching the current
' Width and Height. A TipTextMark instance is shown on hover when ButtonTipText is not empty and
' hidden on leave, press, release or loss of focus.
Namespace FenlaRen
Public Class XPButton
    Inherits System.Windows.Forms.Control
    Implements System.Windows.Forms.IButtonControl
    ''' <summary>
    ''' Where the image sits relative to the text; OnPaint keeps a 7-pixel gap between the edge, the
    ''' image and the text in each case.
    ''' </summary>
    Public Enum ImageAligns As Integer
        Left = 0
        Top = 1
        Bottom = 2
        Right = 3
    End Enum
    ''' <summary>
    ''' Visual states read by OnPaint: Normal at rest, MouseOn while hovered or after a left
    ''' release, Clicked between a left press (or Enter key down) and the click.
    ''' </summary>
    Public Enum States As Integer
        Normal = 0
        MouseOn = 1
        Clicked = 2
    End Enum
    '***************************************************************************
    Public Sub New()
        MyBase.New()
        Try
            Dim consoleApp As Boolean
            Dim consoleAppExpired As Boolean = Licensing.AppState.bConsoleAppExprd
            consoleApp = Licensing.AppState.bConsoleApp
        Catch ex As Exception
            MyBase.Dispose()
        End Try
    End Sub
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting a new image repaints at once; OnPaint lays it out from its pixel Width and Height,
    ''' and the control never resizes to fit it.
    ''' </summary>
    Public Property Image() As System.Drawing.Image
        Get
            Return mImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            mImage = Value
            Invalidate()
        End Set
    End Property
    Public Property ImageAlign() As ImageAligns
        Get
            Return mImageAlign
        End Get
        Set(ByVal Value As ImageAligns)
            mImageAlign = Value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Text for the hover tip; the default empty string turns the tip off in every mouse and focus
    ''' handler.
    ''' </summary>
    Public Property ButtonTipText() As String
        Get
            Return mButtonTipText
        End Get
        Set(ByVal Value As String)
            mButtonTipText = Value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Focus is shown instead by OnPaint drawing the image at full strength while the button is
    ''' focused.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            Return False
        End Get
    End Property
#Region "Overrides"
    ''' <summary>
    ''' The tip is a separate object owned by this button, so it is hidden on both dispose paths and
    ''' disposed only when managed resources are being released.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        tip.Hide()
        If disposing Then tip.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        State = States.MouseOn
        Invalidate()
        MyBase.OnMouseEnter(e)
        If mButtonTipText <> String.Empty Then
            With tip
                ' Places the tip below and to the right of the pointer, offset by a third of the
                ' cursor width and half its height; a 32 by 32 cursor gives offsets of about 11
                ' and 16 pixels.
                .Left = Cursor.Position.X + SystemInformation.CursorSize.Width / 3
                .Top = Cursor.Position.Y + SystemInformation.CursorSize.Height / 2
                ' The padding spaces widen the label, and the tip takes that label width a few
                ' lines below.
                .Label1.Text = " " & mButtonTipText & "  "
                .Show()
                .Height = .Label1.Font.Height + 3
                .Width = .Label1.Width
                .Refresh()
            End With
            ' Hovering also takes keyboard focus, so OnPaint keeps the image at full strength even
            ' after the pointer leaves.
            Me.Focus()
        End If
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If mButtonTipText <> String.Empty Then
            tip.Hide()
        End If
        ' Leaving always returns to Normal, even with the left button still held, so dragging off
        ' the button drops the pressed look.
        State = States.Normal
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the left button gives the pressed look, but a press with any button hides the tip
        ' below.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            State = States.Clicked
            Me.Focus()
            Invalidate()
        End If
        If mButtonTipText <> String.Empty Then
            tip.Hide()
        End If
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' OnPaint depends on Focused for image brightness, so gaining or losing focus must trigger
        ' a repaint.
        Me.Invalidate()
        MyBase.OnEnter(e)
    End Sub
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        Me.Invalidate()
        If mButtonTipText <> String.Empty Then
            tip.Hide()
        End If
        MyBase.OnLeave(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A left release goes back to the hover look; OnClick clears any Clicked state still
        ' pending.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            State = States.MouseOn
            Invalidate()
        End If
        If mButtonTipText <> String.Empty Then
            tip.Hide()
        End If
        MyBase.OnMouseUp(e)
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim consoleApp As Boolean = Licensing.AppState.bConsoleApp
        Dim buttonWidth As Integer = Me.Width
        Dim buttonHeight As Integer = Me.Height
        Dim pTextPoint As New Point
        pTextPoint.X = 0
        pTextPoint.Y = 0
        Dim intImageXPos As Integer = 0
        Dim intImageYPos As Integer = 0

        ' Caption width in pixels, truncated by ToSize, used to centre the text horizontally.
        Dim lenText As Integer = e.Graphics.MeasureString(Me.Text, Me.Font).ToSize.Width

        ' Image and text origins are worked out first. With no image the caption is centred: a 100
        ' by 23 button with 40-pixel text and a 13-pixel font puts it at (30, 5).
        If mImage Is Nothing Then
            'No image
            pTextPoint.X = (buttonWidth - lenText) / 2
            pTextPoint.Y = (buttonHeight - Me.Font.Height) / 2
        ElseIf Me.Text.Length = 0 Then
            ' Display Image only
            intImageXPos = (buttonWidth - mImage.Width) / 2
            ' The / operator yields a Double that is rounded half to even on assignment to
            ' Integer, so (100 - 35) / 2 = 32.5 is stored as 32.
            intImageYPos = (buttonHeight - mImage.Height) / 2
            pTextPoint.X = 7 + mImage.Width + 7  'Image Last Image X left + Image Width + 7
            pTextPoint.Y = (buttonHeight - Me.Font.Height) / 2
        Else
            Select Case mImageAlign
                Case ImageAligns.Left
                    ' Left: image 7 pixels from the left edge, text 7 pixels after it, so a
                    ' 16-pixel image puts the text at x = 30; the text is not centred horizontally
                    ' here.
                    intImageXPos = 7
                    intImageYPos = (buttonHeight - mImage.Height) / 2
                    pTextPoint.X = 7 + mImage.Width + 7  'Image Last Image X left + Image Width + 7
                    pTextPoint.Y = (buttonHeight - Me.Font.Height) / 2
                Case ImageAligns.Right
                    ' Right: the image ends 7 pixels from the right edge and the text starts at x
                    ' = 7; on a 100-wide button a 16-pixel image sits at x = 77.
                    intImageXPos = buttonWidth - 7 - mImage.Width
                    intImageYPos = (buttonHeight - mImage.Height) / 2
                    pTextPoint.X = 7
                    pTextPoint.Y = (buttonHeight - Me.Font.Height) / 2
                Case ImageAligns.Top
                    ' Top: both are centred horizontally, the image 7 pixels from the top and the
                    ' text 7 pixels below the image.
                    intImageXPos = (buttonWidth - mImage.Width) / 2
                    intImageYPos = 7
                    pTextPoint.X = (buttonWidth - lenText) / 2
                    pTextPoint.Y = 7 + mImage.Height + 7
                Case ImageAligns.Bottom
                    intImageXPos = (buttonWidth - mImage.Width) / 2
                    ' Bottom: the image ends 7 pixels above the bottom edge while the text is
                    ' pinned at y = 7.
                    intImageYPos = buttonHeight - 7 - mImage.Height
                    pTextPoint.X = (buttonWidth - lenText) / 2
                    pTextPoint.Y = 7
            End Select
        End If

        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected

        ' Disabled buttons get a flat fill, a plain border and corner pixels and ignore State, so
        ' hovering or pressing changes nothing visible.
        If Not Enabled Then

            e.Graphics.FillRectangle(brBaseColor01, 2, 2, buttonWidth - 4, buttonHeight - 4)
            e.Graphics.DrawLine(pnBaseColor01, 3, 1, buttonWidth - 4, 1)
            e.Graphics.DrawLine(pnBaseColor01, 3, buttonHeight - 2, buttonWidth - 4, buttonHeight - 2)
            e.Graphics.DrawLine(pnBaseColor01, 1, 3, 1, buttonHeight - 4)
            e.Graphics.DrawLine(pnBaseColor01, buttonWidth - 2, 3, buttonWidth - 2, buttonHeight - 4)

            e.Graphics.DrawLine(pnBaseColor02, 1, 2, 2, 1)
            e.Graphics.DrawLine(pnBaseColor02, 1, buttonHeight - 3, 2, buttonHeight - 2)
            e.Graphics.DrawLine(pnBaseColor02, buttonWidth - 2, 2, buttonWidth - 3, 1)
            e.Graphics.DrawLine(pnBaseColor02, buttonWidth - 2, buttonHeight - 3, buttonWidth - 3, buttonHeight - 2)

            e.Graphics.FillRectangles(brBaseColor02, rectangleFillCorner)

            If Not mImage Is Nothing Then
                ' ControlPaint renders the image greyed against the back colour.
                ControlPaint.DrawImageDisabled(e.Graphics, Me.Image, intImageXPos, intImageYPos, Me.BackColor)
            End If
            e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlText, pTextPoint.X, pTextPoint.Y)
        Else
            ' Enabled drawing lays down the state-specific face first and then the shared corner
            ' and edge strokes over it, so the outline is the same in every state.
            With e.Graphics
                .FillRectangle(brBackgroundSet001, New Rectangle(Me.Left, Me.Top, buttonWidth, buttonHeight))
                Select Case State
                    Case States.Normal
                        ' Normal draws nearly the same face as hover; the default-button border
                        ' below, drawn after NotifyDefault(True), is what sets it apart.
                        e.Graphics.FillRectangle(brMouseOveredGradientSet001, 2, 2, buttonWidth - 4, buttonHeight - 7)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet001, 2, buttonHeight - 5, buttonWidth - 2, buttonHeight - 5)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet002, 2, buttonHeight - 4, buttonWidth - 2, buttonHeight - 4)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet003, 2, buttonHeight - 3, buttonWidth - 2, buttonHeight - 3)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet004, buttonWidth - 4, 4, buttonWidth - 4, buttonHeight - 5)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet005, buttonWidth - 3, 4, buttonWidth - 3, buttonHeight - 5)
                        If mNotifyDefault = True Then
                            e.Graphics.FillRectangles(brBorderSet001, rectangleBorderCorner1)
                            e.Graphics.DrawLine(pnBorderSet001, 2, 2, buttonWidth - 3, 2)
                            e.Graphics.DrawLine(pnBorderSet002, 2, 3, buttonWidth - 3, 3)
                            e.Graphics.DrawLine(pnBorderSet003, 2, buttonHeight - 4, buttonWidth - 3, buttonHeight - 4)
                            e.Graphics.DrawLine(pnBorderSet004, 2, buttonHeight - 3, buttonWidth - 3, buttonHeight - 3)
                        End If
                    Case States.MouseOn
                        e.Graphics.FillRectangle(brMouseOveredGradientSet001, 2, 2, buttonWidth - 4, buttonHeight - 7)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet001, 2, buttonHeight - 5, buttonWidth - 4, buttonHeight - 5)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet002, 2, buttonHeight - 4, buttonWidth - 4, buttonHeight - 4)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet003, 2, buttonHeight - 3, buttonWidth - 4, buttonHeight - 3)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet004, buttonWidth - 4, 4, buttonWidth - 4, buttonHeight - 5)
                        e.Graphics.DrawLine(pnMouseOveredGradientSet005, buttonWidth - 3, 4, buttonWidth - 3, buttonHeight - 5)
                        ' Hover always draws its own side and edge border, whether or not the
                        ' button is the default.
                        e.Graphics.FillRectangles(brBorderSet002, rectangleBorderCorner1)
                        e.Graphics.DrawLine(pnBorderSet005, 2, 2, buttonWidth - 3, 2)
                        e.Graphics.DrawLine(pnBorderSet006, 2, 3, buttonWidth - 3, 3)
                        e.Graphics.DrawLine(pnBorderSet007, 2, buttonHeight - 4, buttonWidth - 3, buttonHeight - 4)
                        e.Graphics.DrawLine(pnBorderSet008, 2, buttonHeight - 3, buttonWidth - 3, buttonHeight - 3)
                    Case States.Clicked
                        ' Clicked fills from y = 4 instead of 2 and adds two vertical lines at x =
                        ' 2 and 3 plus two rows at top and bottom, giving a pressed-in look.
                        e.Graphics.FillRectangle(brClickedGradientSet001, 2, 4, buttonWidth - 4, buttonHeight - 8)
                        e.Graphics.DrawLine(pnClickedGradientSet001, 2, 3, 2, buttonHeight - 4)
                        e.Graphics.DrawLine(pnClickedGradientSet002, 3, 3, 3, buttonHeight - 4)
                        e.Graphics.DrawLine(pnClickedGradientSet003, 2, 2, buttonWidth - 3, 2)
                        e.Graphics.DrawLine(pnClickedGradientSet004, 2, 3, buttonWidth - 3, 3)
                        e.Graphics.DrawLine(pnClickedGradientSet005, 2, buttonHeight - 4, buttonWidth - 3, buttonHeight - 4)
                        e.Graphics.DrawLine(pnClickedGradientSet006, 2, buttonHeight - 3, buttonWidth - 3, buttonHeight - 3)
                End Select
                ' Shared outline: diagonal corner strokes, corner pixels, then straight edges
                ' inset one pixel, matching the polygon clip built in OnParentChanged.
                e.Graphics.DrawLine(pnBaseColor04, 1, 3, 3, 1)
                e.Graphics.DrawLine(pnBaseColor04, buttonWidth - 2, 3, buttonWidth - 4, 1)
                e.Graphics.DrawLine(pnBaseColor04, 1, buttonHeight - 4, 3, buttonHeight - 2)
                e.Graphics.DrawLine(pnBaseColor04, buttonWidth - 2, buttonHeight - 4, buttonWidth - 4, buttonHeight - 2)

                e.Graphics.DrawLine(pnBaseColor03, 1, 2, 2, 1)
                e.Graphics.DrawLine(pnBaseColor03, 1, buttonHeight - 3, 2, buttonHeight - 2)
                e.Graphics.DrawLine(pnBaseColor03, buttonWidth - 2, 2, buttonWidth - 3, 1)
                e.Graphics.DrawLine(pnBaseColor03, buttonWidth - 2, buttonHeight - 3, buttonWidth - 3, buttonHeight - 2)

                e.Graphics.DrawLine(pnBaseColor05, 3, 1, buttonWidth - 4, 1)
                e.Graphics.DrawLine(pnBaseColor05, 3, buttonHeight - 2, buttonWidth - 4, buttonHeight - 2)
                e.Graphics.DrawLine(pnBaseColor05, 1, 3, 1, buttonHeight - 4)
                e.Graphics.DrawLine(pnBaseColor05, buttonWidth - 2, 3, buttonWidth - 2, buttonHeight - 4)

                ' rectangleFillCorner holds the 2 by 2 corner squares built in OnParentChanged.
                e.Graphics.FillRectangles(brBaseColor04, rectangleFillCorner)

                If Not mImage Is Nothing Then
                    ' The image is drawn unaltered when hovered or focused and through a
                    ' gamma-adjusted attribute set otherwise, so resting unfocused buttons look
                    ' different.
                    If State = States.MouseOn Or Me.Focused = True Then
                        e.Graphics.DrawImage(mImage, intImageXPos, intImageYPos)
                    Else
                        ' The ImageAttributes is created per paint and disposed right after the
                        ' draw.
                        Dim imageAtb As New System.Drawing.Imaging.ImageAttributes
                        ' Change brightness (0.05 is very light, 1 is original)
                        imageAtb.SetGamma(0.6)
                        e.Graphics.DrawImage(mImage, New Rectangle(intImageXPos, intImageYPos, mImage.Width, mImage.Height), 0, 0, mImage.Width, mImage.Height, GraphicsUnit.Pixel, imageAtb)
                        imageAtb.Dispose()
                    End If
                End If
                e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlText, pTextPoint.X, pTextPoint.Y)


            End With

        End If
    End Sub
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' A pending Clicked state is cleared here; for the Enter key this is the only reset, since
        ' no mouse release follows the synthetic press.
        If State = States.Clicked Then
            State = States.Normal
            Me.Invalidate()
        End If
        ' A result other than None is copied to the containing form, which closes the form when it
        ' is shown modally; the button must sit on a form when DialogResult is set.
        If mDialogResult <> DialogResult.None Then
            FindForm().DialogResult = mDialogResult
        End If
        MyBase.OnClick(e)
    End Sub
    ''' <summary>
    ''' All size-dependent state is built here and OnResize calls this directly, so the brushes,
    ''' rectangles and region must exist before the first OnPaint.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        Dim buttonWidth As Integer = Me.Width
        Dim buttonHeight As Integer = Me.Height
        Me.Bounds = New Rectangle(Me.Left, Me.Top, buttonWidth, buttonHeight)
        ' Two 2-pixel-wide strips down the left and right inner edges, starting 4 pixels from the
        ' top and ending 4 from the bottom, used for the default and hover border sides.
        rectangleBorderCorner1(0) = New Rectangle(2, 4, 2, buttonHeight - 8)
        rectangleBorderCorner1(1) = New Rectangle(buttonWidth - 4, 4, 2, buttonHeight - 8)
        ' Eight 2 by 2 squares, two per corner offset diagonally; on a 100 by 23 button the
        ' top-right pair sit at (96, 1) and (97, 2).
        rectangleFillCorner(0) = New Rectangle(2, 1, 2, 2)
        rectangleFillCorner(1) = New Rectangle(1, 2, 2, 2)
        rectangleFillCorner(2) = New Rectangle(buttonWidth - 4, 1, 2, 2)
        rectangleFillCorner(3) = New Rectangle(buttonWidth - 3, 2, 2, 2)
        rectangleFillCorner(4) = New Rectangle(2, buttonHeight - 3, 2, 2)
        rectangleFillCorner(5) = New Rectangle(1, buttonHeight - 4, 2, 2)
        rectangleFillCorner(6) = New Rectangle(buttonWidth - 4, buttonHeight - 3, 2, 2)
        rectangleFillCorner(7) = New Rectangle(buttonWidth - 3, buttonHeight - 4, 2, 2)
        ' New Point(11) gives twelve elements, indexes 0 to 11.
        Dim curveButton As Point() = New Point(11) {}
        curveButton(0) = New Point(1, 0)
        curveButton(1) = New Point(buttonWidth - 1, 0)
        curveButton(2) = New Point(buttonWidth - 1, 1)
        curveButton(3) = New Point(buttonWidth, 1)
        curveButton(4) = New Point(buttonWidth, buttonHeight - 1)
        curveButton(5) = New Point(buttonWidth - 1, buttonHeight - 1)
        curveButton(6) = New Point(buttonWidth - 1, buttonHeight)
        curveButton(7) = New Point(1, buttonHeight)
        curveButton(8) = New Point(1, buttonHeight - 1)
        curveButton(9) = New Point(0, buttonHeight - 1)
        curveButton(10) = New Point(0, 1)
        curveButton(11) = New Point(1, 1)
        Dim outlinePath As New Drawing2D.GraphicsPath
        outlinePath.AddPolygon(curveButton)
        ' The twelve points trace the outline with one pixel cut from each corner, so the clip
        ' region makes the corners look rounded. It depends on Width and Height and is rebuilt on
        ' every resize, and the previous region is released.
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(outlinePath)
        outlinePath.Dispose()
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        ' The back colour is forced to the window colour on every parent change and resize,
        ' overriding any value set earlier.
        Me.BackColor = Drawing.Color.FromKnownColor(KnownColor.Window)
        ' Brushes and pens are recreated to fit the new size.
        RefreshColor()
        MyBase.OnParentChanged(e)
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal ke As System.Windows.Forms.KeyEventArgs)
        ' Only plain Enter matches, because KeyData includes modifiers; Shift+Enter or Ctrl+Enter
        ' do nothing here.
        If ke.KeyData = Keys.Enter Then
            ' Enter gives the pressed look through a synthetic left press, and OnKeyUp clicks.
            Me.OnMouseDown(New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 2, 2, 0))
        End If
        MyBase.OnKeyDown(ke)
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The click fires only if State is still Clicked from the key-down; a mouse leave in
        ' between resets it to Normal and cancels the click.
        If e.KeyData = Keys.Enter And State = States.Clicked Then Me.PerformClick()
        MyBase.OnKeyUp(e)
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Me.Bounds = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
        ' Rebuilds the region, geometry and brushes for the new size before repainting.
        Me.OnParentChanged(e)
        Me.Invalidate()
        MyBase.OnResize(e)
    End Sub
    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        ' IsMnemonic is true when charCode follows an ampersand in Text, so the Alt+key
        ' combination clicks the button.
        If System.Windows.Forms.Control.IsMnemonic(charCode, Me.Text) Then
            Me.PerformClick()
            Return True
        Else
            Return MyBase.ProcessMnemonic(charCode)
        End If
    End Function
#End Region
#Region "PrivateVar"
    ''//Private Variable
    Private mNotifyDefault As Boolean = False
    ''' <summary>
    ''' New on an enum gives its zero value, DialogResult.None, so clicks leave the form's result
    ''' alone until a value is set.
    ''' </summary>
    Private mDialogResult As New System.Windows.Forms.DialogResult
    ''' <summary>
    ''' Created with the button and kept until Dispose.
    ''' </summary>
    Private tip As TipTextMark = New TipTextMark
    ''' <summary>
    ''' Current visual state; only the mouse handlers, OnClick and, through OnMouseDown, OnKeyDown
    ''' change it.
    ''' </summary>
    Private State As States = States.Normal
    Private mImage As Image = Nothing
    Private mImageAlign As ImageAligns = ImageAligns.Left
    Private mButtonTipText As String = String.Empty
#End Region
#Region "PrivateVar"
#Region "PrivateVar"
    ''//Private Variable
    Dim rectangleBorderCorner1(2) As Rectangle
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds nine rectangles; OnParentChanged fills indexes
    ''' 0 to 7 and the last stays an empty rectangle.
    ''' </summary>
    Dim rectangleFillCorner(8) As Rectangle
    ''' <summary>
    ''' Gradient brushes are built for a fixed rectangle, which is why RefreshColor rebuilds them
    ''' whenever the size changes.
    ''' </summary>
    Dim brBackgroundSet001 As Drawing2D.LinearGradientBrush
    Dim brMouseOveredGradientSet001 As Drawing2D.LinearGradientBrush
    Dim brClickedGradientSet001 As Drawing2D.LinearGradientBrush
    Dim brBaseColor03andMouseOver As Drawing2D.LinearGradientBrush
    Dim brBaseColor05 As Drawing2D.LinearGradientBrush
    Dim brBorderSet001 As Drawing2D.LinearGradientBrush
    Dim brBorderSet002 As Drawing2D.LinearGradientBrush
    Dim brBaseColor01 As System.Drawing.SolidBrush
    Dim brBaseColor02 As System.Drawing.SolidBrush
    Dim brBaseColor02withPattern As System.Drawing.SolidBrush
    Dim brBaseColor04 As System.Drawing.SolidBrush
    Dim brDisableColor01 As System.Drawing.SolidBrush
    Dim pnBaseColor01 As Pen
    Dim pnBaseColor02 As Pen
    Dim pnBaseColor03 As Pen
    Dim pnBaseColor04 As Pen
    Dim pnBaseColor05 As Pen
    Dim pnMouseOveredGradientSet001 As Pen
    Dim pnMouseOveredGradientSet002 As Pen
    Dim pnMouseOveredGradientSet003 As Pen
    Dim pnMouseOveredGradientSet004 As Pen
    Dim pnMouseOveredGradientSet005 As Pen
    Dim pnClickedGradientSet001 As Pen
    Dim pnClickedGradientSet002 As Pen
    Dim pnClickedGradientSet003 As Pen
    Dim pnClickedGradientSet004 As Pen
    Dim pnClickedGradientSet005 As Pen
    Dim pnClickedGradientSet006 As Pen
    Dim pnBorderSet001 As Pen
    Dim pnBorderSet002 As Pen
    Dim pnBorderSet003 As Pen
    Dim pnBorderSet004 As Pen
    Dim pnBorderSet005 As Pen
    Dim pnBorderSet006 As Pen
    Dim pnBorderSet007 As Pen
    Dim pnBorderSet008 As Pen
#End Region
#End Region
#Region "PrivateFunction"
    ''' <summary>
    ''' Creates every brush and pen OnPaint uses from a fresh ColorInterface, sizing the gradient
    ''' ones to the current Width and Height.
    ''' </summary>
    Private Sub RefreshColor()
        Dim buttonWidth As Integer = Me.Width
        Dim buttonHeight As Integer = Me.Height
        ' The brushes and pens made for the previous size are released first.
        For Each old As IDisposable In New IDisposable() {brBackgroundSet001, brMouseOveredGradientSet001, brBorderSet001, brBorderSet002, brBaseColor04, brClickedGradientSet001, _
                pnMouseOveredGradientSet001, pnMouseOveredGradientSet002, pnMouseOveredGradientSet003, pnMouseOveredGradientSet004, pnMouseOveredGradientSet005, _
                pnBorderSet001, pnBorderSet002, pnBorderSet003, pnBorderSet004, pnBorderSet005, pnBorderSet006, pnBorderSet007, pnBorderSet008, pnBaseColor05, pnBaseColor03, pnBaseColor04, _
                pnClickedGradientSet001, pnClickedGradientSet002, pnClickedGradientSet003, pnClickedGradientSet004, pnClickedGradientSet005, pnClickedGradientSet006, brBaseColor02, brBaseColor01, pnBaseColor01, pnBaseColor02}
            ' On the first call every entry is Nothing and is skipped.
            If old IsNot Nothing Then old.Dispose()
        Next
        With New ColorInterface
            brBackgroundSet001 = .Brush00(New Rectangle(0, 0, buttonWidth, buttonHeight))
            brMouseOveredGradientSet001 = .Brush01(New Rectangle(2, 2, buttonWidth - 5, buttonHeight - 7))
            brBorderSet001 = .Brush02(New Rectangle(2, 3, buttonWidth - 4, buttonHeight - 7))
            brBorderSet002 = .Brush03(New Rectangle(2, 3, buttonWidth - 4, buttonHeight - 7))
            brBaseColor04 = .Brush04()
            brClickedGradientSet001 = .Brush05(New Rectangle(2, 2, buttonWidth - 5, buttonHeight - 7))
            pnMouseOveredGradientSet001 = .Pen01()
            pnMouseOveredGradientSet002 = .Pen02()
            pnMouseOveredGradientSet003 = .Pen03()
            pnMouseOveredGradientSet004 = .Pen04(New Rectangle(buttonWidth - 3, 4, 1, buttonHeight - 5))
            pnMouseOveredGradientSet005 = .Pen05(New Rectangle(buttonWidth - 2, 4, 1, buttonHeight - 5))
            pnBorderSet001 = .Pen06()
            pnBorderSet002 = .Pen07()
            pnBorderSet003 = .Pen08()
            pnBorderSet004 = .Pen09()
            pnBorderSet005 = .Pen10()
            pnBorderSet006 = .Pen11()
            pnBorderSet007 = .Pen12()
            pnBorderSet008 = .Pen13()
            pnBaseColor05 = .Pen14()
            pnBaseColor03 = .Pen16()
            pnBaseColor04 = .Pen15()
            pnClickedGradientSet001 = .Pen17(New Rectangle(2, 3, buttonWidth - 4, buttonHeight - 7))
            pnClickedGradientSet002 = .Pen18(New Rectangle(3, 3, buttonWidth - 4, buttonHeight - 7))
            pnClickedGradientSet003 = .Pen19()
            pnClickedGradientSet004 = .Pen20()
            pnClickedGradientSet005 = .Pen21()
            pnClickedGradientSet006 = .Pen22()
            brBaseColor02 = ._Brush01
            brBaseColor01 = ._Brush02
            pnBaseColor01 = ._Pen01()
            pnBaseColor02 = ._Pen02()
        End With
    End Sub
#End Region
#Region "IButtonControl Members"
    ''' <summary>
    ''' Read by OnClick; DialogResult.None means clicks leave the form's result unchanged.
    ''' </summary>
    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return mDialogResult
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            mDialogResult = Value
        End Set
    End Property
    ''' <summary>
    ''' Called by the form when this button becomes or stops being its default; OnPaint draws the
    ''' extra border only in the Normal state.
    ''' </summary>
    Sub NotifyDefault(ByVal value As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault
        mNotifyDefault = value
        Me.Invalidate()
    End Sub
    Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick
        ' CanSelect is false when the button is hidden or disabled, so PerformClick, mnemonics and
        ' the Enter key do nothing then.
        If Me.CanSelect Then
            Me.OnClick(EventArgs.Empty)
        End If
    End Sub
#End Region
End Class
End Namespace
