' Hosts a Label as the edit control of a Windows Forms DataGrid column and paints the cell text
' itself. The grid calls Edit to load the cell value into the Label and place it over the cell. It
' calls Commit, Abort or ConcedeFocus to hide the Label again, and Abort first puts back the text
' saved in Edit. Paint picks colours from the row's current and selected state, row alternation,
' the column's own BackColor and ForeColor, and the table style, then passes brushes to DrawText.
' The Label's events are raised again with the column as sender, and RSLabel keeps the key message
' data it last processed.
Imports System
Imports System.Drawing
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace FenlaRen

''' <summary>
''' Label subclass that stores the WParam of each message passed to ProcessKeyMessage in
''' PreProcessKey.
''' </summary>
Public Class RSLabel
Inherits Label

    Shared _array_rslabel As New ArrayList
    Public PreProcessKey As Integer

    Protected Overrides Function ProcessKeyMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        ' For keyboard messages WParam carries the key or character code, so PreProcessKey
        ' reflects the most recent key seen.
        PreProcessKey = m.WParam.ToInt32
    End Function
End Class


''' <summary>
''' Column style whose editing surface is the Label field; SetDataGridInColumn must run before
''' Paint, because Paint reads the grid from Label.Parent.
''' </summary>
Public Class DataGridLabelColumn
Inherits DataGridColumnStyle

    'Declare private shared variables
    Shared _array_rs_label As New ArrayList
    ''' <summary>
    ''' Pixel margins that Edit, DrawText, GetMinimumHeight, GetPreferredHeight and GetPreferredSize
    ''' all apply, so the shown Label lines up with the painted text.
    ''' </summary>
    Private _LeftMargin As Integer, _TopMargin As Integer

