' Hosts a date-time picker inside a DataGrid column. The grid calls Edit to place, fill and show
' the picker over a cell, then Commit or Abort to write its value back or to restore the text
' saved when the edit began. Paint draws cells that are not being edited as plain text,
' reformatted through the picker's CustomFormat, using colors chosen from the selection state, the
' column's own colors or the table style. The isEditing flag is set at the end of Edit and cleared
' by EndEdit, and it decides whether Commit writes anything. A picker value equal to its MinDate
' stands for an empty cell and is stored as DBNull; right-clicking the picker sets that value, and
' each picker event is raised again from the column with the column as sender.
Namespace FenlaRen
  ''' <summary>
  ''' Represents a DateTimePicker control that can be hosted in a cell of the DataGrid.
  ''' </summary>
  Public Class DataGridDateTimePicker
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' Horizontal inset of the picker inside the cell; Edit takes it off both sides, so it counts
    ''' twice in the width.
    ''' </summary>
    Private xMargin As Integer
    ''' <summary>
    ''' Vertical inset, used once: it shifts the picker and the drawn text down and shrinks their
    ''' height by the same amount.
    ''' </summary>
    Private yMargin As Integer
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to whatever picker is assigned here.
    ''' </summary>
    Public WithEvents picker As RSDateTimePicker
    ''' <summary>
    ''' Holds the cell text captured in Edit before any InstantText, which RollBack writes back to
    ''' the picker.
    ''' </summary>
    Private previousContent As PickerContent
    Private currentText As String
    Private isEditing As Boolean
    ''' <summary>
    ''' Name of the grid's data source kind, as found by Edit; it picks the path used to look up a
    ''' column's DataType when a new row is missing a value.
    ''' </summary>
    Private dataSourceType As String
    ''' <summary>
    ''' While this stays Color.Empty, Paint falls back to the table style's normal or alternating
    ''' back color.
    ''' </summary>
    Private backColorValue As System.Drawing.Color
    Private foreColorValue As System.Drawing.Color
    ''' <summary>
    ''' Scale applied in GetDayMetrics to the number of days in the current month.
    ''' </summary>
    Private dayScale As Double

    Public Property BackColor() As System.Drawing.Color
      Get
        Return backColorValue
      End Get

      Set(ByVal Value As System.Drawing.Color)
        backColorValue = Value
      End Set
    End Property

    Public Property ForeColor() As System.Drawing.Color
      Get
        Return foreColorValue
      End Get

      Set(ByVal Value As System.Drawing.Color)
        foreColorValue = Value
      End Set
    End Property

#Region " Custom Events sample "
    Public Event Click As ClickEventHandler
    Public Event DoubleClick As DoubleClickEventHandler
    Public Event pickerEnter As pickerEnterEventHandler
    Public Event GotFocus As GotFocusEventHandler
    Public Event Leave As LeaveEventHandler
    Public Event LostFocus As LostFocusEventHandler
    Public Event MouseDown As MouseDownEventHandler
    Public Event MouseEnter As MouseEnterEventHandler
    Public Event MouseHover As MouseHoverEventHandler
    Public Event MouseLeave As MouseLeaveEventHandler
    Public Event MouseMove As MouseMoveEventHandler
    Public Event MouseUp As MouseUpEventHandler
    Public Event MouseWheel As MouseWheelEventHandler
    Public Event ValueChanged As ValueChangedEventHandler
#End Region

    ''' <summary>
    ''' Cancels an edit: the saved text goes back into the picker first, then the picker is hidden
    ''' and the edit flag cleared, so nothing reaches the data source.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal RowNum As Integer)
      RollBack()
      HideEditBox()
      EndEdit()
    End Sub

    ''' <summary>
    ''' Hides the picker first in every case, so it also disappears when there was no edit to save.
    ''' </summary>
    Protected Overrides Function Commit(ByVal DataSource As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer) As Boolean
      HideEditBox()
      If (Not isEditing) Then Return True

      'Ha nincs ertek beirva, akkor NULL legyen (vagy DBNull.Value)
      Try
        Dim cellValue As Object = picker.Value
        ' The picker's MinDate is the marker for no date, so it becomes a database null rather
        ' than a real date.
        If (cellValue = picker.MinDate) Then cellValue = DBNull.Value
        SetColumnValueAtRow(DataSource, RowNum, cellValue)
      Catch ex As Exception
        ' On a failed write the picker text is restored and False is returned before EndEdit, so
        ' isEditing stays set.
        RollBack()
        Return False
      End Try
      EndEdit()
      Return True
    End Function

    ''' <summary>
    ''' Hides the picker when the grid takes focus away, without writing or restoring its value.
    ''' </summary>
    Protected Overrides Sub ConcedeFocus()
      picker.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the display settings that Paint reads; Paint uses only Background and Foreground, and
    ''' the userName argument does not affect the result.
    ''' </summary>
    Private Function GetDayMetrics(ByVal userName As String) As DayMetrics
      Dim metrics As DayMetrics
      ' Example: with dayScale 1 in a 31-day month, Days is (31 + 1) * 1 = 32; with dayScale 0.5
      ' in a 30-day month, (30 + 0.5) * 0.5 = 15.25, which CInt rounds to 15.
      metrics.Days = CInt((Date.DaysInMonth(Year(Now), Month(Now)) + dayScale) * dayScale)
      metrics.Background = backColorValue
      metrics.Foreground = foreColorValue
      metrics.ShowPicker = True
      metrics.Width = yMargin
      metrics.Height = xMargin
      metrics.AllowInput = True
      Return metrics
    End Function

    ''' <summary>
    ''' Handles the drawing and restoration of the area in a cell being used to edit
    ''' the value in a cell.  This is where the DateTimePicker is instantiated and
    ''' initialized to appear as if it's part of the DataGrid.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal Source As System.Windows.Forms.CurrencyManager, ByVal Rownum As Integer, ByVal Bounds As System.Drawing.Rectangle, ByVal [ReadOnly] As Boolean, ByVal InstantText As String, ByVal CellIsVisible As Boolean)
      ' No edit starts when either the column or the grid cell is read-only, so isEditing stays
      ' False and Commit writes nothing.
      If Me.ReadOnly OrElse [ReadOnly] Then Exit Sub

      Try
        ' Removing the namespace prefix turns a type name such as System.Data.DataTable into
        ' DataTable, ready to compare with the four supported kinds.
        dataSourceType = Replace(DataGridTableStyle.DataGrid.DataSource.GetType().ToString(), "System.Data.", "")
      Catch ex As FormatException
      End Try
      ' Any other source type is probed by late-bound member access, most specific shape first;
      ' the first probe that succeeds sets the kind.
      If (dataSourceType <> "DataSet" And dataSourceType <> "DataTable" And dataSourceType <> "DataView" And dataSourceType <> "DataViewManager") Then
        Try
          Dim hDataSource As Type = DataGridTableStyle.DataGrid.DataSource.Tables(DataGridTableStyle.DataGrid.DataMember.ToString).Columns(0).DataType
          dataSourceType = "DataSet"
        Catch ex1 As Exception
          Try
            Dim hDataSource As Type = DataGridTableStyle.DataGrid.DataSource.Columns(0).DataType
            dataSourceType = "DataTable"
          Catch ex2 As Exception
            Try
              Dim hDataSource As Type = DataGridTableStyle.DataGrid.DataSource.Table.Columns(0).DataType
              dataSourceType = "DataView"
            Catch ex3 As Exception
              Try
                Dim hDataSource As Type = DataGridTableStyle.DataGrid.DataSource.DataSet.Tables(DataGridTableStyle.DataGrid.DataMember.ToString).Columns(0).DataType
                dataSourceType = "DataViewManager"
              Catch ex4 As Exception
                Try
                  Dim hDataSource As Type = DataGridTableStyle.DataGrid.DataSource.Tables(0).Columns(0).DataType
                  dataSourceType = "DataSet"
                Catch ex5 As Exception
                  ' When no probe succeeds, the user is told, and Edit stops before the picker is
                  ' shown or any edit state is set.
                  System.Windows.Forms.MessageBox.Show("You are using the not eligible DataSource '" & dataSourceType & "' DataType for your DataGrid control!" & vbLf & "You must use System.Data.DataSet or System.Data.DataTable or System.Data.DataView or System.Data.DataViewManager only as a DataSource.", "DataGridColumns .NET assembly", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                  Exit Sub
                End Try
              End Try
            End Try
          End Try
        End Try
      End If
      ' Clears any text left over from an earlier cell before the new value is loaded.
      picker.Text = String.Empty

      Dim cellBounds As System.Drawing.Rectangle = Bounds
      If CellIsVisible Then
        ' With no margins the picker covers the cell exactly; otherwise it is shifted right and
        ' down, loses xMargin on each side and loses yMargin from the bottom.
        Bounds.Offset(xMargin, yMargin)
        Bounds.Width -= xMargin * 2
        Bounds.Height -= yMargin
        picker.Visible = True
        picker.Bounds = Bounds
      Else
        picker.Visible = False
        picker.Bounds = cellBounds
      End If

      ' Bounds was changed only in the visible branch, so this gives the same rectangle each
      ' branch already set.
      picker.Bounds = Bounds

      Try
        ' A cell value that the picker cannot take as text leaves the picker empty instead of
        ' stopping the edit.
        picker.Text = FormatDate(GetColumnValueAtRow(Source, Rownum))
      Catch x As FormatException
      End Try
      currentText = picker.Text
      ' RollBack restores the cell's own text, taken before any InstantText.
      previousContent.Text = picker.Text

      'Instant szöveg
      If Not InstantText Is Nothing Then picker.Text = InstantText

      'Felirat elhelyezkedése (bal/jobb)
      picker.RightToLeft = DataGridTableStyle.DataGrid.RightToLeft

      ' Focus goes to the picker; the cell area under it is then invalidated so the grid repaints
      ' around the shown editor.
      picker.Focus()
      If picker.Visible Then
        DataGridTableStyle.DataGrid.Invalidate(cellBounds)
      End If

      ' A detached row is a new row not yet added to its table; it is pushed into the table before
      ' editing, so the edit applies to a stored row.
      If Source.Current.Row.RowState = DataRowState.Detached Then
        ' Each NoNullAllowedException fills one missing column and retries, so the loop ends only
        ' when EndCurrentEdit succeeds or a ConstraintException exits.
        While True
          Try
            Source.EndCurrentEdit()
            Exit While
          Catch hNDE As NoNullAllowedException
            ' The column name is the text between the first two single quotes. Example: for
            ' "Column 'Name' does not allow nulls.", InStr gives 8, Substring(8) starts at
            ' "Name'", and Mid keeps the 4 characters before the next quote, giving "Name".
            Dim hColumnName As String = hNDE.Message.Substring(InStr(hNDE.Message, "'"))
            hColumnName = Mid(hColumnName, 1, InStr(hColumnName, "'") - 1)
            Dim hDataType As System.Type
            ' The column is looked up through the same path that the probe above found for this
            ' source kind.
            If (dataSourceType = "DataSet") Then
              hDataType = DataGridTableStyle.DataGrid.DataSource.Tables(DataGridTableStyle.DataGrid.DataMember.ToString).Columns(hColumnName).DataType
            ElseIf (dataSourceType = "DataTable") Then
              hDataType = DataGridTableStyle.DataGrid.DataSource.Columns(hColumnName).DataType
            ElseIf (dataSourceType = "DataView") Then
              hDataType = DataGridTableStyle.DataGrid.DataSource.Table.Columns(hColumnName).DataType
            ElseIf (dataSourceType = "DataViewManager") Then
              hDataType = DataGridTableStyle.DataGrid.DataSource.DataSet.Tables(DataGridTableStyle.DataGrid.DataMember.ToString).Columns(hColumnName).DataType
            End If
            ' Mid from position 8 drops the leading "System." of the type name, so System.DateTime
            ' is passed as DateTime.
            Dim dataTypeCode As Integer = DataGridComboBoxColumn.ColumnDataType(Mid(hDataType.ToString, 8))
            Dim hColumnValue As Object
            ' Each type code gets a fill value: below 2 a single space, 2 the current time, 3
            ' zero, 4 or above 5 the text "Null", and 5 False.
            If (dataTypeCode < 2) Then
              hColumnValue = " "
            ElseIf (dataTypeCode = 2) Then
              hColumnValue = Now
            ElseIf (dataTypeCode = 3) Then
              hColumnValue = 0
            ElseIf (dataTypeCode = 4) Then
              hColumnValue = "Null"
            ElseIf (dataTypeCode = 5) Then
              hColumnValue = False
            ElseIf (dataTypeCode > 5) Then
              hColumnValue = "Null"
            End If
            Dim hCurrencyManagerCurrentView As DataRowView = CType(Source.Current, DataRowView)
            ' The fill value is written straight into the row, so the next EndCurrentEdit no
            ' longer fails on this column.
            hCurrencyManagerCurrentView.Row.Item(hColumnName) = hColumnValue
          Catch hCE As ConstraintException
            Dim hConstraintColumn As String = hCE.Message.Substring(InStr(hCE.Message, "'"))
            hConstraintColumn = Mid(hConstraintColumn, 1, InStr(hConstraintColumn, "'") - 1)
            ' A uniqueness violation cannot be fixed by filling values, so the user is told and
            ' Edit stops without setting isEditing.
            System.Windows.Forms.MessageBox.Show("Column '" & hConstraintColumn & "' is constrained to be unique!", "DataGridColumns .NET assembly", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
          End Try
        End While
        Dim hDataGrid As DataGrid
        ' Parent is the grid that SetDataGridInColumn added the picker to.
        hDataGrid = picker.Parent
        hDataGrid.Update()

        ' Ending the edit can move the row, so the current cell is set again to the manager's
        ' position in the same column.
        hDataGrid.CurrentCell = New DataGridCell(Source.Position, hDataGrid.CurrentCell.ColumnNumber)
      End If

      ' Set only after every step above has passed, which is what lets Commit write the picker
      ' value.
      isEditing = True

    End Sub

    Protected Overrides Function GetMinimumHeight() As Integer
      ' A row must be at least as tall as the picker plus its top inset.
      Return picker.Height + yMargin
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal Value As Object) As Integer
      Return GetPreferredSize(g, Value).Height
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal Value As Object) As System.Drawing.Size
      ' Measures the unformatted cell text in the grid font, rounded up to whole pixels, then adds
      ' both horizontal margins, one grid line if lines are solid, and the top margin.
      Dim hSize As Size = Size.Ceiling(g.MeasureString(FormatDate(Value), DataGridTableStyle.DataGrid.Font))
      hSize.Width += xMargin * 2 + DataGridTableGridLineWidth
      hSize.Height += yMargin

      Return hSize

    End Function

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer)
      ' Without an alignment argument the text is laid out left to right.
      Paint(g, Bounds, Source, RowNum, False)
    End Sub

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal AlignToRight As Boolean)
      Dim strText As String
      Try
        strText = FormatDate(GetColumnValueAtRow(Source, RowNum))
        ' A non-empty value is parsed back to a date and shown in the picker's CustomFormat. Text
        ' that is no date, such as the NullText of a null cell, is shown as it is.
        If strText <> "" Then strText = Format(CDate(strText), picker.CustomFormat)
      Catch fe As FormatException
      Catch ice As InvalidCastException

      End Try

      Dim currentGrid As DataGrid = picker.Parent
      Dim alternatingRow As Boolean = False

      Try
        ' Example: for row 3, 1.5 - CInt(1.5) = 1.5 - 2 = -0.5, which is not zero, so the row
        ' alternates; for row 4, 2 - 2 = 0, so it does not. Only odd rows take the alternating
        ' color.
        alternatingRow = ((RowNum / 2) - CInt(RowNum / 2)) <> 0
      Catch ex As Exception

      End Try

      ' The selection color is used only when the row is both the manager's current position and
      ' selected in the grid; otherwise the column's own back color wins unless it is empty.
      Dim backBrush As Brush = New SolidBrush(IIf((Source.Position = RowNum) And currentGrid.IsSelected(RowNum), DataGridTableStyle.SelectionBackColor, IIf(GetDayMetrics(System.Windows.Forms.SystemInformation.UserName).Background.Equals(System.Drawing.Color.Empty), IIf(alternatingRow, DataGridTableStyle.AlternatingBackColor, DataGridTableStyle.BackColor), GetDayMetrics(System.Windows.Forms.SystemInformation.UserName).Background)))
      Dim foreBrush As Brush = New SolidBrush(IIf((Source.Position = RowNum) And currentGrid.IsSelected(RowNum), DataGridTableStyle.SelectionForeColor, IIf(GetDayMetrics(System.Windows.Forms.SystemInformation.UserName).Foreground.Equals(System.Drawing.Color.Empty), DataGridTableStyle.ForeColor, GetDayMetrics(System.Windows.Forms.SystemInformation.UserName).Foreground)))

      Paint(g, Bounds, strText, backBrush, foreBrush, AlignToRight)
      ' These brushes are created here, so they are disposed here once drawing is done.
      backBrush.Dispose()
      foreBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Same text as the overload above, but drawn with brushes the caller supplies; they are not
    ''' disposed here.
    ''' </summary>
    Protected Overloads Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal BackBrush As System.Drawing.Brush, ByVal ForeBrush As System.Drawing.Brush, ByVal AlignToRight As Boolean)
      Dim strText As String
      Try
        strText = FormatDate(GetColumnValueAtRow(Source, RowNum))
        If strText <> "" Then strText = Format(CDate(strText), picker.CustomFormat)
      Catch x As FormatException
      Catch ice As InvalidCastException

      End Try

      Paint(g, Bounds, strText, BackBrush, ForeBrush, AlignToRight)

    End Sub

    ''' <summary>
    ''' Moves the picker's control into the grid the column now belongs to, removing it from the
    ''' grid it was in before.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal Value As DataGrid)
      MyBase.SetDataGridInColumn(Value)

      If Not (picker.Parent Is Value) Then
        If Not (picker.Parent Is Nothing) Then picker.Parent.Controls.Remove(picker)
      End If

      If Not (Value Is Nothing) Then Value.Controls.Add(picker)
    End Sub

    ''' <summary>
    ''' Refreshes the picker from the cell; InstantText, when given, replaces the loaded text.
    ''' </summary>
    Protected Overrides Sub UpdateUI(ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal InstantText As String)
      Try
        picker.Text = FormatDate(GetColumnValueAtRow(Source, RowNum))
      Catch fe As FormatException

      End Try
      If Not (InstantText Is Nothing) Then picker.Text = InstantText
    End Sub

    Private ReadOnly Property DataGridTableGridLineWidth() As Integer
      Get
        ' Only solid grid lines take up a pixel, which GetPreferredSize adds to the cell width.
        If DataGridTableStyle.GridLineStyle = System.Windows.Forms.DataGridLineStyle.Solid Then
          Return 1
        Else
          Return 0
        End If
      End Get
    End Property

    ''' <summary>
    ''' Clears the edit flag and repaints the column, so the cell is drawn as text again.
    ''' </summary>
    Private Sub EndEdit()
      isEditing = False
      Invalidate()
    End Sub

    ''' <summary>
    ''' Turns a cell value into text: DBNull becomes the column's NullText, Nothing becomes an empty
    ''' string, and any other value uses ToString.
    ''' </summary>
    Private Function FormatDate(ByVal GetValue As Object) As String
      If GetValue Is DBNull.Value Then Return NullText
      If Not (GetValue Is Nothing) Then
        Return GetValue.ToString()
      Else
        Return String.Empty
      End If
    End Function

    Private Sub HideEditBox()
      ' Focus goes back to the grid before hiding, so it is not left on a hidden control.
      If picker.Focused Then DataGridTableStyle.DataGrid.Focus()
      picker.Visible = False
    End Sub

    Private Sub RollBack()
      ' Restores the text captured in Edit before any InstantText was applied.
      picker.Text = previousContent.Text
    End Sub

    Private Overloads Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Text As String, ByVal AlignToRight As Boolean)
      ' Uses the table style's plain colors, with no selection or alternating-row handling.
      Dim hBackBrush As Brush = New System.Drawing.SolidBrush(DataGridTableStyle.BackColor)
      Dim hForeBrush As Brush = New System.Drawing.SolidBrush(DataGridTableStyle.ForeColor)
      Paint(g, Bounds, Text, hBackBrush, hForeBrush, AlignToRight)

    End Sub

    ''' <summary>
    ''' Draws the background over the whole cell, then the text in the area below the top margin,
    ''' without wrapping.
    ''' </summary>
    Private Overloads Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Text As String, ByVal BackBrush As System.Drawing.Brush, ByVal ForeBrush As System.Drawing.Brush, ByVal AlignToRight As Boolean)
      Dim stringFormat As StringFormat
      Dim hBounds As System.Drawing.Rectangle = Bounds
      stringFormat = New StringFormat
      If (AlignToRight) Then
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
      End If

      Select Case Alignment
        Case HorizontalAlignment.Left
          stringFormat.Alignment = StringAlignment.Near
        Case HorizontalAlignment.Right
          stringFormat.Alignment = StringAlignment.Far
        Case HorizontalAlignment.Center
          stringFormat.Alignment = StringAlignment.Center
      End Select

      ' NoWrap is combined with the flags already set, so a right-to-left direction set above is
      ' kept.
      stringFormat.FormatFlags = stringFormat.FormatFlags Or StringFormatFlags.NoWrap

      ' Draw the background
      g.FillRectangle(BackBrush, hBounds)

      ' small offset all around
      hBounds.Offset(0, yMargin)
      ' The text area starts yMargin lower and loses the same height, so its bottom edge stays on
      ' the cell's bottom edge.
      hBounds.Height -= yMargin
      Dim rect As RectangleF = hBounds
      'Felirat Kiírása 'Text
      g.DrawString(Text, DataGridTableStyle.DataGrid.Font, ForeBrush, rect, stringFormat)

      ' dispose of stringFormat object !!! VERY IMPORTANT !!!
      stringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Handles the DateTimePicker.MouseDown event and raises
    ''' handlers of reset events from outside.
    ''' </summary>
    ''' <param name="sender">Source of the event.</param>
    ''' <param name="e">Arguments of the event.</param>
    Private Sub picker_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picker.MouseDown
      ' Outside handlers see the click before a right-click clears the picker.
      RaiseEvent MouseDown(Me, e)
      Try
        ' A right click sets the picker to MinDate, which Commit then stores as a database null.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then picker.Value = picker.MinDate
      Catch ex As Exception
      End Try
    End Sub

    Private Sub picker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles picker.ValueChanged
      RaiseEvent ValueChanged(Me, e)
      Try
        ' When the value becomes the no-date marker, the picker's height is set to 0.
        If picker.Value = picker.MinDate Then picker.Height = 0
      Catch ex As Exception
      End Try
    End Sub

    Private Sub picker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picker.Click
      RaiseEvent Click(Me, e)
    End Sub

    Private Sub picker_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles picker.DoubleClick
      RaiseEvent DoubleClick(Me, e)
    End Sub

    Private Sub picker_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles picker.Enter
      RaiseEvent pickerEnter(Me, e)
    End Sub

    Private Sub picker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.GotFocus
      RaiseEvent GotFocus(Me, e)
    End Sub

    Private Sub picker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.Leave
      RaiseEvent Leave(Me, e)
    End Sub

    Private Sub picker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.LostFocus
      RaiseEvent LostFocus(Me, e)
    End Sub

    Private Sub picker_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.MouseEnter
      RaiseEvent MouseEnter(Me, e)
    End Sub

    Private Sub picker_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.MouseHover
      RaiseEvent MouseHover(Me, e)
    End Sub

    Private Sub picker_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picker.MouseLeave
      RaiseEvent MouseLeave(Me, e)
    End Sub

    Private Sub picker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picker.MouseMove
      RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub picker_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picker.MouseUp
      RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub picker_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picker.MouseWheel
      RaiseEvent MouseWheel(Me, e)
    End Sub

    ''' <summary>
    ''' Display settings built by GetDayMetrics; Paint reads only the two colors.
    ''' </summary>
    Private Structure DayMetrics
      Dim Days As Integer
      Dim Background As System.Drawing.Color
      Dim Foreground As System.Drawing.Color
      Dim ShowPicker As Boolean
      Dim Width As Integer
      Dim Height As Integer
      Dim AllowInput As Boolean
      Public Sub New(ByVal initialDays As Integer)
        Days = initialDays
      End Sub
    End Structure

    ''' <summary>
    ''' Picker state saved at the start of an edit; RollBack reads only Text.
    ''' </summary>
    Private Structure PickerContent
      Dim Text As String
      Dim Background As System.Drawing.Color
      Dim Foreground As System.Drawing.Color
      Dim ShowPicker As Boolean
      Dim Width As Integer
      Dim Height As Integer
      Dim AllowInput As Boolean
      Public Sub New(ByVal initialText As String)
        Text = initialText
      End Sub
    End Structure

#Region " Custom Events sample "
    'For the control and its methods
    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DoubleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub GotFocusEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LeaveEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LostFocusEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    'For the Mouse Buttons and etc.
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub MouseEnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub MouseHoverEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub MouseLeaveEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub MouseWheelEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary>
    ''' Each delegate matches the picker event of the same kind, with the column passed as sender.
    ''' </summary>
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub pickerEnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

  End Class
End Namespace
