' Lets a date/time editor hosted inside a DataGrid move the grid's current cell from the keyboard,
' and toggles an AM/PM button. ProcessKeyPreview reads each key, records the wanted move as a text
' token in pendingMove and calls Finalize. EndEdit later reads that token, moves the cell and
' clears the token, so a move happens only when EndEdit runs after a key has set it. Both methods
' cast the parent to DataGrid and ignore any exception, so a parent that is not a grid just
' produces no move.
Namespace FenlaRen
Partial Public Class DateTimeBox

    Private Shared sharedItems As New ArrayList
    ''' <summary>
    ''' Move token such as "UP", "PGDN" or "LEFT", set by ProcessKeyPreview and cleared by EndEdit;
    ''' an empty string means no move is pending.
    ''' </summary>
    Dim pendingMove As String
    ''' <summary>
    ''' Set by the first Home, End, Left or Right press made at the matching edge of the text, so a
    ''' second press is needed before the cell changes.
    ''' </summary>
    Dim atBoundary As Boolean

    Private Sub AMPM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AMPM.Click

        AMPM.Text = IIf(AMPM.Text = "AM", "PM", "AM")

    End Sub

    ''' <summary>
    ''' The function returns False on every path, including Exit Function, so the key still reaches
    ''' the editor after the move is recorded.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean


        Try
            If DateTimeInput.forNavigation Then
                Select Case m.WParam.ToInt32
                    Case Keys.Enter
                        Me.Finalize()
                        Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                        Dim dgCell As DataGridCell = dg.CurrentCell
                        ' On the last visible column, Enter moves down a row; on any other column
                        ' it moves right.
                        If dgCell.ColumnNumber + 1 = dg.VisibleColumnCount Then
                            pendingMove = "DOWN"
                        Else
                            pendingMove = "RIGHT"
                        End If

                        Exit Function
                    Case Keys.Escape
                        Me.Finalize()
                        pendingMove = ""
                        Exit Function
                    Case Keys.PageUp
                        ' PageUp and Up are recorded only below the first row; on row 0 nothing is
                        ' queued.
                        Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                        If dg.CurrentRowIndex > 0 Then
                            Me.Finalize()
                            pendingMove = "PGUP"
                            Exit Function
                        End If
                    ' PageDown and Down do not exit early, so they still reach the forNavigation
                    ' assignment below.
                    Case Keys.PageDown
                        Me.Finalize()
                        pendingMove = "PGDN"
                    Case Keys.End
                        ' The first End with the caret at the end of the text only arms
                        ' atBoundary. The second End moves the cell, but only when it is not
                        ' already on the last visible column.
                        If atBoundary Then
                            Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                            Dim dgCell As DataGridCell = dg.CurrentCell
                            ' And evaluates both operands, so CurrentCell and the caret are both
                            ' read even when the first test fails.
                            If dgCell.ColumnNumber + 1 <> dg.VisibleColumnCount And DateTimeInput.SelectionStart >= DateTimeInput.TextLength Then
                                Me.Finalize()
                                pendingMove = "END"
                                atBoundary = False
                                Exit Function
                            End If
                        Else
                            If DateTimeInput.SelectionStart >= DateTimeInput.TextLength Then
                                atBoundary = True
                            End If

                        End If
                    Case Keys.Home
                        If atBoundary Then
                            Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                            Dim dgCell As DataGridCell = dg.CurrentCell
                            If dgCell.ColumnNumber > 0 And DateTimeInput.SelectionStart = 0 Then
                                Me.Finalize()
                                pendingMove = "HOME"
                                atBoundary = False
                                Exit Function
                            End If
                        Else
                            If DateTimeInput.SelectionStart = 0 Then
                                atBoundary = True
                            End If

                        End If
                    Case Keys.Left
                        ' Unlike Home and End, a second Left that cannot move clears atBoundary,
                        ' so the two presses must be made again.
                        If atBoundary Then
                            Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                            Dim dgCell As DataGridCell = dg.CurrentCell

                            If dgCell.ColumnNumber > 0 And DateTimeInput.SelectionStart = 0 Then
                                Me.Finalize()
                                pendingMove = "LEFT"
                                Exit Function
                            End If
                            atBoundary = False

                        Else
                            If DateTimeInput.SelectionStart = 0 Then
                                atBoundary = True
                            End If
                        End If
                    Case Keys.Up
                        Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                        If dg.CurrentRowIndex > 0 Then
                            Me.Finalize()
                            pendingMove = "UP"
                            Exit Function
                        End If

                    Case Keys.Right
                        ' Right checks only the caret, not the column, so it is recorded even on
                        ' the last column.
                        If atBoundary Then
                            If DateTimeInput.SelectionStart >= DateTimeInput.TextLength Then
                                Me.Finalize()
                                pendingMove = "RIGHT"
                                Exit Function
                            End If
                            atBoundary = False
                        Else
                            If DateTimeInput.SelectionStart >= DateTimeInput.TextLength Then
                                atBoundary = True
                            End If
                        End If

                    Case Keys.Down
                        Me.Finalize()
                        pendingMove = "DOWN"

                End Select
            End If
            ' This runs after every handled key, so navigation is on for later keys even if it was
            ' off for this one.
            DateTimeInput.forNavigation = True
        Catch ex As Exception
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Applies and then clears pendingMove. Row moves change the row index: PGDN from row 3 with 10
    ''' visible rows gives row 13, and UP from row 4 gives row 3.
    ''' </summary>
    Private Sub EndEdit(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If pendingMove <> "" Then
                Dim dg As DataGrid = CType(Me.Parent, DataGrid)
                Dim row As Integer = dg.CurrentRowIndex
                Dim dgCell As DataGridCell = dg.CurrentCell
                Dim col As Integer = dgCell.ColumnNumber
                Select Case pendingMove
                    Case "PGUP"
                        row -= dg.VisibleRowCount
                    Case "PGDN"
                        row += dg.VisibleRowCount
                    Case "END"
                        col = dg.VisibleColumnCount - 1
                    Case "HOME"
                        col = 0
                    Case "LEFT"
                        ' Left and Right send Shift+Tab and Tab keystrokes instead of setting
                        ' CurrentCell, then clear the token and return early.
                        SendKeys.Send("+{TAB}")
                        pendingMove = ""
                        Exit Sub
                    Case "UP"
                        row -= 1
                    Case "RIGHT"
                        SendKeys.Send("{TAB}")
                        pendingMove = ""
                        Exit Sub
                    Case "DOWN"
                        row += 1
                End Select
                ' Assigning a new DataGridCell is what moves the focus; the token is cleared only
                ' after this succeeds.
                dg.CurrentCell = New DataGridCell(row, col)
                dg.Refresh()
                pendingMove = ""
            End If
        Catch ex As Exception
        End Try
    End Sub


End Class

End Namespace
