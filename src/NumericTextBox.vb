' Restricts a text box to numeric input and reports rejected keys through a tooltip. OnKeyPress
' filters each character against the IntegerOnly, PositiveOnly, DecimalLength and delimiter
' settings before it reaches the text. OnKeyUp then checks the resulting value against MinValue
' and MaxValue, and rolls an over-maximum entry back to the TextBeforeKey snapshot taken in
' OnKeyPress. OnGotFocus saves OldText, and OnLostFocus restores it when the final value breaks a
' limit or is zero under notEmptyOnly. A value of 0 for MinValue, MaxValue or DecimalLength
' switches that check off.
Namespace FenlaRen
Public Class NumericTextBox
    Private Structure DecimalPosition
        Public Index As Integer
        Public ErrorColor As System.Drawing.Color
        Public NormalColor As System.Drawing.Color
        Public IsActive As Boolean
        Public StartOffset As Integer
        Public EndOffset As Integer
        Public IsFlagged As Boolean
        Sub New(ByVal index As Integer)
            Me.Index = index
        End Sub
    End Structure

    Shared Members As New ArrayList
    ''' <summary>
    ''' Set False at the end of each key-up pass; this class never sets it True.
    ''' </summary>
    Public forNavigation As Boolean
    Dim delimiterField As String
    Dim integerOnlyField As Boolean
    Dim positiveOnlyField As Boolean
    Dim notEmptyOnlyField As Boolean
    Dim problemColorField As Color
    Dim defaultValueField As Double
    Dim maxValueField As Double
    Dim minValueField As Double
    Dim decimalLengthField As Integer
    Dim errMessageVisibleField As Boolean
    ''' <summary>
    ''' Custom message texts; when one is left empty or unset (Nothing compares equal to "" in VB),
    ''' the matching check falls back to a built-in English message.
    ''' </summary>
    Public ErrMessageNumericOnly As String
    Public ErrMessageDigits As String
    Public ErrMessageMinValue As String
    Public ErrMessageMaxValue As String
    Public ErrMessageIntegerOnly As String
    Public ErrMessagePositiveOnly As String
    Dim TextBeforeKey As String
    ''' <summary>
    ''' Text held when focus arrived, put back by OnLostFocus when the final value fails the min,
    ''' max or notEmptyOnly check.
    ''' </summary>
    Dim OldText As String

    ''' <summary>
    ''' Recomputed on every key press: ddigits.Index counts the characters from the last delimiter
    ''' before the caret to the end of the text, and pointer.Index is the 1-based position of the
    ''' first delimiter, or 0 if there is none.
    ''' </summary>
    Dim ddigits As DecimalPosition
    Dim pointer As DecimalPosition
    ''' <summary>
    ''' An empty delimiter is replaced by "." on the next key press.
    ''' </summary>
    Public Property DelimiterChar() As String
        Get
            Return delimiterField
        End Get
        Set(ByVal Value As String)
            delimiterField = Value
        End Set
    End Property

    Public Property IntegerOnly() As Boolean
        Get
            Return integerOnlyField
        End Get
        Set(ByVal Value As Boolean)
            integerOnlyField = Value
        End Set
    End Property

    Public Property PositiveOnly() As Boolean
        Get
            Return positiveOnlyField
        End Get
        Set(ByVal Value As Boolean)
            positiveOnlyField = Value
        End Set
    End Property

    Public Property notEmptyOnly() As Boolean
        Get
            Return notEmptyOnlyField
        End Get
        Set(ByVal Value As Boolean)
            notEmptyOnlyField = Value
        End Set
    End Property

    Public Property ProblemColor() As Color
        Get
            Return problemColorField
        End Get
        Set(ByVal Value As Color)
            problemColorField = Value
        End Set
    End Property
    Public Property DefaultValue() As Double
        Get
            Return defaultValueField
        End Get
        Set(ByVal Value As Double)
            defaultValueField = Value
        End Set
    End Property
    Public Property MaxValue() As Double
        Get
            Return maxValueField
        End Get
        Set(ByVal Value As Double)
            maxValueField = Value
        End Set
    End Property
    Public Property MinValue() As Double
        Get
            Return minValueField
        End Get
        Set(ByVal Value As Double)
            minValueField = Value
        End Set
    End Property
    Public Property DecimalLength() As Integer
        Get
            Return decimalLengthField
        End Get
        Set(ByVal Value As Integer)
            decimalLengthField = Value
        End Set
    End Property

    Public Property ErrMessageVisible() As Boolean
        Get
            Return errMessageVisibleField
        End Get
        Set(ByVal Value As Boolean)
            errMessageVisibleField = Value
        End Set
    End Property

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)

        OldText = Me.Text
        MyBase.OnGotFocus(e)

    End Sub
    ''' <summary>
    ''' Checks run in the order min, max, decimals, non-zero, and the first failure ends the method.
    ''' Text that CDbl cannot convert throws, which skips the remaining checks; the base handler
    ''' still runs in Finally.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        Try
            If minValueField <> 0 Then
                ' A delimiter other than "." is replaced by "." before conversion, so with "," the
                ' text "3,5" is converted from "3.5".
                If CDbl(IIf(DelimiterChar = ".", Me.Text, Replace(Me.Text, delimiterField, "."))) < minValueField Then
                    Me.Text = OldText
                    Exit Sub
                End If
            End If
            If maxValueField <> 0 Then
                If CDbl(IIf(DelimiterChar = ".", Me.Text, Replace(Me.Text, delimiterField, "."))) > maxValueField Then
                    Me.Text = OldText
                    Exit Sub
                End If
            End If
            If DecimalLength <> 0 Then
                Dim decimalpoint As Integer = InStr(Me.Text, DelimiterChar)

                If decimalpoint > 0 Then
                    ' InStr is 1-based, so Length minus its result counts the characters after the
                    ' delimiter. With DecimalLength 2, "1.2345" gives 6 - 2 = 4 > 2, and
                    ' Substring(0, 4) keeps "1.23".
                    If Me.Text.Length - decimalpoint > DecimalLength Then
                        Me.Text = Me.Text.Substring(0, decimalpoint + DecimalLength)
                        Exit Sub
                    End If
                End If
            End If
            If notEmptyOnlyField Then
                ' A value that converts to zero, such as "0" or "0.00", brings back OldText.
                If CDbl(Me.Text) = 0 Then
                    Me.Text = OldText
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        Finally
            MyBase.OnLostFocus(e)
        End Try

    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        NumericTextBox_KeyUp(Me, e)
        MyBase.OnKeyUp(e)
    End Sub

    Private Sub NumericTextBox_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If minValueField <> 0 Then
                ' Waits until the text is as long as the minimum's string form, so partial input
                ' is not flagged. With MinValue 100, "5" and "50" pass silently while "050" shows
                ' the message; the text itself is kept.
                If CDbl(IIf(DelimiterChar = ".", Me.Text, Replace(Me.Text, delimiterField, "."))) < minValueField And Len(Me.Text) >= Len(CStr(minValueField)) Then
                    RunErrMessage(IIf(ErrMessageMinValue = "", "Min value is " & minValueField, ErrMessageMinValue))
                End If
            End If
            If maxValueField <> 0 Then
                If CDbl(IIf(DelimiterChar = ".", Me.Text, Replace(Me.Text, delimiterField, "."))) > maxValueField Then
                    ' TextBeforeKey is the text before the last keystroke. With maximum 100,
                    ' typing "5" after "10" returns the text to "10", the caret back before the "5".
                    Dim caret As Integer = Me.SelectionStart - Me.TextLength + Len(TextBeforeKey)
                    Me.Text = TextBeforeKey
                    Me.SelectionStart = caret
                    RunErrMessage(IIf(ErrMessageMaxValue = "", "Max value is " & maxValueField, ErrMessageMaxValue))

                End If
            End If

        Catch ex As Exception
        End Try
        ' Runs after every key-up, including ones that raised a message or an exception.
        forNavigation = False
    End Sub

    Private Sub ClearToolTip(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolTip1.SetToolTip(Me, "")
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ToolTip1.SetToolTip(Me, "")
            ' Backspace is accepted before any rule is checked, so deleting is never refused.
            If e.KeyChar = ControlChars.Back Then
                e.Handled = False
                Exit Sub
            End If
            If DelimiterChar = "" Then
                DelimiterChar = "."
            End If
            ddigits.Index = 0
            pointer.Index = -1
            Try

                ddigits.Index = Me.TextLength - Mid(Me.Text, 1, Me.SelectionStart).LastIndexOf(DelimiterChar) - 1
                pointer.Index = InStr(Me.Text, DelimiterChar)
            Catch ec As Exception
                ' If computing the positions throws, pointer.Index 0 switches off the
                ' decimal-digit limit below.
                ddigits.Index = -1
                pointer.Index = 0
            End Try

            If IntegerOnly And e.KeyChar = DelimiterChar Then
                e.Handled = True
                RunErrMessage(IIf(ErrMessageIntegerOnly = "", "Please enter an integer value only", ErrMessageIntegerOnly))
                Exit Sub
            End If
            If PositiveOnly And e.KeyChar = "-" Then
                e.Handled = True
                RunErrMessage(IIf(ErrMessagePositiveOnly = "", "Please enter a positive value only", ErrMessagePositiveOnly))
                Exit Sub
            End If

            If minValueField <> 0 Or maxValueField <> 0 Then
                ' Snapshot taken before the key is applied, used by NumericTextBox_KeyUp to undo a
                ' value over the maximum.
                TextBeforeKey = Me.Text
            End If

            If e.KeyChar <> DelimiterChar Then
                If DecimalLength <> 0 And pointer.Index > 0 And Not Char.IsControl(e.KeyChar) Then
                    ' Refuses a digit once DecimalLength characters follow the last delimiter
                    ' before the caret. With DecimalLength 2, text "1.23" and the caret at 4,
                    ' ddigits is 4 - 1 - 1 = 2 and 4 > 2, so the key is refused.
                    If ddigits.Index >= DecimalLength And Me.SelectionStart > pointer.Index Then
                        e.Handled = True
                        RunErrMessage(IIf(ErrMessageDigits = "", "Please enter " & DecimalLength & " digits after dot only", ErrMessageDigits))
                        Exit Sub
                    End If
                End If
                Dim minusAllowed As Boolean = False
                Try
                    ' A second minus is refused when the text already starts with one.
                    If Me.Text = "" Then
                        minusAllowed = True

                    Else
                        If Me.Text <> "" And Me.Text.Substring(0, 1) <> "-" Then
                            minusAllowed = True
                        Else
                            minusAllowed = False
                        End If
                    End If
                Catch ex As Exception
                    minusAllowed = True
                End Try


                ' A minus is accepted only at the start of the text. Control characters are the
                ' clipboard and select-all shortcuts, left to the box.
                If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = "-" And Me.SelectionStart = 0 And minusAllowed = True) Then
                    e.Handled = False
                Else
                    e.Handled = True
                    RunErrMessage(IIf(ErrMessageNumericOnly = "", "Please enter numbers and '" & DelimiterChar & "' only", ErrMessageNumericOnly))
                End If
            Else
                ' A delimiter is accepted only if none is present and, with DecimalLength set,
                ' only when at most DecimalLength characters lie right of the caret. With
                ' DecimalLength 2, "12345" and the caret at 2, 5 - 2 = 3 characters remain, so the
                ' key is refused.
                If InStr(Me.Text, DelimiterChar) = 0 Then
                    If DecimalLength <> 0 Then
                        If Me.TextLength - Me.SelectionStart > DecimalLength Then
                            e.Handled = True
                            RunErrMessage(IIf(ErrMessageDigits = "", "Please enter " & DecimalLength & " digits after dot only", ErrMessageDigits))
                            Exit Sub
                        End If
                    End If
                    e.Handled = False
                Else
                    ' A second delimiter is dropped with no message.
                    e.Handled = True
                End If
            End If

        Catch ex As Exception

        Finally
            ' Runs for every key, including those that left early through Exit Sub.
            MyBase.OnKeyPress(e)
        End Try
    End Sub

    ''' <summary>
    ''' With ErrMessageVisible set, shows the message as this box's tooltip and moves the mouse
    ''' pointer onto the box at client point (1, Height / 2); otherwise clears the tooltip.
    ''' </summary>
    Private Sub RunErrMessage(ByVal errorMessage As String)
        If errMessageVisibleField = True Then
            ToolTip1.SetToolTip(Me, errorMessage)
            System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(1, Me.Height / 2))
        Else
            ToolTip1.SetToolTip(Me, "")
        End If
    End Sub


End Class
End Namespace