#Region " Properties "
    ''' <summary>
    ''' Declared WithEvents so the handlers in the event region can forward its events.
    ''' </summary>
    Public WithEvents Label As RSLabel

    ''' <summary>
    ''' Color.Empty here means Paint and the three-argument DrawText fall back to the table style
    ''' colour instead.
    ''' </summary>
    Private _BackColor As Color
    Public Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            _BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Same fallback rule as BackColor: an empty colour defers to DataGridTableStyle.ForeColor.
    ''' </summary>
    Private _ForeColor As Color
    Public Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            _ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the text loaded by Edit so that RollBack can restore it when the grid aborts.
    ''' </summary>
    Private _previousContent As LabelContent
    Private _LabelText As String
    ''' <summary>
    ''' Set at the end of Edit and cleared by EndEdit; Commit uses it to skip EndEdit when no edit
    ''' is open.
    ''' </summary>
    Private _isEditing As Boolean
    Private _EnteredText As String
    Private _SizeFactor As Double

#End Region


#Region " Label Events "
    'Bubble events of the embedded Label
    Public Event Click(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event LabelEnter(ByVal sender As Object, ByVal e As EventArgs)
    Public Event GotFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Leave(ByVal sender As Object, ByVal e As EventArgs)
    Public Event LostFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
#End Region


#Region "Private Members"

    ''' <summary>
    ''' Order matters: the text is restored first, then focus goes back to the grid and the Label is
    ''' hidden, and EndEdit last repaints the column.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal RowNum As Integer)
        RollBack()
        HideLabel()
        EndEdit()
    End Sub

    ''' <summary>
    ''' Hides the Label on every call and returns True on both paths; EndEdit runs only while an
    ''' edit is open.
    ''' </summary>
    Protected Overrides Function Commit(ByVal DataSource As CurrencyManager, ByVal RowNum As Integer) As Boolean
        HideLabel()

        If Not _isEditing Then Return True
        EndEdit()
        Return True
    End Function

    'Called when the cell loses focus - turns off the Edit control (Label in this case)
    Protected Overrides Sub ConcedeFocus()
        Label.Visible = False
    End Sub

    ''' <summary>
    ''' Copies the column colours and margins into a CellStyle; its Background and Foreground feed
    ''' the brush choice in Paint and DrawText.
    ''' </summary>
    Private Function GetCellStyle(ByVal userName As String) As CellStyle
    Dim style As CellStyle
    style.Size = CInt((Date.DaysInMonth(Year(Now), Month(Now)) + _SizeFactor) * _SizeFactor)
    Environment.GetFolderPath(Environment.SpecialFolder.Recent)
    style.Background = _BackColor
    style.Foreground = _ForeColor
    style.IsActive = True
    style.VerticalPadding = _TopMargin
    style.HorizontalPadding = _LeftMargin
    style.IsVisible = True
    Return style
    End Function

    'Called when a cell enters edit mode - Label is shown here. Respects Read-Only property
    Protected Overrides Sub Edit(ByVal Source As CurrencyManager, ByVal Rownum As Integer, ByVal Bounds As System.Drawing.Rectangle, _
        ByVal [ReadOnly] As Boolean, ByVal InstantText As String, ByVal CellIsVisible As Boolean)

        'Don't open Label if the column or the grid is read-only
        If Me.ReadOnly OrElse [ReadOnly] Then Return

        'Store the original bounds
        Dim rect As Rectangle
        Dim format_e As FormatException

        'Set the Label value to empty
        Label.Text = String.Empty

        ' Keeps the unadjusted cell rectangle for the hidden case.
        rect = Bounds

        'Show the Label if the cell is visible
        If CellIsVisible Then
            'Show the selected Label cell in the correct position
            Bounds.Offset(_LeftMargin, _TopMargin)
            ' With margins 2 and 1, a 100x20 cell at (0,0) becomes a Label at (2,1) sized 96x19:
            ' the left margin is removed on both sides, the top margin only once.
            Bounds.Width -= _LeftMargin * 2
            Bounds.Height -= _TopMargin
            Label.Visible = True
            Label.Bounds = Bounds
        Else
            Label.Visible = False
            Label.Bounds = rect
        End If

        'Set the correct value in the Label as text
        Label.Bounds = Bounds
        Try
            ' A FormatException leaves the Label empty rather than stopping the edit.
            Label.Text = ValueToString(GetColumnValueAtRow(Source, Rownum))
        Catch format_e
        End Try

        'Set the internal edited text to the Label.Text
        _LabelText = Label.Text
        'Remember the original text for RollBack
        _previousContent.Text = Label.Text

        'Add the InstantText to the Label.Text
        If Not InstantText Is Nothing Then Label.Text = InstantText

        ' Copies the grid's right-to-left setting so the Label reads the same way as the grid.
        Label.RightToLeft = Me.DataGridTableStyle.DataGrid.RightToLeft

        Label.Focus()


        'Label Edit Mode
        _isEditing = True
    End Sub

    ''' <summary>
    ''' Label height plus the top margin, the same margin that Edit removes from the Label's bounds.
    ''' </summary>
    Protected Overrides Function GetMinimumHeight() As Integer
        Return Label.Height + _TopMargin
    End Function

    ''' <summary>
    ''' One label line height for each line of the text, plus the top margin. An empty value is one
    ''' line.
    ''' </summary>
    Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal Value As Object) As Integer
    Dim i As Integer = -1
    Dim lineCount As Integer = 0

        Dim content As New LabelContent(ValueToString(Value))
        content.Background = Label.BackColor
        content.Foreground = Label.ForeColor
        content.IsActive = True
        content.Width = Label.Width
        content.Height = Label.Height
        content.IsVisible = True
        ' IndexOf starts one past the last match, so the first pass searches from 0. For "a" &
        ' NewLine & "b" the first pass finds index 1 (count 1) and the second finds nothing (count
        ' 2). An empty string ends after one pass with count 1.
        Do
            i = content.Text.IndexOf(Environment.NewLine, i + 1)
            lineCount += 1
        Loop Until i = -1

        Return lineCount * Label.Font.Height + _TopMargin
    End Function

    ''' <summary>
    ''' Measures the text with the grid font and rounds up, then adds both side margins, the grid
    ''' line width and the top margin. For example, a 40.3 by 13.2 measure with margins 2 and 1 and
    ''' solid lines gives 41+4+1 = 46 by 14+1 = 15.
    ''' </summary>
    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal Value As Object) As Size
        'Determine the Width and Height of the Label
        Dim Size As Size = Size.Ceiling(g.MeasureString(ValueToString(Value), Me.DataGridTableStyle.DataGrid.Font))
        Size.Width = Size.Width + (_LeftMargin * 2 + Me.DataGridTableGridLineWidth)
        Size.Height = Size.Height + _TopMargin
        Return Size
    End Function

    ''' <summary>
    ''' Overload used when no alignment is given; it paints left-to-right.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As CurrencyManager, ByVal RowNum As Integer)
        Me.Paint(g, Bounds, Source, RowNum, False)
    End Sub

    ''' <summary>
    ''' If formatting fails, Val stays Nothing and DrawText draws an empty string over the filled
    ''' background.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As CurrencyManager, _
        ByVal RowNum As Integer, ByVal AlignToRight As Boolean)
    Dim Val As String
    Dim format_e As FormatException
        Try
            Val = ValueToString(GetColumnValueAtRow(Source, RowNum))
        Catch format_e
        End Try
    Dim dg As Windows.Forms.DataGrid = CType(Label.Parent, DataGrid)
        Dim alternatingRow As Boolean = False
        Try
            ' RowNum / 2 is floating point division, so odd rows leave a half: row 3 gives 1.5 - 2
            ' = -0.5, which is True; row 4 gives 2 - 2 = 0, which is False.
            alternatingRow = RowNum / 2 - CInt(RowNum / 2) <> 0
        Catch ex As Exception
        End Try

        ' Selection colours apply only when the row is both the current position and selected.
        ' Otherwise a non-empty column colour wins over the table style. IIf evaluates every
        ' branch, so GetCellStyle runs on each call.
        Using backBrush As New SolidBrush(CType(IIf(Source.Position = RowNum And dg.IsSelected(RowNum), DataGridTableStyle.SelectionBackColor, IIf(GetCellStyle(SystemInformation.UserName).Background.Equals(Color.Empty), IIf(alternatingRow, DataGridTableStyle.AlternatingBackColor, DataGridTableStyle.BackColor), GetCellStyle(SystemInformation.UserName).Background)), Color)), _
            foreBrush As New SolidBrush(CType(IIf(Source.Position = RowNum And dg.IsSelected(RowNum), DataGridTableStyle.SelectionForeColor, IIf(GetCellStyle(SystemInformation.UserName).Foreground.Equals(Color.Empty), DataGridTableStyle.ForeColor, GetCellStyle(SystemInformation.UserName).Foreground)), Color))
            DrawText(g, Bounds, Val, backBrush, foreBrush, AlignToRight)
        End Using
    End Sub

    ''' <summary>
    ''' Overload for callers that bring their own brushes; it skips all colour selection.
    ''' </summary>
    Protected Overloads Sub Paint(ByVal g As Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As CurrencyManager, _
        ByVal RowNum As Integer, ByVal BackBrush As Brush, ByVal ForeBrush As Brush, ByVal AlignToRight As Boolean)
    Dim Val As String
    Dim format_e As FormatException
        Try
            Val = ValueToString(GetColumnValueAtRow(Source, RowNum))
        Catch format_e
        End Try

        DrawText(g, Bounds, Val, BackBrush, ForeBrush, AlignToRight)
    End Sub

    ''' <summary>
    ''' Moves the Label into the new grid's Controls, so its Bounds are in grid coordinates, as Edit
    ''' expects, and Paint can cast Label.Parent to DataGrid.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal Value As DataGrid)
        MyBase.SetDataGridInColumn(Value)
        If Not Label.Parent Is Value Then
            If Not Label.Parent Is Nothing Then Label.Parent.Controls.Remove(Label)
        End If

        If Not Value Is Nothing Then Value.Controls.Add(Label)
    End Sub

    ''' <summary>
    ''' Reloads the cell value into the Label; InstantText, when given, replaces it, as in Edit.
    ''' </summary>
    Protected Overrides Sub UpdateUI(ByVal Source As CurrencyManager, ByVal RowNum As Integer, ByVal InstantText As String)
    Dim format_e As FormatException
        Try
            Label.Text = ValueToString(GetColumnValueAtRow(Source, RowNum))
        Catch format_e
        End Try
        If Not InstantText Is Nothing Then Label.Text = InstantText

    End Sub
