' Hosts a text box over a Windows Forms DataGrid cell as a column style. Edit places and fills the
' box from the bound row and keeps a snapshot for Undo. Commit writes the box text back, storing
' empty text or NullText as DBNull, while Abort puts the snapshot back. The isEditing flag ties
' Edit to Commit and StopEditing, and previousContent carries the snapshot from Edit to Undo.
' Events raised by the box are raised again with the column as sender. Paint draws each cell with
' the column's colours when they are set, and otherwise with the table style's colours.
Namespace FenlaRen
Public Class DataGridTextEditColumn
    Inherits DataGridColumnStyle

#Region "Declarations and options"
    ''' <summary>
    ''' Insets between the cell edge and the box or the drawn text. xMargin is taken from both sides
    ''' of the width, but yMargin is taken only once from the height.
    ''' </summary>
    Private xMargin, yMargin As Integer
    ''' <summary>
    ''' Every event this box raises is handled in the "Sub's" region below and raised again from
    ''' this column.
    ''' </summary>
    Public WithEvents txtBox As TextEdit

    ''' <summary>
    ''' Snapshot of the stored cell text, taken in Edit. Only its Text field is read, and only by
    ''' Undo.
    ''' </summary>
    Private previousContent As TextCellStyle
    Private currentValueStr As String
    ''' <summary>
    ''' Set only at the end of a full Edit and cleared by StopEditing. While it is False, Commit
    ''' writes nothing.
    ''' </summary>
    Private isEditing As Boolean
    ''' <summary>
    ''' Shared by the two halves of Edit: the probing step sets it, and the default-filling loop
    ''' uses it to choose how to look up a column by name.
    ''' </summary>
    Private dataSourceType As String
    ''' <summary>
    ''' While left at its default value, which equals Color.Empty, Paint falls back to the table
    ''' style's background colours. GridForeColor works the same way for the text colour.
    ''' </summary>
    Private GridBackColor As System.Drawing.Color
    Private GridForeColor As System.Drawing.Color
    ''' <summary>
    ''' Read only in GetCellStyle's Extent calculation.
    ''' </summary>
    Private marginScale As Double
#End Region

#Region "Events"

#Region "Click"
    ''' <summary>
    ''' Each event below is raised only by the matching txtBox handler. The box's own event
    ''' arguments are passed on, and the column is the sender.
    ''' </summary>
    Public Event Click(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "GotFocus"
    Public Event GotFocus(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "enter - leave"
    Public Event Leave(ByVal sender As Object, ByVal e As EventArgs)
    Public Event boxEnter(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "lost focus"
    Public Event LostFocus(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#Region "Mouse Events"
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

#End Region

#Region "text changed"
    Public Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region
#Region "Validating"
    Public Event Validated(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
#End Region

#Region "keyboard related "
    Public Event Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)

    Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


    Public Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
#End Region

#Region "size and position"
    Public Event Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs)
    Public Event SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#Region "etc"


    Public Event Move(ByVal sender As Object, ByVal e As EventArgs)
    Public Event RightToLeftChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#End Region

    ''' <summary>
    ''' Built anew by every GetCellStyle call and never stored.
    ''' </summary>
    Private Structure SizedCellStyle
        Dim Extent As Integer
        Dim BackColor As System.Drawing.Color
        Dim ForeColor As System.Drawing.Color
        Dim IsVisible As Boolean
        Dim Width As Integer
        Dim Height As Integer
        Dim IsEnabled As Boolean
        Public Sub New(ByVal initialExtent As Integer)
            Extent = initialExtent


        End Sub

    End Structure
    ''' <summary>
    ''' Used both for the Edit snapshot in previousContent and as the text holder in
    ''' GetPreferredHeight.
    ''' </summary>
    Private Structure TextCellStyle
        Dim Text As String
        Dim BackColor As System.Drawing.Color
        Dim ForeColor As System.Drawing.Color
        Dim IsVisible As Boolean
        Dim Width As Integer
        Dim Height As Integer
        Dim IsEnabled As Boolean
        Public Sub New(ByVal initialText As String)
            Text = initialText


        End Sub

    End Structure

