' Turns navigation keys pressed while a DataGrid cell is being edited into moves to another cell.
' ProcessKeyPreview acts only while EditBox.forNavigation is True: it calls Finalize and records
' the move as a string in currentDirection. onFinalizeJump later reads that string, works out the
' target from the parent grid's current cell, moves there and clears it. Both methods treat
' Me.Parent as a DataGrid, and atBoundary carries state between presses of the caret keys.
Namespace FenlaRen
Public Class NumericBox
    Private Shared Members As New ArrayList
    ''' <summary>
    ''' Pending move, empty when there is none; onFinalizeJump resets it after acting on it.
    ''' </summary>
    Dim currentDirection As String = ""
    ''' <summary>
    ''' Set when Left, Right, Home or End finds the caret already at that edge of the text; the next
    ''' press of any of these four clears it.
    ''' </summary>
    Dim atBoundary As Boolean = False

    ''' <summary>
    ''' Always returns False, so every key still gets its normal handling; this method only records
    ''' where to go.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
        Try

            If EditBox.forNavigation = True Then

                Select Case m.WParam.ToInt32
                    Case Keys.Enter
                        Finalize()
                        Dim dg As DataGrid = Me.Parent
                        Dim c As DataGridCell = dg.CurrentCell
                        ' Enter moves right except from the last visible column: with 4 visible
                        ' columns, column 3 gives 3 + 1 = 4, and the move is down instead.
                        If c.ColumnNumber + 1 <> dg.VisibleColumnCount Then
                            currentDirection = "RIGHT"
                        Else
                            currentDirection = "DOWN"
                        End If

                    Case Keys.Escape
                        Finalize()
                        ' Escape calls Finalize but leaves no pending move.
                        currentDirection = ""
                    Case Keys.PageUp
                        Dim dg As DataGrid = Me.Parent
                        ' No page-up is recorded from row 0; PageDown records its move without a
                        ' row check.
                        If dg.CurrentRowIndex > 0 Then
                            Finalize()
                            currentDirection = "PGUP"
                        End If
                    Case Keys.PageDown
                        Finalize()
                        currentDirection = "PGDN"

                    Case Keys.End
                        ' Left, Right, Home and End need two presses at the edge of the text. The
                        ' first press at the boundary sets atBoundary, and the next one leaves
                        ' the cell.
                        If atBoundary = True Then
                            Dim dg As DataGrid = Me.Parent
                            Dim c As DataGridCell = dg.CurrentCell
                            ' The second End leaves only if the caret is still at the end and the
                            ' cell is not in the last visible column; the flag resets either way.
                            If c.ColumnNumber + 1 <> dg.VisibleColumnCount And EditBox.SelectionStart >= EditBox.TextLength Then
                                Finalize()
                                currentDirection = "END"
                            End If
                            atBoundary = False

                        ElseIf EditBox.SelectionStart >= EditBox.TextLength Then
                            atBoundary = True
                        End If

                    Case Keys.Home
                        If atBoundary = True Then
                            Dim dg As DataGrid = Me.Parent
                            Dim c As DataGridCell = dg.CurrentCell
                            ' Home and Left leave only from a column above 0 with the caret at
                            ' position 0.
                            If c.ColumnNumber > 0 And EditBox.SelectionStart = 0 Then
                                Finalize()
                                currentDirection = "HOME"
                            End If
                            atBoundary = False
                        Else
                            If EditBox.SelectionStart = 0 Then
                                atBoundary = True
                            End If
                        End If

                    Case Keys.Left
                        If atBoundary Then
                            Dim dg As DataGrid = Me.Parent
                            Dim c As DataGridCell = dg.CurrentCell
                            If c.ColumnNumber > 0 And EditBox.SelectionStart = 0 Then
                                Finalize()
                                currentDirection = "LEFT"
                            End If
                            atBoundary = False
                        Else
                            If EditBox.SelectionStart = 0 Then
                                atBoundary = True
                            End If
                        End If

                    Case Keys.Up
                        Dim dg As DataGrid = Me.Parent
                        If dg.CurrentRowIndex > 0 Then
                            Finalize()
                            currentDirection = "UP"
                        End If

                    Case Keys.Right
                        If atBoundary Then
                            If EditBox.SelectionStart >= EditBox.TextLength Then
                                Finalize()
                                currentDirection = "RIGHT"
                            End If
                            atBoundary = False
                        Else
                            If EditBox.SelectionStart >= EditBox.TextLength Then
                                atBoundary = True
                            End If
                        End If

                    Case Keys.Down
                        Finalize()
                        currentDirection = "DOWN"
                End Select
            End If
            ' Set True again after each previewed message, whatever the branch above did.
            EditBox.forNavigation = True

        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Row moves shift the current row by 1 or by VisibleRowCount, End and Home jump to the last
    ''' visible or the first column, and Left and Right are sent as Shift+Tab and Tab keystrokes.
    ''' For example, PGDN from row 5 with 20 visible rows targets row 25 in the same column.
    ''' </summary>
    Private Sub onFinalizeJump(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If currentDirection <> "" Then
                Dim newCol As Integer, newRow As Integer, DG As DataGrid
                DG = Me.Parent
                newRow = DG.CurrentRowIndex
                Dim c As DataGridCell = DG.CurrentCell
                newCol = c.ColumnNumber


                Select Case currentDirection
                    Case "PGUP"
                        ' The target row is not bounded here; any limit comes from the grid's
                        ' CurrentCell setter.
                        newRow -= DG.VisibleRowCount
                    Case "PGDN"
                        newRow += DG.VisibleRowCount
                    Case "END"
                        newCol = DG.VisibleColumnCount - 1
                    Case "HOME"
                        newCol = 0
                    Case "LEFT"
                        ' Sideways moves leave through SendKeys and exit before the CurrentCell
                        ' assignment below.
                        SendKeys.Send("+{TAB}")
                        currentDirection = ""
                        Exit Sub
                    Case "UP"
                        newRow -= 1
                    Case "RIGHT"
                        SendKeys.Send("{TAB}")
                        currentDirection = ""
                        Exit Sub
                    Case "DOWN"
                        newRow += 1
                End Select

                DG.CurrentCell = New DataGridCell(newRow, newCol)
                ' Clearing the direction makes later calls do nothing until a new key is recorded.
                DG.Refresh()
                currentDirection = ""
            End If
        Catch ex As Exception
        End Try

    End Sub


End Class
End Namespace
