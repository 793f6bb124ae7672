Public Class ButtonTests

    ''' <summary>
    ''' Paints the button into a bitmap and reads a pixel on its left edge, where each state draws
    ''' its own colour.
    ''' </summary>
    Private Function EdgeColor(ByVal b As Control) As Integer
        Using bmp As New Bitmap(b.Width, b.Height), g As Graphics = Graphics.FromImage(bmp)
            TestUi.Invoke(b, "OnPaint", New PaintEventArgs(g, b.ClientRectangle))
            Return bmp.GetPixel(2, 12).ToArgb
        End Using
    End Function

    ''' <summary>
    ''' Reads the same pixel from the screen: Mono clips the paint to the control's Region.
    ''' </summary>
    Private Function ScreenColor(ByVal b As Control) As Integer
        TestUi.Pump()
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(b.PointToScreen(New Point(2, 12)), Point.Empty, New Size(1, 1))
            Return bmp.GetPixel(0, 0).ToArgb
        End Using
    End Function

    ''' <summary>
    ''' Sees the button on screen, repaints it when it takes the focus, shows its tip on hover and
    ''' hides it on leave, and checks that normal, hovered, pressed and disabled paint differently.
    ''' tipField names the button's tip window.
    ''' </summary>
    Private Sub CheckStatesAndTip(ByVal b As Object, ByVal tipField As String)
        Dim tip As TipTextMark = TestUi.Field(b, tipField)
        Dim colours As New HashSet(Of Integer) From {EdgeColor(b)}
        Assert.Equal(EdgeColor(b), ScreenColor(b))
        Dim repainted As Boolean
        AddHandler CType(b, Control).Invalidated, Sub(s, e) repainted = e.InvalidRect.IntersectsWith(b.ClientRectangle)
        TestUi.Raise(b, "Enter")
        Assert.True(repainted)
        b.ButtonTipText = "Tip"
        TestUi.Raise(b, "MouseEnter")
        Assert.True(tip.Visible)
        Assert.Equal(" Tip  ", tip.Label1.Text)
        ' Under the pointer the tip would take the hover from the button.
        Assert.False(tip.Bounds.Contains(Cursor.Position))
        colours.Add(EdgeColor(b))
        TestUi.Raise(b, "MouseLeave")
        Assert.False(tip.Visible)
        TestUi.Raise(b, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        colours.Add(EdgeColor(b))
        b.Enabled = False
        colours.Add(EdgeColor(b))
        b.Enabled = True
        Assert.Equal(4, colours.Count)
    End Sub

    ''' <summary>
    ''' Presses and releases Enter on the button (its form has no default button): it clicks once
    ''' and is drawn released again.
    ''' </summary>
    Private Sub EnterClicksOnce(ByVal b As Control)
        Dim clicks As Integer
        AddHandler b.Click, Sub() clicks += 1
        TestUi.Raise(b, "KeyDown", New KeyEventArgs(Keys.Enter))
        Dim pressed As Integer = EdgeColor(b)
        TestUi.Raise(b, "KeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal(1, clicks)
        Assert.NotEqual(pressed, EdgeColor(b))
    End Sub

    <Fact>
    Public Sub ButtonPaintsItsStatesShowsItsTipClicksAndDisposes()
        Dim f As New Form
        Dim b As New FenlaRen.Button
        f.Controls.Add(b)
        b.Bounds = New Rectangle(120, 40, 90, 24)
        f.Show()
        TestUi.Pump()
        CheckStatesAndTip(b, "_TipShow")
        EnterClicksOnce(b)
        Dim clicks As Integer
        AddHandler b.Click, Sub() clicks += 1
        b.DialogResult = DialogResult.OK
        b.PerformClick()
        Assert.Equal(1, clicks)
        Assert.Equal(DialogResult.OK, f.DialogResult)
        f.Dispose()
        Assert.True(b.IsDisposed)
    End Sub

    <Fact>
    Public Sub RegisterFormsXPButtonPaintsItsStatesAndClosesTheForm()
        Dim f As New frmRegister
        f.Show()
        TestUi.Pump()
        CheckStatesAndTip(f.Button1, "tip")
        EnterClicksOnce(f.btnSecureCode)
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

End Class