#Region "Properties, you can see both in designer and editor"

    ''' <summary>
    ''' Setting it changes only the colour Paint uses for this column. The box's own colour is left
    ''' alone, and nothing is repainted here.
    ''' </summary>
    Public Overloads Property BackColor() As System.Drawing.Color
        Get

            Return Me.GridBackColor

        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.GridBackColor = Value


        End Set
    End Property
    Public Overloads Property ForeColor() As System.Drawing.Color
        Get

            Return Me.GridForeColor

        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.GridForeColor = Value


        End Set
    End Property

#End Region

#Region "Functions which run only inside this class"

#Region "Sub's"


    ''' <summary>
    ''' Every handler in this region passes one txtBox event on unchanged, except that the sender
    ''' becomes this column.
    ''' </summary>
    Private Sub Click_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.Click
        RaiseEvent Click(Me, e)

    End Sub

    Private Sub DoubleClick_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.DoubleClick
        RaiseEvent DoubleClick(Me, e)


    End Sub


    Private Sub Enter_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.Enter
        RaiseEvent boxEnter(Me, e)


    End Sub

    Private Sub GotFocus_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.GotFocus
        RaiseEvent GotFocus(Me, e)

    End Sub

    Private Sub Leave_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.Leave
        RaiseEvent Leave(Me, e)


    End Sub

    Private Sub LostFocus_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.LostFocus
        RaiseEvent LostFocus(Me, e)


    End Sub

    Private Sub MouseEnter_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.MouseEnter
        RaiseEvent MouseEnter(Me, e)


    End Sub

    Private Sub MouseHover_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.MouseHover
        RaiseEvent MouseHover(Me, e)


    End Sub

    Private Sub MouseLeave_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.MouseLeave
        RaiseEvent MouseLeave(Me, e)


    End Sub

    Private Sub MouseMove_(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtBox.MouseMove
        RaiseEvent MouseMove(Me, e)


    End Sub

    Private Sub MouseDown_(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtBox.MouseDown
        RaiseEvent MouseDown(Me, e)


    End Sub

    Private Sub MouseUp_(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtBox.MouseUp
        RaiseEvent MouseUp(Me, e)


    End Sub

    Private Sub MouseWheel_(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtBox.MouseWheel
        RaiseEvent MouseWheel(Me, e)


    End Sub

    Private Sub TextChanged_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.TextChanged
        RaiseEvent TextChanged(Me, e)


    End Sub

    Private Sub Invalidated_(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles txtBox.Invalidated
        RaiseEvent Invalidated(Me, e)


    End Sub

    Private Sub KeyDown_(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBox.KeyDown
        RaiseEvent KeyDown(Me, e)


    End Sub

    Private Sub KeyPress_(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBox.KeyPress
        RaiseEvent KeyPress(Me, e)


    End Sub

    Private Sub KeyUp_(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBox.KeyUp
        RaiseEvent KeyUp(Me, e)


    End Sub

    Private Sub Layout_(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles txtBox.Layout
        RaiseEvent Layout(Me, e)


    End Sub

    Private Sub SizeChanged_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.SizeChanged
        RaiseEvent SizeChanged(Me, e)


    End Sub
    Private Sub Move_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.Move
        RaiseEvent Move(Me, e)


    End Sub

    Private Sub RightToLeftChanged_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.RightToLeftChanged
        RaiseEvent RightToLeftChanged(Me, e)


    End Sub

    Private Sub Validated_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.Validated
        RaiseEvent Validated(Me, e)


    End Sub

    ''' <summary>
    ''' The same CancelEventArgs object is passed on, so a subscriber that sets Cancel also cancels
    ''' the box's own validation.
    ''' </summary>
    Private Sub Validating_(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBox.Validating
        RaiseEvent Validating(Me, e)


    End Sub
    Private Sub VisibleChanged_(ByVal sender As Object, ByVal e As EventArgs) Handles txtBox.VisibleChanged
        RaiseEvent VisibleChanged(Me, e)


    End Sub

#End Region


#End Region







    ''' <summary>
    ''' Puts the text back, hides the box (moving focus to the grid if the box had it), then clears
    ''' isEditing and repaints. Nothing is written to the data source.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal RowNum As Integer)
        Undo()
        Conceal()
        StopEditing()


    End Sub

    Protected Overrides Function Commit(ByVal DataSource As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer) As Boolean

        ' The box is hidden first, so it ends up hidden whether the write succeeds, fails, or is
        ' skipped.
        Conceal()

        ' A Commit with no full Edit before it, for example on a read-only column, reports success
        ' and leaves the row untouched.
        If (Not isEditing) Then
            Return True
        End If

        Try


            Dim newValue As Object

            newValue = txtBox.Text

            ' With NullText "(null)", a box showing "(null)" stores DBNull, and so does an empty
            ' box. Any other text, including a single space, is stored as that string.
            If NullText.Equals(newValue) Then
                newValue = DBNull.Value
            Else
                If txtBox.Text.Equals(String.Empty) Then
                    newValue = DBNull.Value


                End If
            End If
            ' Conversion to the column's type happens inside this base call. Anything it throws is
            ' caught below.
            SetColumnValueAtRow(DataSource, RowNum, newValue)


        Catch ex As Exception
            ' On failure isEditing stays set and False is returned, so the grid keeps the row in
            ' edit.
            Undo()
            Return False


        End Try
        ' Reached only after the value has been written.
        StopEditing()


        Return True


    End Function


    ''' <summary>
    ''' Hides the box without moving focus, unlike Conceal.
    ''' </summary>
    Protected Overrides Sub ConcedeFocus()


        txtBox.Visible = False


    End Sub

#Region "Functions"

    ''' <summary>
    ''' Extent is derived from the current month's day count. With 31 days and marginScale 0.5,
    ''' CInt((31 + 0.5) * 0.5) = CInt(15.75) = 16. The colours are the column's own, and Paint reads
    ''' only BackColor and ForeColor.
    ''' </summary>
    Private Function GetCellStyle(ByVal userName As String) As SizedCellStyle
        Dim style As SizedCellStyle

        style.Extent = CInt((DateTime.DaysInMonth(Year(Now), Month(Now)) + marginScale) * marginScale)
        style.BackColor = GridBackColor
        style.ForeColor = GridForeColor
        style.IsVisible = True
        style.Width = yMargin
        style.Height = xMargin
        style.IsEnabled = True


        Return style


    End Function

#End Region

    ''' <summary>
    ''' Returns early, leaving isEditing as it was, for a read-only column or grid, an unsupported
    ''' data source, or a unique-constraint error.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal Source As System.Windows.Forms.CurrencyManager, ByVal Rownum As Integer, ByVal Bounds As System.Drawing.Rectangle, ByVal [ReadOnly] As Boolean, ByVal InstantText As String, ByVal CellIsVisible As Boolean)

        ' A read-only column, or a read-only grid or table (the ReadOnly argument), never shows the
        ' box and never sets isEditing.
        If Me.ReadOnly OrElse [ReadOnly] Then


            Exit Sub

        End If

        Dim columnName As String
        Dim UniqueCol As String
        Dim typeOfCol As Type
        Dim defaultValue As Object

        Try
            ' Example: a DataTable source gives "System.Data.DataTable", which becomes
            ' "DataTable". A type from another namespace keeps its full name and goes on to the
            ' probing below.
            dataSourceType = Replace(Me.DataGridTableStyle.DataGrid.DataSource.GetType.ToString, "System.Data.", "")
        Catch fex As FormatException

        End Try
        ' The probes are late-bound calls. Each one tries members that one kind of source has, and
        ' the first that does not throw decides dataSourceType. The order is a DataSet table named
        ' by DataMember, then DataTable, DataView and DataViewManager, and last a DataSet's first
        ' table.
        If (dataSourceType <> "DataSet") And
           (dataSourceType <> "DataTable") And
           (dataSourceType <> "DataView") And
           (dataSourceType <> "DataViewManager") Then


            Try
                typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Tables(Me.DataGridTableStyle.DataGrid.DataMember.ToString).Columns(0).DataType
                dataSourceType = "DataSet"
            Catch ex As Exception
                Try


                    typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Columns(0).DataType
                    dataSourceType = "DataTable"
                Catch ex1 As Exception
                    Try


                        typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Table.Columns(0).DataType
                        dataSourceType = "DataView"
                    Catch ex22 As Exception
                        Try


                            typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.DataSet.Tables(Me.DataGridTableStyle.DataGrid.DataMember.ToString).Columns(0).DataType
                            dataSourceType = "DataViewManager"
                        Catch ex23 As Exception
                            Try


                                typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Tables(0).Columns(0).DataType
                                dataSourceType = "DataSet"
                            Catch ex24 As Exception
                                ' Reached only when every probe throws. The box is never moved or
                                ' shown in that case.
                                System.Windows.Forms.MessageBox.Show("You are using the not eligible DataSource '" & dataSourceType & "' DataType for your DataGrid control!" & vbLf & "You must use System.Data.DataSet or System.Data.DataTable or System.Data.DataView or System.Data.DataViewManager only as a DataSource.", "DataGridColumns .NET assembly", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                                Exit Sub
                            End Try


                        End Try


                    End Try

                End Try


            End Try
        End If
        With txtBox
            .Text = String.Empty
            Dim cellBounds As Rectangle
            cellBounds = Bounds


            ' The box is inset inside the cell: x moves by xMargin, y by yMargin, the width
            ' shrinks by 2*xMargin and the height by yMargin. Example: xMargin 2 and yMargin 1
            ' turn a 100x20 cell at (0,0) into 96x19 at (2,1).
            If CellIsVisible Then
                Bounds.Offset(xMargin, yMargin)
                Bounds.Width -= xMargin * 2
                Bounds.Height -= yMargin


                .Visible = True
                .Bounds = Bounds


            Else
                .Visible = False
                .Bounds = cellBounds


            End If

            .Bounds = Bounds

            Try


                ' A FormatException from reading the value leaves the text empty, as set above.
                .Text = ValueToString(GetColumnValueAtRow(Source, Rownum))
                ' An empty value makes the text pass through a single space and back, so the box
                ' is assigned two different texts even when nothing is stored.
                If .Text = String.Empty Then

                    .Text = " "
                    .Text = String.Empty

                End If

            Catch FEx As FormatException
            End Try
            ' This is captured before InstantText replaces the text, so it holds the stored value,
            ' not the typed one. Undo restores the same snapshot.
            currentValueStr = .Text
            previousContent.Text = .Text

            ' When given, InstantText replaces the loaded text, and SelectAll below selects it.
            If Not InstantText Is Nothing Then


                .Text = InstantText
            End If

            ' The box takes the grid's right-to-left setting again on every edit.
            .RightToLeft = Me.DataGridTableStyle.DataGrid.RightToLeft
            .Focus()
            .SelectAll()
            If .Visible Then


                ' Repaints the full cellBounds rather than the inset rectangle, so the margins
                ' around the box are redrawn too.
                Me.DataGridTableStyle.DataGrid.Invalidate(cellBounds)
            End If

            ' For the supported sources, Current is a DataRowView. Its row stays Detached until it
            ' has been added to its table, which EndCurrentEdit does.
            If Source.Current.Row.RowState = DataRowState.Detached Then

                ' Each pass tries to end the edit. A missing non-null value is filled in and the
                ' loop tries again, until every such column has a value or a unique-constraint
                ' error leaves the sub.
                Do While True
                    Try


                        Source.EndCurrentEdit()
                        Exit Do

                    Catch noNullEx As Data.NoNullAllowedException

                        ' Example: for "Column 'Price' does not allow nulls.", InStr finds the
                        ' first quote at 8. Substring(8) gives "Price' does not allow nulls.", and
                        ' Mid up to the next quote gives "Price".
                        columnName = noNullEx.Message.Substring(InStr(noNullEx.Message, "'"))
                        columnName = Mid(columnName, 1, InStr(columnName, "'") - 1)
                        ' The column type is looked up by the route the probe recorded in
                        ' dataSourceType.
                        If dataSourceType = "DataSet" Then
                            typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Tables(Me.DataGridTableStyle.DataGrid.DataMember.ToString).Columns(columnName).DataType
                        ElseIf dataSourceType = "DataTable" Then
                            typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Columns(columnName).DataType
                        ElseIf dataSourceType = "DataView" Then
                            typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.Table.Columns(columnName).DataType
                        ElseIf dataSourceType = "DataViewManager" Then


                            typeOfCol = Me.DataGridTableStyle.DataGrid.DataSource.DataSet.Tables(Me.DataGridTableStyle.DataGrid.DataMember.ToString).Columns(columnName).DataType

                        End If

                        ' Mid(…, 8) drops the first seven characters, so "System.Int32" becomes
                        ' "Int32". The code returned by DataGridComboBoxColumn.ColumnDataType
                        ' picks which default is used.
                        Select Case DataGridComboBoxColumn.ColumnDataType(Mid(typeOfCol.ToString, 8))
                            Case Is < 2


                                defaultValue = " "

                            Case 2


                                defaultValue = Now()


                            Case 3

                                defaultValue = 0
                            Case 4


                                defaultValue = "Null"
                            Case 5

                                defaultValue = False


                            Case Is > 5
                                defaultValue = "Null"


                        End Select


                        ' Writes straight to the underlying DataRow. The loop then tries
                        ' EndCurrentEdit again.
                        CType(Source.Current, DataRowView).Row.Item(columnName) = defaultValue

                    Catch constraintEx As Data.ConstraintException

                        ' The constraint's column name is cut out between quotes, in the same way
                        ' as for the null case above.
                        UniqueCol = constraintEx.Message.Substring(InStr(constraintEx.Message, "'"))
                        UniqueCol = Mid(UniqueCol, 1, InStr(UniqueCol, "'") - 1)

                        MessageBox.Show("Column '" & UniqueCol & "' is constrained to be unique!", "DataGridColumns .NET assembly", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        ' Leaving here skips re-positioning and leaves isEditing unchanged.
                        Exit Sub

                    End Try
                Loop

                Dim DataGr As System.Windows.Forms.DataGrid


                ' The parent is the grid that SetDataGridInColumn added the box to.
                DataGr = .Parent
                DataGr.Update()
                ' After the row has been added, the current cell is moved to the row's position in
                ' the source, keeping the same column.
                DataGr.CurrentCell = New DataGridCell(Source.Position, DataGr.CurrentCell.ColumnNumber)

            End If
        End With

        isEditing = True
        Exit Sub

    End Sub

    ''' <summary>
    ''' Leaves room for the box plus the top inset.
    ''' </summary>
    Protected Overrides Function GetMinimumHeight() As Integer


        Return Me.txtBox.Height + yMargin


    End Function

    ''' <summary>
    ''' One line height of the box's font for each line of the text, plus the vertical inset. An
    ''' empty value is one line.
    ''' </summary>
    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal Value As Object) As Integer
        Dim curPos As Integer = -1
        Dim lineCount As Integer = 0
        Dim content As TextCellStyle = New TextCellStyle(ValueToString(Value))
        content.BackColor = txtBox.BackColor
        content.ForeColor = txtBox.ForeColor
        content.IsVisible = True
        content.Width = txtBox.Width
        content.Height = txtBox.Height
        content.IsEnabled = True

        ' Example: "a" & NewLine & "b". The first search finds the break at index 1 (count 1), and
        ' the next, starting at index 2, finds none (count 2). With font height 13 and yMargin 1
        ' the result is 27.
        Do
            curPos = content.Text.IndexOf(Environment.NewLine, curPos + 1)
            lineCount += 1


        Loop Until curPos = -1
        Return lineCount * txtBox.Font.Height + yMargin

    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal Value As Object) As System.Drawing.Size

        Dim Size As Size


        ' Example: a measured 40.3 x 13.2 rounds up to 41 x 14. With xMargin 2 and solid grid
        ' lines the width becomes 41 + 4 + 1 = 46, and the height becomes 14 + yMargin.
        Size = System.Drawing.Size.Ceiling(g.MeasureString(ValueToString(Value), _
     Me.DataGridTableStyle.DataGrid.Font))
        Size.Width += (xMargin * 2) + DataGridTableGridLineWidth
        Size.Height += yMargin
        Return Size


    End Function


    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer)
        ' Draws with left-to-right text direction.
        Paint(g, Bounds, Source, RowNum, False)
    End Sub
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal AlignToRight As Boolean)

        Dim txt As String
        Try


            ' If reading the value throws a FormatException, txt keeps its initial Nothing, and
            ' that is what DrawText receives.
            txt = ValueToString(GetColumnValueAtRow(Source, RowNum))


        Catch fex As FormatException


        End Try


        Dim currentGrid As System.Windows.Forms.DataGrid
        currentGrid = txtBox.Parent
        Dim alternatingRow As Boolean = False
        Try
            ' Example: row 3 gives 1.5 - CInt(1.5) = 1.5 - 2 = -0.5, which is True. Row 4 gives 2
            ' - 2 = 0, which is False. Odd rows therefore take AlternatingBackColor.
            alternatingRow = (RowNum / 2 - (CInt(RowNum / 2)) <> 0)


        Catch gex As Exception
        End Try

        ' Selection colours win only when the row is both the current position and selected in the
        ' grid. Because IIf evaluates all its arguments, GetCellStyle runs for every cell painted,
        ' whichever colour is used.
        Dim cellback As Brush = New SolidBrush(IIf((Source.Position = RowNum) And currentGrid.IsSelected(RowNum), Me.DataGridTableStyle.SelectionBackColor, IIf((GetCellStyle(SystemInformation.UserName).BackColor.Equals(System.Drawing.Color.Empty)), IIf(alternatingRow, Me.DataGridTableStyle.AlternatingBackColor, Me.DataGridTableStyle.BackColor), GetCellStyle(SystemInformation.UserName).BackColor)))
        ' The text colour has no alternating variant. An Empty column ForeColor falls back to the
        ' table style's ForeColor.
        Dim cellfore As Brush = New SolidBrush(IIf((Source.Position = RowNum) And currentGrid.IsSelected(RowNum), Me.DataGridTableStyle.SelectionForeColor, IIf((GetCellStyle(SystemInformation.UserName).ForeColor.Equals(System.Drawing.Color.Empty)), Me.DataGridTableStyle.ForeColor, GetCellStyle(SystemInformation.UserName).ForeColor)))

        DrawText(g, Bounds, txt, cellback, cellfore, AlignToRight)
        ' Both brushes are created in this method, so they are disposed here.
        cellback.Dispose()
        cellfore.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the caller's brushes as given and does not dispose them.
    ''' </summary>
    Protected Overloads Sub Paint(ByVal g As System.Drawing.Graphics, ByVal Bounds As System.Drawing.Rectangle, ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal BackBrush As System.Drawing.Brush, ByVal ForeBrush As System.Drawing.Brush, ByVal AlignToRight As Boolean)


        Dim txt As String


        Try


            txt = ValueToString(GetColumnValueAtRow(Source, RowNum))


        Catch fex As FormatException


        End Try
        ' DrawText gets the caller's brushes, which stay the caller's to dispose.
        DrawText(g, Bounds, txt, BackBrush, ForeBrush, AlignToRight)


    End Sub
    ''' <summary>
    ''' Keeps the box a child of whichever grid the column belongs to, taking it out of a previous
    ''' grid first.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal Value As System.Windows.Forms.DataGrid)


        MyBase.SetDataGridInColumn(Value)

        If Not txtBox.Parent Is Value Then


            If Not txtBox.Parent Is Nothing Then

                txtBox.Parent.Controls.Remove(txtBox)


            End If
        End If

        ' When the column leaves its grid, Value is Nothing, so the box ends up with no parent.
        ' The later .Parent lookups in Edit and Paint rely on this parent.
        If Not Value Is Nothing Then


            Value.Controls.Add(txtBox)

        End If

    End Sub
    ''' <summary>
    ''' Refreshes only the box text, without moving or showing the box. InstantText, when given,
    ''' overrides the loaded value.
    ''' </summary>
    Protected Overrides Sub UpdateUI(ByVal Source As System.Windows.Forms.CurrencyManager, ByVal RowNum As Integer, ByVal InstantText As String)


        Try
            txtBox.Text = ValueToString(GetColumnValueAtRow(Source, RowNum))


        Catch fex As FormatException

        End Try
        If Not InstantText Is Nothing Then
            txtBox.Text = InstantText

        End If


    End Sub
#Region "private functions"


#Region "Readonly Properties"

    ''' <summary>
    ''' Adds one pixel to GetPreferredSize's width when the grid lines are solid.
    ''' </summary>
    Private ReadOnly Property DataGridTableGridLineWidth() As Integer
        Get

            If Me.DataGridTableStyle.GridLineStyle = DataGridLineStyle.Solid Then


                Return 1


            Else

                Return 0

            End If


        End Get

    End Property

#End Region


#Region "Functions"

    Private Sub StopEditing()
        isEditing = False
        ' Repaints the column, so Paint redraws the cell now that the box is gone.
        Invalidate()

    End Sub


    ''' <summary>
    ''' The reverse of Commit's mapping: DBNull shows as NullText, and Commit turns NullText back
    ''' into DBNull.
    ''' </summary>
    Private Function ValueToString(ByVal valueIn As Object) As String


        If valueIn Is DBNull.Value Then

            Return NullText


        Else

            If Not valueIn Is Nothing Then

                Return valueIn.ToString


            Else


                Return String.Empty

            End If

        End If


    End Function

    Private Sub Conceal()


        ' Focus goes to the grid before the box is hidden, so the grid holds focus afterwards.
        If txtBox.Focused Then

            Me.DataGridTableStyle.DataGrid.Focus()

        End If


        txtBox.Visible = False

    End Sub

    Private Sub Undo()

        ' Restores the text captured by the last Edit, before any InstantText was applied.
        txtBox.Text = previousContent.Text

    End Sub

    Private Sub DrawText(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal txt As String, ByVal back As Brush, ByVal fore As Brush, ByVal alignToRight As Boolean)

        Dim format As StringFormat
        format = New StringFormat
        ' Only the text direction changes here. Horizontal placement comes from the Alignment
        ' switch below.
        If alignToRight Then format.FormatFlags = StringFormatFlags.DirectionRightToLeft
        Select Case Alignment

            Case HorizontalAlignment.Left

                format.Alignment = StringAlignment.Near

            Case HorizontalAlignment.Right

                format.Alignment = StringAlignment.Far

            Case HorizontalAlignment.Center

                format.Alignment = StringAlignment.Center

        End Select
        ' NoWrap is ORed in, so a right-to-left flag set above is kept.
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
        ' The whole cell is filled before the text rectangle moves down by yMargin, so the top
        ' inset is painted in the background colour too.
        g.FillRectangle(back, bounds)
        bounds.Offset(0, yMargin)
        bounds.Height -= yMargin
        Dim textRect As RectangleF = bounds
        g.DrawString(txt, DataGridTableStyle.DataGrid.Font, fore, textRect, format)
        ' The StringFormat is created per call and disposed here.
        format.Dispose()

    End Sub
#End Region


#End Region


End Class
End Namespace
