' Declares value-type settings records for the application class; CreateFormStyle and
' CreateConsoleSettings build FormStyle and ConsoleSettings values from them. Assigning a
' structure copies it, so changing a copy leaves the original unchanged.
Namespace My
Partial Friend Class MyApplication

    Private Shared coll As New Collections.ArrayList
    Private consoleState As ConsoleSettings

#Region "Properties"
    Private Structure NumericOptions

        Public Value As Double
        Public BackColor As System.Drawing.Color
        Public ForeColor As System.Drawing.Color
        Public IsEnabled As Boolean
        Public FirstLength As Integer
        Public SecondLength As Integer
        Public IsVisible As Boolean

        ''' <summary>
        ''' Only Value is set; other fields keep defaults such as False, zero or an empty Color.
        ''' </summary>
        Public Sub New(ByVal initialValue As Double)
            Value = initialValue
        End Sub
    End Structure

    Private Structure ConsoleSettings

        Public Size As Integer
        Public BackgroundColor As ConsoleColor
        Public ForegroundColor As ConsoleColor
        Public IsEnabled As Boolean
        Public FirstLength As Integer
        Public SecondLength As Integer
        Public IsVisible As Boolean

        ''' <summary>
        ''' CreateConsoleSettings skips this constructor and computes Size itself: in a 30-day
        ''' month, (30 + 10) * 10 = 400.
        ''' </summary>
        Public Sub New(ByVal initialSize As Integer)
            Size = initialSize
        End Sub
    End Structure

    Private Structure FormStyle

        Public Path As String
        Public BackColor As System.Drawing.Color
        Public ForeColor As System.Drawing.Color
        Public ShowBorder As Boolean
        Public TitleLength As Integer
        Public TextLength As Integer
        Public IsResizable As Boolean

        ''' <summary>
        ''' CreateFormStyle passes its key here, but its With block then replaces Path with the
        ''' Recent folder path.
        ''' </summary>
        Public Sub New(ByVal initialPath As String)
            Path = initialPath
        End Sub
    End Structure

    Private Structure TableOptions

        Public Table As DataTable
        Public BackColor As System.Drawing.Color
        Public ForeColor As System.Drawing.Color
        Public IsEnabled As Boolean
        Public FirstLength As Integer
        Public SecondLength As Integer
        Public IsVisible As Boolean

        Public Sub New(ByVal String1 As String)
        End Sub
    End Structure
#End Region
End Class
End Namespace