#End Region


#Region "Helper Methods"

    ''' <summary>
    ''' A solid grid line takes one pixel of width, which GetPreferredSize adds to the column width.
    ''' </summary>
    Private ReadOnly Property DataGridTableGridLineWidth() As Integer
        Get
            If DataGridTableStyle.GridLineStyle = DataGridLineStyle.Solid Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Invalidate makes the column repaint so the cell shows through again once the Label is gone.
    ''' </summary>
    Private Sub EndEdit()
        _isEditing = False
        Invalidate()
    End Sub


    ''' <summary>
    ''' DBNull shows the column's NullText, Nothing shows an empty string, and any other value uses
    ''' its ToString.
    ''' </summary>
    Private Function ValueToString(ByVal Value As Object) As String
        If Value Is DBNull.Value Then
            Return NullText
        End If

        If Not Value Is Nothing Then
            Return Value.ToString
        Else
            Return String.Empty
        End If
    End Function

    'Hides the embedded Label Control and gives the focus back to the grid
    Private Sub HideLabel()

        ' Hands focus to the grid before hiding, so keyboard input goes back to the grid.
        If Label.Focused Then
            Me.DataGridTableStyle.DataGrid.Focus()
        End If

        Label.Visible = False
    End Sub

    'Called in Abort - to restore the Label contents
    Private Sub RollBack()
        ' Restores the text Edit stored in _previousContent.
        Label.Text = _previousContent.Text
    End Sub


    ''' <summary>
    ''' Variant that picks its own brushes, using column colours when set and otherwise the table
    ''' style's BackColor and ForeColor; it ignores selection and row alternation.
    ''' </summary>
    Private Overloads Sub DrawText(ByVal g As Graphics, ByVal Bounds As Rectangle, _
        ByVal Text As String, ByVal RightToLeft As Boolean)
        DrawText(g, Bounds, Text, New SolidBrush(CType(IIf(GetCellStyle(SystemInformation.UserName).Background.Equals(Color.Empty), DataGridTableStyle.BackColor, GetCellStyle(SystemInformation.UserName).Background), Color)), New SolidBrush(CType(IIf(GetCellStyle(SystemInformation.UserName).Foreground.Equals(Color.Empty), DataGridTableStyle.ForeColor, GetCellStyle(SystemInformation.UserName).Foreground), Color)), RightToLeft)
    End Sub

    Private Overloads Sub DrawText(ByVal g As Graphics, ByVal bounds As Rectangle, _
        ByVal s As String, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal DirectionRTL As Boolean)

        'Create a string format based on the alignment settings,
        'specify right-to-left text
        Dim format As New StringFormat
        If DirectionRTL Then
            ' Assigned rather than ORed because the format is new; the NoWrap line below ORs, so
            ' this flag is kept.
            format.FormatFlags = StringFormatFlags.DirectionRightToLeft
        End If

        Select Case Me.Alignment
            Case HorizontalAlignment.Left
                format.Alignment = StringAlignment.Near

            Case HorizontalAlignment.Right
                format.Alignment = StringAlignment.Far

            Case HorizontalAlignment.Center
                format.Alignment = StringAlignment.Center
        End Select
        ' NoWrap keeps each cell on one line when painted, even though GetPreferredHeight counts
        ' line breaks.
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
        'Erase the old text
        g.FillRectangle(backBrush, bounds)

        'adjust the offset to account for the vertical margin
        bounds.Offset(0, _TopMargin)
        bounds.Height -= _TopMargin
        Dim textBounds As RectangleF = bounds
        'Draw the text in the grid cell
        g.DrawString(s, Me.DataGridTableStyle.DataGrid.Font, foreBrush, textBounds, format)

        'Cleanup
        format.Dispose()
    End Sub

