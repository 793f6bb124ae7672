' Edits the grid display defaults kept in AppDefaults. On Load, InitControls fills the combo boxes
' from DataGridView enum values and copies each stored default into its control; OK copies the
' controls back and sets Changed, while Cancel simply closes. Not every write waits for OK: the
' two auto-size combo handlers, the font button and Reset each write AppDefaults at once. The
' auto-size handlers also lock the matching resize check box, so code that sets a combo's Text
' must run before that check box is loaded from AppDefaults.
Namespace FenlaRen
Public Class frmDGVOptions
    ''' <summary>
    ''' Set to True only by btnOk_Click, and only when every write there finished without an
    ''' exception; nothing in this class sets it back to False.
    ''' </summary>
    Public Changed As Boolean
    ''' <summary>
    ''' Converts between Color values and the strings AppDefaults stores them as.
    ''' </summary>
    Private pri_VariousFunctions As GlobFunctions
    Private Shared col_Options As New ArrayList

    Private Sub InitControls(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Dim modeList() As DataGridViewEditMode
        Dim borderList() As DataGridViewCellBorderStyle

        ' Any exception leaves the remaining controls unset, and is shown.
        Try
            btnAltBackColor.BackColor = pri_VariousFunctions.StringToColor(AppDefaults.GridAlternatingBackColor, False)
            chbAlter.Checked = AppDefaults.UseAlternatingRowColor
            btnAltBackColor.Enabled = AppDefaults.UseAlternatingRowColor

            'Grid Edit Mode
            modeList = System.Enum.GetValues(GetType(DataGridViewEditMode))

            ' Names are added as strings rather than bound through DataSource, so single entries
            ' can be removed from the list below.
            For Each mode As DataGridViewEditMode In modeList
                cbx1.Items.Add(mode.ToString)
            Next
            ' GetValues returns values in ascending order, so this drops the highest
            ' DataGridViewEditMode, EditProgrammatically, from the choices.
            cbx1.Items.RemoveAt(cbx1.Items.Count - 1)
            cbx1.Text = AppDefaults.CellEditTrigger

            'Grid Auto Size Rows Mode
            cbx2.DataSource = System.Enum.GetValues(GetType(DataGridViewAutoSizeRowsMode))
            ' Setting Text fires AutosizeRowsMode_Changed, which may clear
            ' AppDefaults.AllowUserToResizeRows. chb3 is loaded from it further down, so this must come
            ' first.
            cbx2.Text = AppDefaults.AutoSizeRowsMode

            'Grid Cell Border Style
            borderList = System.Enum.GetValues(GetType(DataGridViewCellBorderStyle))

            For Each border As DataGridViewCellBorderStyle In borderList
                cbx3.Items.Add(border.ToString)
            Next
            ' Index 0 is Custom, the lowest DataGridViewCellBorderStyle value, so it cannot be
            ' picked.
            cbx3.Items.RemoveAt(0)
            cbx3.Text = AppDefaults.BorderStyle

            'Grid Selection Mode
            cbx5.DataSource = System.Enum.GetValues(GetType(DataGridViewSelectionMode))
            cbx5.Text = AppDefaults.RowSelectionStyle

            'Grid Auto Size Columns Mode
            cbx6.DataSource = System.Enum.GetValues(GetType(DataGridViewAutoSizeColumnsMode))
            ' Same ordering as cbx2: cbx6_SelectedIndexChanged may clear AllowUserToResizeColumns before
            ' chb2 reads it.
            cbx6.Text = AppDefaults.AutoSizeColumnsMode

            'Wrap Text in Row Cells
            chb1.Checked = AppDefaults.WrapCellText

            'Allow To Resize Columns
            chb2.Checked = AppDefaults.AllowUserToResizeColumns

            'Allow To Resize Rows
            chb3.Checked = AppDefaults.AllowUserToResizeRows
        Catch ex As Exception
            ' Shows the failure with the form's caption as the title; the form stays open with
            ' whatever controls were already filled.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnOk.Click
        ' Writes go in order; if one throws, the rest are skipped, Changed stays False and the
        ' form still closes, leaving the earlier writes in AppDefaults.
        Try
            AppDefaults.GridAlternatingBackColor = pri_VariousFunctions.ColorToString(btnAltBackColor.BackColor)
            AppDefaults.UseAlternatingRowColor = chbAlter.Checked
            btnAltBackColor.Enabled = AppDefaults.UseAlternatingRowColor

            AppDefaults.CellEditTrigger = cbx1.Text
            AppDefaults.AutoSizeRowsMode = cbx2.Text
            AppDefaults.BorderStyle = cbx3.Text
            AppDefaults.RowSelectionStyle = cbx5.Text
            AppDefaults.AutoSizeColumnsMode = cbx6.Text

            AppDefaults.WrapCellText = chb1.Checked
            AppDefaults.AllowUserToResizeColumns = chb2.Checked
            AppDefaults.AllowUserToResizeRows = chb3.Checked

            Me.Changed = True
        Catch ex As Exception

        End Try

        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnHelp.Click
        Dim hs As New HelpSystem

        hs.Activate("")
    End Sub

    Private Sub chbAlter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles chbAlter.CheckedChanged
        ' Only toggles the colour button; the flag itself reaches AppDefaults on OK or Reset.
        btnAltBackColor.Enabled = chbAlter.Checked
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnReset.Click
        Try
            ' Reset writes AppDefaults straight away, so pressing Cancel afterwards keeps the
            ' reset values.
            btnAltBackColor.BackColor = pri_VariousFunctions.StringToColor("-2894893", False)
            chbAlter.Checked = True

            AppDefaults.GridAlternatingBackColor = "-2894893"
            AppDefaults.UseAlternatingRowColor = True
            AppDefaults.TooltipFontFamily = "Tahoma"
            AppDefaults.TooltipFontStyle = "Regular"
            AppDefaults.TooltipFontSize = "8"
            AppDefaults.CellEditTrigger = "EditOnEnter"
            AppDefaults.AutoSizeRowsMode = "DisplayedCellsExceptHeaders"
            AppDefaults.BorderStyle = "SunkenVertical"
            AppDefaults.AllowUserToResizeRows = True
            AppDefaults.RowSelectionStyle = "FullRowSelect"
            AppDefaults.WrapCellText = True
            AppDefaults.AutoSizeColumnsMode = "AllCellsExceptHeader"
            AppDefaults.AllowUserToResizeColumns = True

            ' Reloads every control from the values just written, in the same
            ' combo-before-checkbox order as InitControls.
            btnAltBackColor.BackColor = pri_VariousFunctions.StringToColor(AppDefaults.GridAlternatingBackColor, False)
            chbAlter.Checked = AppDefaults.UseAlternatingRowColor
            btnAltBackColor.Enabled = AppDefaults.UseAlternatingRowColor
            ' Binding cbx1 and cbx3 to the full enum lists brings back the entries removed at
            ' load, EditProgrammatically and Custom.
            cbx1.DataSource = System.Enum.GetValues(GetType(DataGridViewEditMode))
            cbx1.Text = AppDefaults.CellEditTrigger
            cbx2.DataSource = System.Enum.GetValues(GetType(DataGridViewAutoSizeRowsMode))
            ' This fires AutosizeRowsMode_Changed; DisplayedCellsExceptHeaders is not None, so
            ' AllowUserToResizeRows is overwritten to False just after being set True above, and
            ' chb3 loads unchecked and disabled.
            cbx2.Text = AppDefaults.AutoSizeRowsMode
            cbx3.DataSource = System.Enum.GetValues(GetType(DataGridViewCellBorderStyle))
            cbx3.Text = AppDefaults.BorderStyle
            cbx5.DataSource = System.Enum.GetValues(GetType(DataGridViewSelectionMode))
            cbx5.Text = AppDefaults.RowSelectionStyle
            cbx6.DataSource = System.Enum.GetValues(GetType(DataGridViewAutoSizeColumnsMode))
            ' AllCellsExceptHeader lies in the range cbx6_SelectedIndexChanged locks, so
            ' AllowUserToResizeColumns likewise ends False and chb2 loads unchecked.
            cbx6.Text = AppDefaults.AutoSizeColumnsMode

            chb1.Checked = AppDefaults.WrapCellText
            chb2.Checked = AppDefaults.AllowUserToResizeColumns
            chb3.Checked = AppDefaults.AllowUserToResizeRows
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAltBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnAltBackColor.Click
        Try
            ' sender is read late-bound; it is the colour button, whose BackColor seeds the dialog
            ' so the current choice is preselected.
            ColorDialog1.Color = DirectCast(sender.BackColor, System.Drawing.Color)
            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen colour lives only on the button until btnOk_Click converts it into
                ' AppDefaults.
                sender.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnFont.Click
        Dim dv As DBTreeView

        Try
            dv = New DBTreeView
            With FontDialog1
                ' The font is built from the stored strings, with the size string passed through
                ' CInt to whole points.
                .Font = New Font(AppDefaults.TooltipFontFamily, CInt(AppDefaults.TooltipFontSize), dv.FontValue(AppDefaults.TooltipFontStyle))

                ' The dialog result is not checked; on Cancel the Font still holds the value set
                ' above, so the stored strings are written back unchanged apart from size
                ' rounding.
                .ShowDialog()
                ' These writes reach AppDefaults immediately, not on OK.
                AppDefaults.TooltipFontFamily = .Font.Name
                AppDefaults.TooltipFontStyle = .Font.Style.ToString
                ' CInt rounds the point size, so a chosen 9.75-point font is stored as "10".
                AppDefaults.TooltipFontSize = CStr(CInt(.Font.Size))
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AutosizeRowsMode_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cbx2.SelectedIndexChanged
        Try
            ' Index 0 is None, the lowest DataGridViewAutoSizeRowsMode value. Any other mode locks
            ' row resizing off and writes AllowUserToResizeRows straight to AppDefaults, so Cancel does
            ' not undo it. No selection (-1) re-enables the box.
            If cbx2.SelectedIndex > 0 Then
                chb3.Checked = False
                chb3.Enabled = False
                AppDefaults.AllowUserToResizeRows = False
            Else
                ' Re-enabling does not re-check the box or restore
                ' AppDefaults.AllowUserToResizeRows; the user has to tick it again and press OK.
                chb3.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbx6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cbx6.SelectedIndexChanged
        Try
            ' In GetValues order, DataGridViewAutoSizeColumnsMode runs from None (0) to Fill (6).
            ' Indices 1 to 5 are the sizing modes, and they lock column resizing off and write
            ' AllowUserToResizeColumns at once.
            If (cbx6.SelectedIndex > 0) And (cbx6.SelectedIndex < 6) Then
                chb2.Checked = False
                chb2.Enabled = False
                AppDefaults.AllowUserToResizeColumns = False
            Else
                ' As with rows, the box is only enabled; the earlier False stays in AppDefaults
                ' until OK writes chb2's state.
                chb2.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
