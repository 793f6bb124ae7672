''' <summary>
''' The grid's edit boxes, typed into through their own window procedure as the keyboard does.
''' </summary>
Public Class EditBoxTests

    Private Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101, WM_CHAR As Integer = &H102

    Private Shared Sub Send(ByVal box As Control, ByVal msg As Integer, ByVal wParam As Integer)
        TestUi.Invoke(box, "WndProc", Message.Create(box.Handle, msg, New IntPtr(wParam), IntPtr.Zero))
    End Sub

    ''' <summary>
    ''' Types each character as key down, character and key up; a control character (Ctrl+C is
    ''' ChrW(3)) comes as the character alone.
    ''' </summary>
    Private Shared Sub Type(ByVal box As Control, ByVal keys As String)
        For Each c As Char In keys
            If Not Char.IsControl(c) Then Send(box, WM_KEYDOWN, AscW(Char.ToUpper(c)))
            Send(box, WM_CHAR, AscW(c))
            If Not Char.IsControl(c) Then Send(box, WM_KEYUP, AscW(Char.ToUpper(c)))
        Next
    End Sub

    Private Shared Function Host(ByVal box As Control) As Form
        Dim f As New Form
        f.Controls.Add(box)
        f.Controls.Add(New TextBox With {.Top = 60})
        f.Show()
        f.Controls(1).Focus()
        TestUi.Pump()
        Return f
    End Function

    ''' <summary>
    ''' Records the box's KeyPress (character and whether it was refused) and focus events, and
    ''' gives it the focus.
    ''' </summary>
    Private Shared Function Watch(ByVal box As Control) As List(Of String)
        Dim seen As New List(Of String)
        AddHandler box.KeyPress, Sub(s, e) seen.Add(AscW(e.KeyChar) & If(e.Handled, " refused", ""))
        AddHandler box.GotFocus, Sub() seen.Add("got focus")
        AddHandler box.LostFocus, Sub() seen.Add("lost focus")
        box.Focus()
        Return seen
    End Function

    <Fact>
    Public Sub NumericBoxTakesDigitsAndShortcutsKeepsTheCaretAndRaisesItsEvents()
        Dim cell As New NumericBox
        Dim box As NumericTextBox = cell.EditBox
        box.MaxValue = 100
        box.ErrMessageVisible = True
        Using f As Form = Host(cell)
            Dim seen As List(Of String) = Watch(box)
            ' "5" would make 105: the text goes back to "10" with the caret after it.
            Type(box, "1050")
            Assert.Equal("100", box.Text)
            Type(box, "x")
            Assert.Equal("100", box.Text)
            Dim tip As ToolTip = TestUi.Field(box, "ToolTip1")
            Assert.NotEqual("", tip.GetToolTip(box))
            ' Ctrl+C is left to the box, with no hint.
            Type(box, ChrW(3))
            Assert.Equal("", tip.GetToolTip(box))
            f.Controls(1).Focus()
            Assert.Equal({"got focus", "49", "48", "53", "48", "120 refused", "3", "lost focus"}, seen.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub DateTimeBoxPadsOneDigitFieldsKeepsShortcutsAndRaisesItsEvents()
        Dim cell As New DateTimeBox
        Using f As Form = Host(cell)
            Dim box As DateTimeTextBox = cell.DateTimeInput
            box.Stencil = DateTimeTextBox.Stencils.HHMMSS24
            Dim seen As List(Of String) = Watch(box)
            ' A delimiter after one hour digit pads it; one in an empty field is refused.
            Type(box, "1::3:07")
            Assert.Equal("01:03:07", box.Text)
            ' Ctrl+C with the whole time selected keeps it.
            box.SelectAll()
            Type(box, ChrW(3))
            Assert.Equal("01:03:07", box.Text)
            f.Controls(1).Focus()
            Assert.Equal({"got focus", "49", "58 refused", "58 refused", "51", "58 refused", "48", "55", "3", "lost focus"}, seen.ToArray)

            box.Text = ""
            box.Stencil = DateTimeTextBox.Stencils.DDMMYYYY
            box.DelimiterChar = "/"
            box.Focus()
            Type(box, "3/1/2024")
            Assert.Equal("03/01/2024", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TextEditAndDatePickerRaiseTheirKeyEventsAndTheFormsKeyPreview()
        Dim edit As New TextEdit, picker As New RSDateTimePicker With {.Top = 30}
        Using f As Form = Host(edit)
            f.Controls.Add(picker)
            f.KeyPreview = True
            Dim previewed As New List(Of Keys)
            AddHandler f.KeyDown, Sub(s, e) previewed.Add(e.KeyCode)
            Dim pressed As String = ""
            AddHandler edit.KeyPress, Sub(s, e) pressed &= e.KeyChar
            Type(edit, "ab")
            Assert.Equal("ab", edit.Text)
            Assert.Equal("ab", pressed)
            Assert.Equal(Keys.B, edit.PreProcessKey)
            Dim downs As Integer
            AddHandler picker.KeyDown, Sub() downs += 1
            Send(picker, WM_KEYDOWN, Keys.Up)
            Assert.Equal(1, downs)
            Assert.Equal({Keys.A, Keys.B, Keys.Up}, previewed.ToArray)
        End Using
    End Sub

End Class