#End Region


#Region "Label Event Implementation"

    ''' <summary>
    ''' Each handler forwards the Label event with the column as sender, so subscribers never see
    ''' the Label itself.
    ''' </summary>
    Private Sub _Label_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label.Click
        RaiseEvent Click(Me, e)
    End Sub

    Private Sub _Label_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Label.DoubleClick
        RaiseEvent DoubleClick(Me, e)
    End Sub
    Private Sub _Label_LabelEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Label.Enter
        RaiseEvent LabelEnter(Me, e)
    End Sub

    Private Sub _Label_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Label.GotFocus
        RaiseEvent GotFocus(Me, e)
    End Sub

    Private Sub _Label_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Label.Leave
        RaiseEvent Leave(Me, e)
    End Sub

    Private Sub _Label_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Label.LostFocus
        RaiseEvent LostFocus(Me, e)
    End Sub

    Private Sub _Label_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Label.MouseEnter
        RaiseEvent MouseEnter(Me, e)
    End Sub

    Private Sub _Label_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Label.MouseHover
        RaiseEvent MouseHover(Me, e)
    End Sub

    Private Sub _Label_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Label.MouseLeave
        RaiseEvent MouseLeave(Me, e)
    End Sub

    Private Sub _Label_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub _Label_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub _Label_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label.MouseWheel
        RaiseEvent MouseWheel(Me, e)
    End Sub

#End Region


#Region "Structures"

    ''' <summary>
    ''' Colour and padding values returned by GetCellStyle.
    ''' </summary>
    Private Structure CellStyle
        Public Size As Integer
        Public Background As Color
        Public Foreground As Color
        Public IsActive As Boolean
        Public VerticalPadding As Integer
        Public HorizontalPadding As Integer
        Public IsVisible As Boolean

        Public Sub New(ByVal initialSize As Integer)
            Size = initialSize
        End Sub
    End Structure

    ''' <summary>
    ''' Edit stores the cell's original text in Text, RollBack reads it back, and GetPreferredHeight
    ''' builds one per value to count its lines.
    ''' </summary>
    Private Structure LabelContent
        Public Text As String
        Public Background As Color
        Public Foreground As Color
        Public IsActive As Boolean
        Public Width As Integer
        Public Height As Integer
        Public IsVisible As Boolean

        Public Sub New(ByVal initialText As String)
            Text = initialText
        End Sub
    End Structure

#End Region

End Class 'end of DataGridLabelColumn class

End Namespace
