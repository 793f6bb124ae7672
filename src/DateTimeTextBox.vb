' Date and time entry box that shapes typed keys into one of the Stencils layouts, padding
' one-digit fields with a zero and inserting the delimiter itself. Enter sets fieldLength from the
' stencil, and the key-press handlers and the key-up and focus-loss checks all measure the text
' against it, so Enter has to run before typing is judged. Each key press goes to the time,
' year-first or day/month handler. That handler recomputes the shared TextBoxElements and
' LastElement counts from the caret position, then accepts, rewrites or swallows the key through
' e.Handled. Once the text is full, key up repairs misplaced delimiters and shows range messages
' in a tooltip. Focus loss puts back the text saved at focus gain when the value is too short or
' out of range.
Imports System.Windows.Forms
Imports System.Drawing

Namespace FenlaRen
''' <summary>
''' The box is driven through its text-box base: Text, SelectionStart, SelectedText and AppendText
''' carry all state between key presses, so the handlers rebuild their view of the fields from the
''' text each time.
''' </summary>
Public Class DateTimeTextBox

    'For  navigation
    Public forNavigation As Boolean

    ''' <summary>
    ''' Member names give the field order and width. Four-digit-year dates are 10 characters long,
    ''' two-digit-year dates and HHMMSS layouts are 8, and HHMM layouts are 5. The 12 variants also
    ''' use the parent box's AMPM control, which a non-digit key toggles.
    ''' </summary>
    Public Enum Stencils
        MMDDYYYY
        MMDDYY
        DDMMYYYY
        DDMMYY
        YYYYMMDD
        HHMMSS24
        HHMMSS12
        HHMM24
        HHMM12
    End Enum
    Private Shared AppendKeyCfg As New ArrayList

    ''' <summary>
    ''' Read on every event, but fieldLength follows a change only after the next Enter.
    ''' </summary>
    Private _Stencil As Stencils
    ''' <summary>
    ''' Compared with single typed characters, so one character is expected. If it is empty at a key
    ''' press it becomes "/" for date stencils or ":" for time stencils and stays so.
    ''' </summary>
    Private _DelimiterChar As String
    Private _DefaultValue As Object
    ''' <summary>
    ''' When False, showMsg clears the tooltip instead of showing the message, so rejected keys are
    ''' refused silently.
    ''' </summary>
    Private _ErrMessageVisible As Boolean

    'Error messages
    Public ErrMessageNumericOnly, ErrMessageMaxMonths, ErrMessageMaxMinutes, ErrMessageMaxHours, ErrMessageRightDay, ErrMessageYearsStart As String

    'Methods for properties
    Public Property Stencil() As Stencils
        Get
            Return _Stencil
        End Get
        Set(ByVal Value As Stencils)
            _Stencil = Value
        End Set
    End Property

    Public Property DelimiterChar() As String
        Get
            Return _DelimiterChar
        End Get
        Set(ByVal Value As String)
            _DelimiterChar = Value
        End Set
    End Property

    Public Property DefaultValue() As Object
        Get
            Return _DefaultValue
        End Get
        Set(ByVal Value As Object)
            _DefaultValue = Value
        End Set
    End Property

    Public Property ErrMessageVisible() As Boolean
        Get
            Return _ErrMessageVisible
        End Get
        Set(ByVal Value As Boolean)
            _ErrMessageVisible = Value
        End Set
    End Property

    'Tagging empty as bad
    Private _notEmptyOnly As Boolean
    ''' <summary>
    ''' When True, an empty box on focus loss is treated like a short entry and replaced by the text
    ''' saved at focus gain.
    ''' </summary>
    Public Property notEmptyOnly() As Boolean
        Get
            Return _notEmptyOnly
        End Get
        Set(ByVal Value As Boolean)
            _notEmptyOnly = Value
        End Set
    End Property
    Private _problemColor As Color
    Public Property ProblemColor() As Color
        Get
            Return _problemColor
        End Get
        Set(ByVal Value As Color)
            _problemColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Only Count is read by the key handlers. TextBoxElements.Count holds the characters typed in
    ''' the current field plus one, and LastElement.Count holds the delimiters before the caret. The
    ''' colour and size fields are written but steer nothing.
    ''' </summary>
    Private Structure CaretState
        Dim Count As Integer
        Dim BackColor As Color
        Dim ForeColor As Color
        Dim IsActive As Boolean
        Dim TextLength As Integer
        Dim SeparatorIndex As Integer
        Dim IsValid As Boolean

        Public Sub New(ByVal count As Integer)
            Me.Count = count
        End Sub
    End Structure

    ''' <summary>
    ''' Carrier for a rewritten string; after GetValues the handlers read back only its Text.
    ''' </summary>
    Private Structure StyledText
        Dim Text As String
        Dim BackColor As Color
        Dim ForeColor As Color
        Dim IsActive As Boolean
        Dim TextLength As Integer
        Dim SeparatorIndex As Integer
        Dim IsValid As Boolean

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Structure

    'Length of the input for the current stencil
    Private fieldLength As Integer
    Private pendingText As String

    'functions to set range and behaviour
    Private Sub DateTimeTextBox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Enter
        ' Any exception here is swallowed, and fieldLength keeps whatever value it had reached.
        Try
            'Find  out the length of the fields
            If _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYYYY Or _Stencil = Stencils.YYYYMMDD Then
                ' The first test separates four-digit-year dates (10, e.g. "31/12/2024") from
                ' everything else (8, e.g. "31/12/24"); time stencils are then overridden below.
                fieldLength = 10
            Else
                fieldLength = 8
            End If

            If _Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12 Then
                ' 12-hour stencils assume the box sits inside a DateTimeBox and make its AMPM
                ' control visible.
                Dim parentBox As DateTimeBox = CType(Parent, DateTimeBox)
                parentBox.AMPM.Visible = True
            End If

            If _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then
                fieldLength = 8
            ElseIf _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMM12 Then
                fieldLength = 5
            End If

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    'validate (prevent invalid state)
    Dim activeString As String
    ''' <summary>
    ''' A fresh snapshot is taken at each focus gain, so a rejected entry reverts to the value it
    ''' had when this editing turn began, not to DefaultValue.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        'Save the initial state in case it is unavoidable 
        'and has to be restored on focus loss
        activeString = Me.Text
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        ' For HHMM24 (fieldLength 5), "12:3" is nonempty and shorter than 5, so it is reverted. An
        ' empty box passes unless notEmptyOnly is set. Text longer than fieldLength is not caught
        ' by this check.
        Try
            'If input is too short V or too long V behave nicely
            If (Me.Text.Length < fieldLength) And ((Me.Text.Length > 0) Or (Me._notEmptyOnly And Me.Text.Length = 0)) Then
                Me.Text = activeString
                Exit Sub
            End If

            'Make sure month is not > 13 etc
            If _Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMMSS12 Or _Stencil = Stencils.HHMMSS24 Then
                ' Hours up to 12 (12-hour) or 24 (24-hour) pass, 24 only with zero minutes and seconds.
                If CInt(Me.Text.Substring(0, 2)) > IIf(_Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12, 12, 24) Then
                    Me.Text = activeString
                    Exit Sub
                ElseIf CInt(Me.Text.Substring(3, 2)) > 59 Then
                    Me.Text = activeString
                    Exit Sub
                ElseIf CInt(Me.Text.Substring(0, 2)) = 24 And CInt(Replace(Me.Text.Substring(3), _DelimiterChar, "")) > 0 Then
                    Me.Text = activeString
                    Exit Sub
                End If
            End If

            If _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then
                ' Seconds sit at index 6 in "HH:MM:SS" and are only present in the HHMMSS
                ' stencils.
                If CInt(Me.Text.Substring(6, 2)) > 59 Then
                    Me.Text = activeString
                    Exit Sub
                End If
            End If

            ' Month position depends on layout: index 0 for MM-first, 3 for DD-first, 5 for
            ' year-first. A month of 00 passes the checks here, but ValidMonthDay later rejects
            ' it.
            If _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Or _Stencil = Stencils.YYYYMMDD Then

                If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                    If CInt(Me.Text.Substring(0, 2)) > 12 Then
                        Me.Text = activeString
                        Exit Sub
                    End If
                ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                    If CInt(Me.Text.Substring(3, 2)) > 12 Then
                        Me.Text = activeString
                        Exit Sub
                    End If
                ElseIf _Stencil = Stencils.YYYYMMDD Then
                    If CInt(Me.Text.Substring(5, 2)) > 12 Then
                        Me.Text = activeString
                        Exit Sub
                    End If
                End If

                ' The year is everything after the second delimiter, so two or four digits; a
                ' two-digit year such as "99" reaches ValidMonthDay as 99 and is read there as
                ' 1999 for February.
                Dim month, day, year As Integer
                If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                    month = CType(Me.Text.Substring(0, 2), Integer)
                    day = CType(Me.Text.Substring(3, 2), Integer)
                    year = CType(Me.Text.Substring(6), Integer)
                ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                    month = CType(Me.Text.Substring(3, 2), Integer)
                    day = CType(Me.Text.Substring(0, 2), Integer)
                    year = CType(Me.Text.Substring(6), Integer)
                ElseIf _Stencil = Stencils.YYYYMMDD Then
                    month = CType(Me.Text.Substring(5, 2), Integer)
                    day = CType(Me.Text.Substring(8, 2), Integer)
                    year = CType(Me.Text.Substring(0, 4), Integer)
                End If

                ' ValidMonthDay also rejects a day of 00 and a month outside 1 to 12, so
                ' "00/05/24" is reverted here.
                If Not ValidMonthDay(month, day, year) Then
                    Me.Text = activeString
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Non-digits in a field make the parse throw, and the saved text is restored; an empty
            ' box stays empty.
            If Me.Text <> "" Then Me.Text = activeString
        Finally
            ' Runs on every path, including the early Exit Sub reverts, so base focus-loss
            ' handling is never skipped.
            MyBase.OnLostFocus(e)
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs before base key-up handling, so subscribers to KeyUp see the text after
    ''' delimiter repair.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        DateTimeTextBox_KeyUp(Me, e)
        MyBase.OnKeyUp(e)
    End Sub
    'Prevents 'slipage 'into bad state
    Private Sub DateTimeTextBox_KeyUp(ByVal sender As Object, ByVal e As EventArgs)
        forNavigation = False

        Try

            ' Nothing is checked until the text reaches exactly fieldLength. Clearing the tooltip
            ' first means a message stays only if a check below sets it again.
            If Me.Text.Length = fieldLength Then
                dateTT.SetToolTip(Me, "")
                'Validate when all is filled in
                'time
                If _Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMMSS12 Or _Stencil = Stencils.HHMMSS24 Then
                    ' The character at the delimiter position is overwritten rather than inserted:
                    ' "12x30" becomes "12:30" and the length stays the same.
                    If Me.Text.Substring(2, 1) <> _DelimiterChar Then
                        Me.Text = Me.Text.Substring(0, 2) & _DelimiterChar & Me.Text.Substring(3)
                    End If
                End If
                If _Stencil = Stencils.HHMMSS12 Or _Stencil = Stencils.HHMMSS24 Then
                    If Me.Text.Substring(5, 1) <> _DelimiterChar Then
                        Me.Text = Me.Text.Substring(0, 5) & _DelimiterChar & Me.Text.Substring(6)
                    End If
                End If

                If _Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMMSS12 Or _Stencil = Stencils.HHMMSS24 Then
                    ' Key up only warns and never reverts. Unlike focus loss, it does not check
                    ' for 24 with nonzero minutes, so "24:30" shows no message until the box loses
                    ' focus.
                    If CInt(Me.Text.Substring(0, 2)) > IIf(_Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12, 12, 24) Then
                        showMsg(IIf(ErrMessageMaxHours = "", "Not more than " & _
                            IIf(_Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12, "12", "24") & "!", ErrMessageMaxHours))
                    End If
                    If CInt(Me.Text.Substring(3, 2)) > 59 Then
                        showMsg(IIf(ErrMessageMaxMinutes = "", "Not more than 59 minutes!", ErrMessageMaxMinutes))
                    End If
                End If

                If _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then
                    If CInt(Me.Text.Substring(6, 2)) > 59 Then
                        ' A custom ErrMessageMaxMinutes text is shown for seconds as well; only
                        ' the built-in text says "seconds".
                        showMsg(IIf(ErrMessageMaxMinutes = "", "Not more than 59 seconds!", ErrMessageMaxMinutes))
                    End If
                End If

                'date
                If _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Or _Stencil = Stencils.YYYYMMDD Then
                    If _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                        ' Day-first and month-first dates share the delimiter positions 2 and 5
                        ' ("dd/mm/yy"), while year-first uses 4 and 7 ("yyyy/mm/dd").
                        If Me.Text.Substring(2, 1) <> _DelimiterChar Then
                            Me.Text = Me.Text.Substring(0, 2) & _DelimiterChar & Me.Text.Substring(3)
                        End If
                    ElseIf _Stencil = Stencils.YYYYMMDD Then
                        If Me.Text.Substring(4, 1) <> _DelimiterChar Then
                            Me.Text = Me.Text.Substring(0, 4) & _DelimiterChar & Me.Text.Substring(5)
                        End If
                    End If

                    If _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                        If Me.Text.Substring(5, 1) <> _DelimiterChar Then
                            Me.Text = Me.Text.Substring(0, 5) & _DelimiterChar & Me.Text.Substring(6)
                        End If
                    ElseIf _Stencil = Stencils.YYYYMMDD Then
                        If Me.Text.Substring(7, 1) <> _DelimiterChar Then
                            Me.Text = Me.Text.Substring(0, 7) & _DelimiterChar & Me.Text.Substring(8)
                        End If
                    End If

                    ' A month over 12 exits before the day check, so only one message is shown per
                    ' key up.
                    If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                        If CInt(Me.Text.Substring(0, 2)) > 12 Then
                            showMsg(IIf(ErrMessageMaxMonths = "", "Not more than 12!", ErrMessageMaxMonths))
                            Exit Sub
                        End If
                    ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                        If CInt(Me.Text.Substring(3, 2)) > 12 Then
                            showMsg(IIf(ErrMessageMaxMonths = "", "Not more than 12!", ErrMessageMaxMonths))
                            Exit Sub
                        End If
                    ElseIf _Stencil = Stencils.YYYYMMDD Then
                        If CInt(Me.Text.Substring(5, 2)) > 12 Then
                            showMsg(IIf(ErrMessageMaxMonths = "", "Not more than 12!", ErrMessageMaxMonths))
                            Exit Sub
                        End If
                    End If

                    Dim month, day, year As Integer
                    If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                        month = CType(Me.Text.Substring(0, 2), Integer)
                        day = CType(Me.Text.Substring(3, 2), Integer)
                        year = CType(Me.Text.Substring(6), Integer)
                    ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                        month = CType(Me.Text.Substring(3, 2), Integer)
                        day = CType(Me.Text.Substring(0, 2), Integer)
                        year = CType(Me.Text.Substring(6), Integer)
                    ElseIf _Stencil = Stencils.YYYYMMDD Then
                        month = CType(Me.Text.Substring(5, 2), Integer)
                        day = CType(Me.Text.Substring(8, 2), Integer)
                        year = CType(Me.Text.Substring(0, 4), Integer)
                    End If

                    ' The built-in message includes the parsed day, e.g. "31" for "31/04/2024",
                    ' which ValidMonthDay rejects because April has 30 days.
                    If Not ValidMonthDay(month, day, year) Then
                        showMsg(IIf(ErrMessageRightDay = "", "Make sure this month has that day: " & day & "!", ErrMessageRightDay))
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ' Non-digit characters in a field make the integer conversions throw; the check then
            ' stops silently and leaves the text as it is.
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The handlers only set e.Handled; a True value stops the base text box from inserting the
    ''' typed character, and False lets it through unchanged.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Control characters other than backspace are the clipboard and select-all shortcuts,
            ' left to the box.
            If Char.IsControl(e.KeyChar) And e.KeyChar <> ControlChars.Back Then Exit Sub
            'Prevent screwing up with delimiter in date fields
            'Set delimiter char if empty
            If _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Or _Stencil = Stencils.YYYYMMDD Then
                ' The default is stored in the field, so DelimiterChar reports "/" after the first
                ' key press.
                If _DelimiterChar = "" Then _DelimiterChar = "/"
                If _Stencil = Stencils.YYYYMMDD Then
                    OnKeyPressForYYYYMMDD(e)
                Else
                    OnKeyPressForDDMMYY(e)
                End If
            End If
            If _Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMMSS12 Or _Stencil = Stencils.HHMMSS24 Then
                ' Time stencils default to ":" the same way.
                If _DelimiterChar = "" Then _DelimiterChar = ":"
                OnKeyPressForTime(e)
            End If

        Catch ex As Exception
            Exit Sub
        Finally
            ' Base handling runs after the handler in every case, so KeyPress subscribers see the
            ' final e.Handled.
            MyBase.OnKeyPress(e)
        End Try
    End Sub

    ''' <summary>
    ''' Apart from Text, the fields are filled from the control's colours and its Width and Height;
    ''' the callers here use only Text.
    ''' </summary>
    Private Function GetValues(ByVal pString As String) As StyledText
        GetValues = New StyledText(pString)
        With GetValues
            .Text = pString
            .BackColor = Me.BackColor
            .ForeColor = Me.ForeColor
            .IsActive = True
            .TextLength = Width
            .SeparatorIndex = Height
            .IsValid = True
        End With
    End Function

    'State for delimiter count
    Private TextBoxElements As CaretState
    ''' <summary>
    ''' Both counts are recomputed at the start of each key press. TextBoxElements.Count is the
    ''' caret index minus the index of the last delimiter before it. LastElement.Count is the number
    ''' of delimiters before the caret.
    ''' </summary>
    Private LastElement As CaretState

    ''' <summary>
    ''' Works on the caret at the end of the text. Example for HHMM24: typing "9" on an empty box
    ''' appends "0" and "9", then ":" giving "09:". Typing "1" is passed through, and a following
    ''' "5" completes "15:".
    ''' </summary>
    Private Sub OnKeyPressForTime(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim textLength As Integer = Me.Text.Length
        ' Unlike the date handlers, the last delimiter is searched only in the text before the
        ' caret.
        Dim lastDelimiter As Integer = Me.Text.Substring(0, SelectionStart).LastIndexOf(_DelimiterChar)

        ' The result is the field's character count plus one: "12:3" with the caret at 4 gives 4
        ' minus 2, which is 2, and an empty box gives 0 minus -1, which is 1.
        TextBoxElements.Count = SelectionStart - Me.Text.Substring(0, SelectionStart).LastIndexOf(_DelimiterChar)
        LastElement.Count = 0
        LastElement.BackColor = BackColor
        LastElement.ForeColor = ForeColor
        LastElement.IsActive = True
        LastElement.TextLength = textLength
        LastElement.SeparatorIndex = lastDelimiter
        LastElement.IsValid = True

        'Counting of delimiters (to avoid entering of, say, two colons)
        Dim input As String = Mid(Text, 1, SelectionStart)
        Dim searchStart As Integer = 1
        Dim found As Integer = 0
        ' Mid and InStr are 1-based. Each hit moves searchStart just past the delimiter found, so
        ' "12:34:" with the caret at 6 counts 2.
        While True

            found = InStr(Mid(input, searchStart), _DelimiterChar)
            If found > 0 Then
                LastElement.Count += 1 'Collect numbers of delimiters (colons in time, slashes in dates)
                searchStart = searchStart + found
            Else : Exit While
            End If

        End While

        'Delete selected text if select all and hit digit or non digit (but not delimiter)
        If SelectedText = Text And Not Char.IsLetter(e.KeyChar) Then
            ' An empty box with no selection also matches SelectedText = Text, so this reset then
            ' does nothing. Letters are excluded so that toggling AM/PM with the whole text
            ' selected keeps the text.
            lastDelimiter = -1
            TextBoxElements.Count = 0
            LastElement.Count = 0
            Text = ""
            textLength = 0
        End If

        ' Digits, the delimiter and backspace are the only keys considered; anything else goes to
        ' the AM/PM or message branch at the end.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = _DelimiterChar Or e.KeyChar = ControlChars.Back Then

            If Not e.KeyChar = ControlChars.Back Then

                If e.KeyChar <> _DelimiterChar Then
                    ' A full box refuses further digits. For 12-hour stencils, when the caret is
                    ' one digit past a delimiter beyond index 1, the refused digit also toggles
                    ' AM/PM.
                    If textLength >= fieldLength And Not SelectedText = Text Then
                        If lastDelimiter > 1 And TextBoxElements.Count = 2 And (_Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12) Then
                            Dim parentBox As DateTimeBox = CType(Parent, DateTimeBox)
                            parentBox.AMPM.Text = IIf(parentBox.AMPM.Text = "AM", "PM", "AM")
                        End If
                        e.Handled = True
                        Exit Sub
                    ElseIf SelectionStart = textLength Then
                        ' Count 3 means the current field already has two digits, so the delimiter
                        ' is appended first. After backspacing "12:" to "12", typing "3" appends
                        ' ":". The unchanged Count then reaches the last branch, which swallows
                        ' the digit and leaves "12:".
                        If TextBoxElements.Count = 3 And LastElement.Count < 2 Then
                            If e.KeyChar <> _DelimiterChar Then
                                LastElement.Count += 1
                                AppendText(_DelimiterChar)
                            End If
                        End If
                        dateTT.SetToolTip(Me, "")

                        ' A first hour digit above 2 cannot start a valid two-digit hour, so it is
                        ' completed at once: "3" becomes "03" then "03:". This also applies to
                        ' 12-hour stencils.
                        If TextBoxElements.Count = 2 Or (CType(e.KeyChar.ToString, Integer) > 2 And LastElement.Count = 0) Then
                            Dim typedField As String = CType(IIf(lastDelimiter = -1, e.KeyChar.ToString, Text.Substring(lastDelimiter + 1) & e.KeyChar.ToString), String)
                            If LastElement.Count < 2 Then
                                'Make sure there are two digits after delimiter
                                If SelectionStart = textLength Then
                                    ' Count 1 means an empty field, so the lone digit is
                                    ' zero-padded; with Count 2 the digit is the second of the
                                    ' field.
                                    If TextBoxElements.Count = 1 Then AppendText("0")
                                    AppendText(e.KeyChar.ToString)
                                End If
                                ' Only the hour field, which has no delimiter before it and is at
                                ' most two characters, is checked here; the later branch handles
                                ' minutes.
                                If lastDelimiter < 0 And Text.Length < 3 Then
                                    'insert zero between delimiter and second digit-hours exception
                                    If (CType(Text, Integer) > IIf(_Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMM24, 24, 12) Or CType(Text.Substring(0, 1), Integer) > IIf(_Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMM24, 2, 1)) And Text.Length < 3 Then
                                        ' A two-digit hour above the limit, or a first digit above
                                        ' 2 (24-hour) or 1 (12-hour), is split into a one-digit
                                        ' hour. For HHMM24, "25" becomes "02:5", leaving the 5 as
                                        ' the first minute digit.
                                        Dim padded As StyledText = GetValues(Text.Insert(0, "0"))
                                        Dim minutes As Boolean
                                        Try
                                            minutes = CType(Text.Substring(1, 1), Integer) > 5
                                        Catch ex As Exception
                                            minutes = False
                                        End Try
                                        ' When the second digit cannot start minutes (above 5), it
                                        ' is made a full minute: "27" becomes "02:07" for 24-hour,
                                        ' and "17" becomes "01:07" for 12-hour. HHMMSS stencils
                                        ' then get a further delimiter.
                                        If CType(Text, Integer) > IIf(_Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMM24, 25, 15) And minutes Then
                                            Text = padded.Text.Insert(2, _DelimiterChar & "0")
                                            LastElement.Count += 1
                                            If _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then AppendText(_DelimiterChar)
                                        Else
                                            Text = padded.Text.Insert(2, _DelimiterChar)
                                            AppendText("")
                                        End If
                                        LastElement.Count += 1
                                    Else
                                        AppendText(_DelimiterChar)
                                        LastElement.Count += 1
                                    End If
                                    e.Handled = True
                                ElseIf LastElement.Count = 1 Then
                                    'Make sure there is not more than 59 minutes
                                    If CType(typedField, Integer) > 59 Then
                                        ' The second typed digit is already appended, so the zero
                                        ' goes before the first minute digit: for HHMMSS, "12:6"
                                        ' plus "5" gives "12:65", then "12:065", then "12:06:5".
                                        Dim padded As StyledText = GetValues(Text.Insert(3, "0"))
                                        If _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then
                                            Text = padded.Text.Insert(5, _DelimiterChar)
                                        ElseIf _Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMM12 Then
                                            Text = padded.Text.Insert(5, "")
                                        End If
                                        AppendText("")
                                    ElseIf _Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12 Then
                                        AppendText(_DelimiterChar)
                                    End If
                                    LastElement.Count += 1
                                    e.Handled = True
                                End If
                            End If
                        ElseIf TextBoxElements.Count = 1 And CType(e.KeyChar.ToString, Integer) > 5 And LastElement.Count < 3 Then
                            If TextBoxElements.Count = 1 Then
                                Me.AppendText("0")
                            End If
                            Me.AppendText(e.KeyChar.ToString)

                            If LastElement.Count < 2 And (_Stencil = Stencils.HHMMSS24 Or _Stencil = Stencils.HHMMSS12) Or _
                               LastElement.Count < 1 And (_Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMM12) Then
                                AppendText(_DelimiterChar)
                            End If
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf LastElement.Count = 2 And (_Stencil = Stencils.HHMM24 Or _Stencil = Stencils.HHMM12) Then
                            e.Handled = True
                        ElseIf TextBoxElements.Count > 2 Then
                            e.Handled = True
                        End If
                    End If
                Else
                    'Don't allow a single digit before the delimiter
                    Dim currentText As StyledText = GetValues(CType(IIf(lastDelimiter = -1, Text.Substring(lastDelimiter + 1), Text), String))
                    ' Count = 2 is a one-digit field at the end of the text, which gets its zero
                    ' when another field follows; an empty or one-digit field takes no delimiter.
                    If TextBoxElements.Count = 2 And SelectionStart = textLength And textLength + 2 < fieldLength Then
                        ' For "1" followed by the delimiter, the zero is inserted at index 0 and
                        ' the delimiter appended, giving "01:". The textLength + 2 limit keeps the
                        ' padded text within fieldLength.
                        Text = currentText.Text.Insert(lastDelimiter + 1, "0")
                        Me.AppendText(_DelimiterChar)
                        LastElement.Count += 1
                        e.Handled = True
                    ElseIf TextBoxElements.Count < 3 Then
                        ' Count 3 or more, a complete two-digit field, is not handled, so the base
                        ' box inserts the typed delimiter itself.
                        e.Handled = True
                    End If
                End If
                ' The caret at or beyond fieldLength refuses any further character, even when an
                ' earlier branch let it through.
                If SelectionStart >= fieldLength Then e.Handled = True
            Else
                ' Backspace always reaches the base box. When the character just before the end is
                ' a delimiter, the delimiter count drops by one. Both counts are rebuilt at the
                ' next key press anyway.
                e.Handled = False
                If textLength - lastDelimiter = 1 Then
                    LastElement.Count -= 1
                    If lastDelimiter > -1 Then TextBoxElements.Count = 2 Else TextBoxElements.Count -= 1
                Else
                    If lastDelimiter > -1 Then TextBoxElements.Count = textLength - lastDelimiter - 1 Else TextBoxElements.Count = textLength - 1
                End If
            End If
        Else
            ' On 12-hour stencils any other key, letters and space included, toggles AM/PM and is
            ' never inserted, so no message is shown.
            If Not Char.IsDigit(e.KeyChar) And (_Stencil = Stencils.HHMM12 Or _Stencil = Stencils.HHMMSS12) Then
                Dim parentBox As DateTimeBox = CType(Parent, DateTimeBox)
                parentBox.AMPM.Text = IIf(parentBox.AMPM.Text = "AM", "PM", "AM")
                e.Handled = True
                Exit Sub
            End If
            e.Handled = True
            ' The built-in message names the current delimiter, e.g. "Please enter numbers and ':'
            ' only".
            showMsg(IIf(ErrMessageNumericOnly = "", "Please enter numbers and '" & _DelimiterChar & "' only", ErrMessageNumericOnly))
        End If
    End Sub


    ''' <summary>
    ''' The four year digits pass through untouched. The fifth key adds the first delimiter and
    ''' starts the month: after "2024", typing "5" gives "2024/05/", and typing "1" gives "2024/1".
    ''' </summary>
    Private Sub OnKeyPressForYYYYMMDD(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim textLength As Integer = Me.Text.Length
        ' Here the last delimiter is searched in the whole text rather than only before the caret.
        Dim lastDelimiter As Integer = Me.Text.LastIndexOf(_DelimiterChar)

        TextBoxElements.Count = SelectionStart - Mid(Text, 1, SelectionStart).LastIndexOf(_DelimiterChar)
        LastElement.Count = 0
        LastElement.BackColor = BackColor
        LastElement.ForeColor = ForeColor
        LastElement.IsActive = True
        LastElement.TextLength = textLength
        LastElement.SeparatorIndex = lastDelimiter
        LastElement.IsValid = True

        'Counting of delimiters
        Dim input As String = Mid(Text, 1, SelectionStart)
        Dim searchStart As Integer = 1
        Dim found As Integer = 0
        While True

            found = InStr(Mid(input, searchStart), _DelimiterChar)
            If found > 0 Then
                LastElement.Count += 1 'Collect numbers of delimiters (colons in time, slashes in dates)
                searchStart = searchStart + found
            Else : Exit While
            End If

        End While

        'Delete selected text if current selection is entire date
        If SelectedText = Text Then
            ' Any full selection is replaced, including one made before typing a delimiter.
            lastDelimiter = -1
            TextBoxElements.Count = 0
            LastElement.Count = 0
            Text = ""
            textLength = 0
        End If

        If Char.IsDigit(e.KeyChar) Or e.KeyChar = _DelimiterChar Or e.KeyChar = ControlChars.Back Then

            If Not e.KeyChar = ControlChars.Back Then
                'bad date, wrong length
                If textLength >= fieldLength And Not SelectedText = Text Then
                    ' The length test uses the text before any rewrite, so a full "2024/05/31"
                    ' refuses all non-backspace keys.
                    e.Handled = True
                    Exit Sub
                End If

                If SelectionStart = textLength Then
                    If e.KeyChar <> _DelimiterChar Then

                        'if third input after the first delimiter  isert delimiter
                        ' etc. etc.
                        If TextBoxElements.Count = 5 And LastElement.Count < 1 _
                        Or TextBoxElements.Count = 3 And LastElement.Count = 1 Then
                            ' A fifth year-field character (Count 5) with no delimiter yet, or a
                            ' third month character after the first delimiter, gets the delimiter
                            ' appended before the typed digit is handled.
                            If e.KeyChar <> _DelimiterChar Then
                                LastElement.Count += 1
                                AppendText(_DelimiterChar)
                            End If
                        End If

                        dateTT.SetToolTip(Me, "")

                        '  Append delimiter and following digit
                        If (TextBoxElements.Count = 2 Or CType(e.KeyChar.ToString, Integer) > 1) And (LastElement.Count = 1 Or LastElement.Count = 2) Then
                            ' Reached when the field already has one digit, or the digit is above
                            ' 1, with one or two delimiters before the caret. A month digit above
                            ' 1 cannot start a two-digit month, and the day check comes further
                            ' down.
                            Dim typedField As String = CType(IIf(lastDelimiter = -1, e.KeyChar.ToString, Text.Substring(lastDelimiter + 1) & e.KeyChar.ToString), String)
                            ' Count 1 or 5 means the digit starts a new field; it is zero-padded
                            ' only while fewer than two delimiters precede it, so "5" as a month
                            ' becomes "05".
                            If (TextBoxElements.Count = 1 Or TextBoxElements.Count = 5) And LastElement.Count < 2 Then
                                'Make sure there are two digits after delimiter
                                AppendText("0")
                                AppendText(e.KeyChar.ToString)
                            Else
                                If TextBoxElements.Count < 3 Then
                                    AppendText(e.KeyChar.ToString)
                                End If
                            End If

                            ' The month branch runs when the text had no delimiter before this
                            ' key, as with the appended first one, or the last delimiter is the
                            ' one at index 4.
                            If lastDelimiter < 0 Or lastDelimiter = 4 Then

                                'months
                                If CType(typedField, Integer) > 12 Then
                                    ' "2024/1" plus "3" gives "2024/13", which is split into
                                    ' "2024/01/3". A second digit above 3, as in "15", cannot
                                    ' start a day, so it becomes "2024/01/05".
                                    Dim padded As StyledText = GetValues(Text.Insert(5, "0"))
                                    If CType(typedField.Substring(1, 1), Integer) > 3 Then
                                        Text = padded.Text.Insert(7, _DelimiterChar & "0")
                                        LastElement.Count += 1
                                        AppendText("")
                                    Else
                                        Text = padded.Text.Insert(7, _DelimiterChar)
                                        LastElement.Count += 1
                                        AppendText("")
                                    End If
                                Else
                                    AppendText(_DelimiterChar)
                                    LastElement.Count += 1
                                End If
                                e.Handled = True
                            ElseIf LastElement.Count = 2 Then 'any day of the month checks (like Feb. 31)
                                ' A day starting with 4 or more gets a leading zero: "2024/02/"
                                ' plus "5" gives "2024/02/05". Days 1 to 3 wait for a second
                                ' digit.
                                If CType(Mid(typedField, 1, 1), Integer) > 3 Then
                                    Dim padded As StyledText = GetValues(Text.Insert(8, "0"))
                                    Text = padded.Text.Insert(8, "")
                                    LastElement.Count += 1
                                End If
                                ' February is judged against the typed year. An invalid day only
                                ' shows a message, because the digit is already appended.
                                If Not ValidMonthDay(CType(Replace(Text.Substring(5, 2), _DelimiterChar, ""), Integer), CType(typedField, Integer), CType(Text.Substring(0, 4), Integer)) Then
                                    showMsg(IIf(ErrMessageRightDay = "", "Make sure this month has that day", ErrMessageRightDay))
                                Else
                                    ' Count 2 means the day now has two digits; the extra
                                    ' delimiter count only affects later branches of this key
                                    ' press.
                                    If TextBoxElements.Count = 2 Then LastElement.Count += 1
                                End If
                                e.Handled = True
                            Else
                                AppendText(_DelimiterChar)
                                LastElement.Count += 1
                                e.Handled = True
                            End If
                        ElseIf TextBoxElements.Count = 1 And CType(e.KeyChar.ToString, Integer) > 1 And (LastElement.Count = 1 Or LastElement.Count = 2) Then
                            If TextBoxElements.Count = 1 Then
                                Me.AppendText("0")
                            End If
                            Me.AppendText(e.KeyChar.ToString)

                            If LastElement.Count < 2 Then
                                AppendText(_DelimiterChar)
                                LastElement.Count += 1
                            End If
                            e.Handled = True

                            'No numbers > 32 etc
                        ElseIf TextBoxElements.Count > 2 And LastElement.Count = 3 Then
                            ' With three delimiters before the caret, no third field exists to
                            ' take more digits.
                            e.Handled = True
                        ElseIf TextBoxElements.Count = 1 And LastElement.Count = 3 Then
                            If CType(e.KeyChar.ToString, Integer) > 3 Then
                                Me.AppendText("0")
                                Me.AppendText(e.KeyChar.ToString)
                                e.Handled = True
                            End If
                        End If
                    Else
                        'Complete the year when the delimiter is typed
                        If LastElement.Count = 0 And TextBoxElements.Count > 1 And TextBoxElements.Count < 5 Then
                            ' The year is widened to four digits when the delimiter is typed
                            ' early: one digit gets "200", two digits get "19" or "20", and three
                            ' digits get "1" or "2".
                            Dim currentText As StyledText = GetValues(CType(IIf(lastDelimiter = -1, Text.Substring(lastDelimiter + 1), Text), String))
                            If TextBoxElements.Count = 2 Then
                                ' "5" becomes "2005/".
                                Text = currentText.Text.Insert(lastDelimiter + 1, "200")
                            ElseIf TextBoxElements.Count = 3 Then
                                ' Two digits above 29 are taken as 1900s: "99" becomes "1999/",
                                ' "07" becomes "2007/".
                                Text = currentText.Text.Insert(lastDelimiter + 1, CType(IIf(CType(currentText.Text, Integer) > 29, "19", "20"), String))
                            ElseIf TextBoxElements.Count = 4 Then
                                ' Three digits above 300 get "1": "987" becomes "1987/", while
                                ' "024" becomes "2024/".
                                Text = currentText.Text.Insert(lastDelimiter + 1, CType(IIf(CType(currentText.Text, Integer) > 300, "1", "2"), String))
                            End If
                            AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf LastElement.Count = 1 And TextBoxElements.Count = 2 Then
                            ' A one-digit month gets a zero before the typed delimiter.
                            Text = Text.Insert(lastDelimiter + 1, "0")
                            ' For "2024/3" the zero goes in at index 5, giving "2024/03/".
                            AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf TextBoxElements.Count < 3 Then
                            ' A delimiter after an empty or one-digit field that the cases above
                            ' do not cover is refused; after a two-digit field it is inserted by
                            ' the base box.
                            e.Handled = True
                        End If
                    End If
                End If

                ' As in the time handler, the caret at or past fieldLength refuses the key.
                If SelectionStart >= fieldLength Then e.Handled = True
            End If
        Else
            e.Handled = True
            showMsg(IIf(ErrMessageNumericOnly = "", "Please enter numbers and '" & _DelimiterChar & "' only", ErrMessageNumericOnly))
        End If
    End Sub

    ''' <summary>
    ''' Serves the four day/month stencils. DD-first: "4" gives "04/", and "3" then "5" gives
    ''' "03/5". MM-first: "5" gives "05/", and "1" then "4" gives "01/04/". The year field is typed
    ''' digit by digit, capped by fieldLength.
    ''' </summary>
    Private Sub OnKeyPressForDDMMYY(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim textLength As Integer = Me.Text.Length
        Dim lastDelimiter As Integer = Me.Text.LastIndexOf(_DelimiterChar)

        ' The delimiter search is over the text before the caret, but lastDelimiter comes from the
        ' whole text.
        TextBoxElements.Count = SelectionStart - Mid(Text, 1, SelectionStart).LastIndexOf(_DelimiterChar)
        LastElement.Count = 0
        LastElement.BackColor = BackColor
        LastElement.ForeColor = ForeColor
        LastElement.IsActive = True
        LastElement.TextLength = textLength
        LastElement.SeparatorIndex = lastDelimiter
        LastElement.IsValid = True

        'Counting of delimiters (to avoid entering of, say, two colons)
        Dim input As String = Mid(Text, 1, SelectionStart)
        Dim searchStart As Integer = 1
        Dim found As Integer = 0
        While True

            found = InStr(Mid(input, searchStart), _DelimiterChar)
            If found > 0 Then
                LastElement.Count += 1 'Collect numbers of delimiters (colons in time, slashes in dates)
                searchStart = searchStart + found
            Else : Exit While
            End If

        End While

        'Delete selected text if current selection is entire date
        If SelectedText = Text Then
            lastDelimiter = -1
            TextBoxElements.Count = 0
            LastElement.Count = 0
            Text = ""
            textLength = 0
        End If


        If Char.IsDigit(e.KeyChar) Or e.KeyChar = _DelimiterChar Or e.KeyChar = ControlChars.Back Then

            If Not e.KeyChar = ControlChars.Back Then
                'bad date, wrong length
                If textLength >= fieldLength And Not SelectedText = Text Then
                    e.Handled = True
                    Exit Sub
                End If

                If SelectionStart = textLength Then

                    If e.KeyChar <> _DelimiterChar Then

                        'if third input after the first delimiter  isert delimiter
                        ' etc. etc.
                        If TextBoxElements.Count = 3 And LastElement.Count < 2 Then
                            ' Count 3 means two digits before the caret without a delimiter, as
                            ' after backspacing "12/" to "12". Typing "5" then appends "/" and
                            ' lets the digit through, giving "12/5".
                            If e.KeyChar <> _DelimiterChar Then
                                LastElement.Count += 1
                                AppendText(_DelimiterChar)
                            End If
                        End If

                        dateTT.SetToolTip(Me, "")

                        '  Append delimiter and following digit
                        If TextBoxElements.Count = 2 Or (CType(e.KeyChar.ToString, Integer) > 1 And LastElement.Count = 0 And _
                        (_Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY)) Then
                            ' The first branch covers the second digit of a field and, for
                            ' MM-first layouts, a first month digit above 1.
                            Dim typedField As String = CType(IIf(lastDelimiter = -1, e.KeyChar.ToString, Text.Substring(lastDelimiter + 1) & e.KeyChar.ToString), String)
                            If LastElement.Count < 2 Then
                                ' With Count 1 the lone digit is padded to "0d"; with Count 2 it
                                ' completes the field.
                                If TextBoxElements.Count = 1 Then AppendText("0")
                                AppendText(e.KeyChar.ToString)
                                'Append zero to days and months
                                If lastDelimiter < 0 And Text.Length < 3 Then
                                    ' The first field has no delimiter yet and is at most two
                                    ' characters, so its meaning depends on the layout.
                                    If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                                        'months
                                        If CType(Text, Integer) > 12 Or CType(Text.Substring(0, 1), Integer) > 1 Then
                                            'Make sure user continues to input the neext digit after delimiter
                                            Dim padded As StyledText = GetValues(Text.Insert(0, "0"))
                                            ' A month over 12, or a first month digit above 1,
                                            ' keeps only its first digit as the month. The second
                                            ' digit is kept as the day's first digit only if it is
                                            ' 3 or less.
                                            Dim days As Boolean
                                            Try
                                                days = CType(Text.Substring(1, 1), Integer) > 3
                                            Catch ex As Exception
                                                days = False
                                            End Try
                                            ' "14" becomes "01/04/", while "13" becomes "01/3",
                                            ' leaving 3 as the first day digit.
                                            If CType(Text, Integer) > 13 And days Then
                                                Text = padded.Text.Insert(2, _DelimiterChar & "0")
                                                LastElement.Count += 1
                                                AppendText(_DelimiterChar)
                                            Else
                                                Text = padded.Text.Insert(2, _DelimiterChar)
                                                AppendText("")
                                            End If
                                            LastElement.Count += 1
                                        Else
                                            AppendText(_DelimiterChar)
                                            LastElement.Count += 1
                                        End If
                                    ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                                        'days
                                        If CType(Text, Integer) > 31 _
                                        Or CType(Text.Substring(0, 1), Integer) > 3 Then
                                            ' DD-first: "35" becomes "03/5" with the 5 as the
                                            ' first month digit; "31" stays and gets "/".
                                            Dim padded As StyledText = GetValues(Text.Insert(0, "0"))
                                            Text = padded.Text.Insert(2, _DelimiterChar)
                                            AppendText("")
                                            LastElement.Count += 1
                                        Else
                                            AppendText(_DelimiterChar)
                                            LastElement.Count += 1
                                        End If
                                    End If
                                    e.Handled = True

                                Else
                                    ' The second field: in MM-first layouts it is the day, checked
                                    ' against the month; in DD-first layouts it is the month,
                                    ' checked against the day. Neither layout has a year yet.
                                    If LastElement.Count = 1 Then
                                        If _Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY Then
                                            ' Without a year argument, February is judged against
                                            ' the current year, so "02/29" passes only when the
                                            ' current year is a leap year.
                                            If Not ValidMonthDay(CType(Me.Text.Substring(0, lastDelimiter), Integer), CType(typedField, Integer)) Then
                                                showMsg(IIf(ErrMessageRightDay = "", "Make sure this month has that day", ErrMessageRightDay))
                                            Else
                                                AppendText(_DelimiterChar)
                                                LastElement.Count += 1
                                            End If
                                        ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY Then
                                            'months
                                            If CType(typedField, Integer) > 12 Then
                                                ' A month over 12 is split: "03/1" plus "5" gives
                                                ' "03/15", then "03/015", then "03/01/5".
                                                Dim padded As StyledText = GetValues(Text.Insert(3, "0"))
                                                Text = padded.Text.Insert(5, _DelimiterChar)
                                                AppendText("")
                                                LastElement.Count += 1
                                            Else
                                                ' "31/1" plus "1" is refused as 31 November: the
                                                ' message shows and the text stays "31/11" with no
                                                ' delimiter added.
                                                If Not ValidMonthDay(CType(typedField, Integer), CType(Me.Text.Substring(0, lastDelimiter), Integer)) Then
                                                    showMsg(IIf(ErrMessageRightDay = "", "Make sure this month has that day", ErrMessageRightDay))
                                                Else
                                                    AppendText(_DelimiterChar)
                                                    LastElement.Count += 1
                                                End If
                                            End If
                                        End If
                                        e.Handled = True

                                    End If
                                End If
                            End If
                        ElseIf TextBoxElements.Count = 1 And CType(e.KeyChar.ToString, Integer) > 3 And LastElement.Count < 2 And _
                        (_Stencil = Stencils.MMDDYY Or _Stencil = Stencils.MMDDYYYY) Then
                            ' In MM-first layouts this reaches the day field (one delimiter):
                            ' after "05/", typing "7" gives "05/07/". Day digits above 3 cannot
                            ' start a valid day.
                            If TextBoxElements.Count = 1 Then
                                Me.AppendText("0")
                            End If
                            Me.AppendText(e.KeyChar.ToString)
                            Me.AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf TextBoxElements.Count = 1 And CType(e.KeyChar.ToString, Integer) > 3 _
                            And LastElement.Count < 1 And _
                        (_Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY) Then
                            ' DD-first, first day digit above 3: "4" gives "04/".
                            If TextBoxElements.Count = 1 Then
                                Me.AppendText("0")
                            End If
                            Me.AppendText(e.KeyChar.ToString)
                            Me.AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf TextBoxElements.Count = 1 And CType(e.KeyChar.ToString, Integer) > 1 And LastElement.Count = 1 And _
                        (_Stencil = Stencils.DDMMYY Or _Stencil = Stencils.DDMMYYYY) Then
                            ' DD-first, first month digit above 1: after "03/", typing "5" gives
                            ' "03/05/".
                            If TextBoxElements.Count = 1 Then
                                Me.AppendText("0")
                            End If
                            Me.AppendText(e.KeyChar.ToString)
                            Me.AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf _Stencil = Stencils.DDMMYYYY Or _Stencil = Stencils.MMDDYYYY Then
                            If TextBoxElements.Count = 1 And LastElement.Count = 2 Then
                                If CType(e.KeyChar.ToString, Integer) > 2 Then
                                    ' The message does not set e.Handled, so the digit is still
                                    ' inserted.
                                    showMsg(IIf(ErrMessageYearsStart = "", "Years start with 1 or 2", ErrMessageYearsStart))
                                End If
                            End If
                            'Stop user from changin the day or month, the year remains open
                            If TextBoxElements.Count > 4 Then
                                e.Handled = True
                            End If
                        ElseIf _Stencil = Stencils.DDMMYY Or _Stencil = Stencils.MMDDYY Then
                            ' Two-digit-year layouts refuse a third digit in any field.
                            If TextBoxElements.Count > 2 Then
                                e.Handled = True
                            End If
                        End If
                    Else
                        'Don't allow single digits for days or months
                        Dim currentText As StyledText = GetValues(CType(IIf(lastDelimiter = -1, Text.Substring(lastDelimiter + 1), Text), String))
                        ' As in the time handler, a one-digit day or month gets a zero before the
                        ' typed delimiter, and an empty or one-digit field takes none.
                        If TextBoxElements.Count = 2 And LastElement.Count < 2 Then
                            ' For "03/5" the zero goes in at index 3 and the delimiter is
                            ' appended, giving "03/05/".
                            Text = currentText.Text.Insert(lastDelimiter + 1, "0")
                            Me.AppendText(_DelimiterChar)
                            LastElement.Count += 1
                            e.Handled = True
                        ElseIf TextBoxElements.Count < 3 Then
                            e.Handled = True
                        End If
                    End If
                End If
                ' Same caret limit as in the other handlers.
                If SelectionStart >= fieldLength Then e.Handled = True
            Else
                ' Backspace handling mirrors the time handler; the counts it adjusts are rebuilt
                ' at the next key press.
                e.Handled = False
                If textLength - lastDelimiter = 1 Then
                    LastElement.Count -= 1
                    If lastDelimiter > -1 Then TextBoxElements.Count = 2 Else TextBoxElements.Count -= 1
                Else
                    If lastDelimiter > -1 Then TextBoxElements.Count = textLength - lastDelimiter - 1 Else TextBoxElements.Count = textLength - 1
                End If
            End If
        Else
            e.Handled = True
            showMsg(IIf(ErrMessageNumericOnly = "", "Please enter numbers and '" & _DelimiterChar & "' only", ErrMessageNumericOnly))
        End If
    End Sub

    ''' <summary>
    ''' Returns False for day 0 and for months outside 1 to 12. Only the upper day bound is checked
    ''' per month, and the year matters only for February.
    ''' </summary>
    Public Function ValidMonthDay(ByVal mon As Integer, ByVal day As Integer, Optional ByVal yr As Integer = -1) As Boolean
        Try
            ' Checked before the month, so "00" days are refused for every month.
            If day = 0 Then Return False

            Select Case mon
                Case 1, 3, 5, 7, 8, 10, 12
                    If day > 31 Then
                        Return False
                    End If

                Case 2
                    ' Years under 100 are two-digit input; -1 means no year was given.
                    If yr < 100 Then
                        If yr = -1 Then
                            'Get default (this) century with 2digit year
                            yr = Date.Now.Year
                        Else
                            ' 0 to 29 become 2000 to 2029 and 30 to 99 become 1930 to 1999: 4
                            ' gives "2004", 99 gives "1999".
                            yr = CType(IIf(yr > 29, "19", "20") + yr.ToString("00"), Integer)
                        End If
                    End If

                    ' CInt rounds, so CInt(yr / n) - yr / n is zero only when yr divides evenly by
                    ' n. 2024 and 2000 give 29 days, 1900 gives 28.
                    Dim maxday As Integer = CType(IIf(CInt(yr / 4) - yr / 4 = 0 And _
                                                      (CInt(yr / 100) - yr / 100 <> 0 Or CInt(yr / 400) - yr / 400 = 0), 29, 28), Integer)
                    If day > maxday Then
                        Return False
                    End If

                Case 4, 6, 9, 11
                    If day > 30 Then
                        Return False
                    End If
                ' Covers month 0 and months above 12, which the key-up and focus-loss checks rely
                ' on.
                Case Else
                    Return False
            End Select

            Return True
        Catch ex As Exception
            ' Any exception inside the check counts as a valid day.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' All messages go through here, so ErrMessageVisible decides in one place whether refusals are
    ''' shown.
    ''' </summary>
    Private Sub showMsg(ByVal msg As String)

        If _ErrMessageVisible Then
            dateTT.SetToolTip(Me, msg)
            ' Moves the mouse pointer onto the box at x 1 and half the height (a 20-pixel-high box
            ' gives 1, 10 in client coordinates), converted to screen coordinates, so the pointer
            ' rests over the box when the tooltip text changes.
            Cursor.Position = Me.PointToScreen(New Point(1, CType(Me.Height / 2, Integer)))
        Else
            dateTT.SetToolTip(Me, "")
        End If
    End Sub
End Class
End Namespace
