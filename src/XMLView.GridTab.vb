Imports System.Drawing.Printing

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

#Region "Grid tab"

    ''' <summary>
    ''' The first character of the script's next printed page.
    ''' </summary>
    Private scriptPrintFrom As Integer

    ''' <summary>
    ''' The table whose rows the grid shows, or Nothing while it shows the list of tables.
    ''' </summary>
    Private Function CurrentTable() As DataTable
        If DGXML.DataSource Is Nothing Then Return Nothing
        Dim view As DataView = TryCast(CType(DGXML.BindingContext(DGXML.DataSource, DGXML.DataMember), CurrencyManager).List, DataView)
        If view Is Nothing Then Return Nothing
        Return view.Table
    End Function

    ''' <summary>
    ''' The Rows label follows the list the grid shows, and the table tools are on while it shows a
    ''' table. Mono's DataGrid raises no Navigate; it raises DataSourceChanged on each move.
    ''' </summary>
    Private Sub GridNavigate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGXML.Navigate, DGXML.DataSourceChanged
        Try
            Dim tbl As DataTable = CurrentTable()
            If tbl Is Nothing Then
                lblRowsCount.Text = StringConstants.strRowsCountPrefix & XMLTrVw.DataSetRecordsCount(ds)
            Else
                lblRowsCount.Text = StringConstants.strRowsCountPrefix & DGXML.BindingContext(DGXML.DataSource, DGXML.DataMember).Count
            End If
            Dim onOff As String = IIf(tbl Is Nothing, "", "1")
            btnTblDesign.Tag = onOff : btnPrintGrid.Tag = onOff : btnFilter.Tag = onOff
            btnFontGrid.Tag = onOff : btnConvert.Tag = onOff : btnDropdn.Tag = onOff
            btnTblDesign.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifTblDesign0, EmbeddedImages.gifTblDesign))
            btnPrintGrid.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifPrint0, EmbeddedImages.gifPrint))
            btnFilter.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifFilter0, EmbeddedImages.gifFilter))
            btnFontGrid.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifFont0, EmbeddedImages.gifFont))
            btnConvert.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifConvert0, EmbeddedImages.gifConvert))
            btnDropdn.Image = EmbeddedImages.StringImage(IIf(tbl Is Nothing, EmbeddedImages.gifDropdn0, EmbeddedImages.gifDropdn))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mono's DataGrid follows a link only from a cell, and the list of tables has none: a click on
    ''' a table's name there shows that table. The names fill the bottom of the row, one a line.
    ''' </summary>
    Private Sub GridTableLinkClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DGXML.MouseUp
        ' HitTest at x = 1 finds the row from the click's height alone, whichever column was
        ' clicked. It goes on only while the grid shows the list of tables (CurrentTable is
        ' Nothing), a data set is loaded and the clicked row is expanded.
        Dim row As Integer = DGXML.HitTest(1, e.Y).Row
        If row < 0 OrElse ds Is Nothing OrElse CurrentTable() IsNot Nothing OrElse Not DGXML.IsExpanded(row) Then Exit Sub
        ' Moves down one pixel at a time until the hit row changes, so bottom ends as the first
        ' pixel below the clicked row.
        Dim bottom As Integer = e.Y
        While DGXML.HitTest(1, bottom).Row = row
            bottom += 1
        End While
        ' The names are stacked one per font height, with the last table on the bottom line, so
        ' the number of whole lines between the click and the row's bottom counts back from the
        ' last table. With 3 tables, Font.Height 13 and bottom 100, a click at y 80 gives (100 - 1
        ' - 80) \ 13 = 1 and i = 3 - 1 - 1 = 1, the second table. A click at y 95 gives 0 and the
        ' last table. A click above the first name makes i negative and is ignored.
        Dim i As Integer = ds.Tables.Count - 1 - (bottom - 1 - e.Y) \ DGXML.Font.Height
        If i >= 0 Then DGXML.NavigateTo(row, ds.Tables(i).TableName)
    End Sub

    ''' <summary>
    ''' The tool panel is opened and closed by the two strips; the hover handlers below only swap
    ''' their images.
    ''' </summary>
    Private Sub ToolBarOpenClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbToolBar.Click
        pnlToolBar.Visible = True
    End Sub
    Private Sub ToolBarCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbClose.Click
        pnlToolBar.Visible = False
    End Sub

    Private Sub ToolBarOpenHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbToolBar.MouseEnter
        pcbToolBar.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDTOtool1)
    End Sub
    Private Sub ToolBarOpenHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbToolBar.MouseLeave
        pcbToolBar.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDTOtool2)
    End Sub
    Private Sub ToolBarCloseHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbClose.MouseEnter
        pcbClose.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDTOtool3)
    End Sub
    Private Sub ToolBarCloseHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbClose.MouseLeave
        pcbClose.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDTOtool4)
    End Sub
    Private Sub NewTableHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTbl.MouseEnter
        btnNewTbl.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewTbl1)
    End Sub
    Private Sub NewTableHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTbl.MouseLeave
        btnNewTbl.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewTbl)
    End Sub
    ''' <summary>
    ''' Hover images change only while Tag is "1", so a tool that is off keeps its greyed image when
    ''' the mouse passes over it.
    ''' </summary>
    Private Sub FilterHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFilter.MouseEnter
        If btnFilter.Tag = "1" Then btnFilter.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFilter1)
    End Sub
    Private Sub FilterHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFilter.MouseLeave
        If btnFilter.Tag = "1" Then btnFilter.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFilter)
    End Sub
    Private Sub TableDesignHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTblDesign.MouseEnter
        If btnTblDesign.Tag = "1" Then btnTblDesign.Image = EmbeddedImages.StringImage(EmbeddedImages.gifTblDesign1)
    End Sub
    Private Sub TableDesignHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTblDesign.MouseLeave
        If btnTblDesign.Tag = "1" Then btnTblDesign.Image = EmbeddedImages.StringImage(EmbeddedImages.gifTblDesign)
    End Sub
    Private Sub PrintGridHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintGrid.MouseEnter
        If btnPrintGrid.Tag = "1" Then btnPrintGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPrint1)
    End Sub
    Private Sub PrintGridHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintGrid.MouseLeave
        If btnPrintGrid.Tag = "1" Then btnPrintGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPrint)
    End Sub
    Private Sub FontGridHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFontGrid.MouseEnter
        If btnFontGrid.Tag = "1" Then btnFontGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont1)
    End Sub
    Private Sub FontGridHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFontGrid.MouseLeave
        If btnFontGrid.Tag = "1" Then btnFontGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
    End Sub
    Private Sub ConvertHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvert.MouseEnter
        If btnConvert.Tag = "1" Then btnConvert.Image = EmbeddedImages.StringImage(EmbeddedImages.gifConvert1)
    End Sub
    Private Sub ConvertHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvert.MouseLeave
        If btnConvert.Tag = "1" Then btnConvert.Image = EmbeddedImages.StringImage(EmbeddedImages.gifConvert)
    End Sub
    Private Sub DropdownHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDropdn.MouseEnter
        If btnDropdn.Tag = "1" Then btnDropdn.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDropdn1)
    End Sub
    Private Sub DropdownHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDropdn.MouseLeave
        If btnDropdn.Tag = "1" Then btnDropdn.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDropdn)
    End Sub

    ''' <summary>
    ''' Edits the grid's current column in frmColumns: name, mapping type and default value.
    ''' </summary>
    Private Sub TableDesignClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTblDesign.Click, MenuGridDesign.Click
        ' A click on a greyed button is ignored. The menu item goes on and relies on the
        ' CurrentTable check instead.
        If sender Is btnTblDesign AndAlso btnTblDesign.Tag <> "1" Then Exit Sub
        Dim tbl As DataTable = CurrentTable()
        If tbl Is Nothing Then Exit Sub
        ' The grid shows the columns that are not hidden, in the table's order.
        Dim col As DataColumn = Nothing
        Dim shown As Integer = -1
        ' Maps the grid's column number to a table column by counting only non-hidden columns. For
        ' columns A (Hidden), B and C, grid column 1 skips A and lands on C with shown = 1.
        For Each c As DataColumn In tbl.Columns
            If c.ColumnMapping <> MappingType.Hidden Then shown += 1
            If shown = DGXML.CurrentCell.ColumnNumber Then col = c : Exit For
        Next
        If col Is Nothing Then Exit Sub
        Dim frm As New frmColumns
        frm.Label1.Text = tbl.TableName
        frm.TextBox1.Text = col.ColumnName
        frm.ComboBox1.Text = col.ColumnMapping.ToString
        frm.txbxValue.Text = col.DefaultValue.ToString
        ' Result is read after the dialog closes. The edits are applied only if it is still True
        ' then.
        frm.Result = True
        frm.ShowDialog()
        If Not frm.Result Then Exit Sub
        ' If the rename succeeds and a later step throws, the new name stays, the error is shown,
        ' and the grid is still refreshed below.
        Try
            col.ColumnName = frm.TextBox1.Text
            ' Enum.Parse throws when the combo text names no MappingType, and the Catch reports
            ' it.
            col.ColumnMapping = [Enum].Parse(GetType(MappingType), frm.ComboBox1.Text)
            ' The default is assigned only when its text changed, so an untouched field leaves the
            ' existing default value and its type alone.
            If frm.txbxValue.Text <> col.DefaultValue.ToString Then col.DefaultValue = frm.txbxValue.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Table Design", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Rebinds at the same member, so the grid, tree and script show the edited column.
        GridDataChanged(DGXML.DataMember)
    End Sub

    ''' <summary>
    ''' Removes the grid's current table, with its relations, after the user agrees; the grid goes
    ''' back to where the table was opened from.
    ''' </summary>
    Private Sub DeleteTableClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuGridDelete.Click
        Dim tbl As DataTable = CurrentTable()
        If tbl Is Nothing Then Exit Sub
        If MessageBox.Show("Delete table '" & tbl.TableName & "'?", "Delete Table", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        DGXML.NavigateBack()
        ' Walks backwards because removing a relation shrinks the collection being indexed.
        For i As Integer = ds.Relations.Count - 1 To 0 Step -1
            Dim rel As DataRelation = ds.Relations(i)
            If rel.ParentTable Is tbl Or rel.ChildTable Is tbl Then
                ' The child key constraint is taken before the relation goes, then removed from
                ' the child table too, so no constraint is left tying the table to another before
                ' ds.Tables.Remove.
                Dim fk As ForeignKeyConstraint = rel.ChildKeyConstraint
                ds.Relations.Remove(rel)
                If fk IsNot Nothing Then rel.ChildTable.Constraints.Remove(fk)
            End If
        Next
        ds.Tables.Remove(tbl)
        GridDataChanged(DGXML.DataMember)
    End Sub

    ''' <summary>
    ''' Shows the changed data in the grid (at member), the tree and the script. The grid drops
    ''' the table style a grid print left, which still names the old columns, and opens the list
    ''' of tables anew: Mono keeps its row as tall as the old tables' names needed.
    ''' </summary>
    Private Sub GridDataChanged(ByVal member As String)
        ' Clearing the styles and the source first forces SetDataBinding to build a fresh binding
        ' instead of reusing the old one.
        DGXML.TableStyles.Clear()
        DGXML.DataSource = Nothing
        DGXML.SetDataBinding(ds, member)
        ' An empty member means the list of tables is shown. Collapsing and expanding row 0
        ' re-lays its names, which is the layout GridTableLinkClick relies on.
        If member = "" Then DGXML.Collapse(0) : DGXML.Expand(0)
        ' The tree takes the same data set and is marked modified, and the script text is
        ' regenerated from the data.
        XMLTrVw.DataSet = ds
        XMLTrVw.Modified = True
        ScriptFromData()
    End Sub

    Private Sub FontGridClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFontGrid.Click, MenuGridFont.Click
        If sender Is btnFontGrid AndAlso btnFontGrid.Tag <> "1" Then Exit Sub
        ' The dialog opens on the grid's current font. Cancelling changes nothing.
        dialogFont1.Font = DGXML.Font
        If dialogFont1.ShowDialog() <> DialogResult.OK Then Exit Sub
        DGXML.Font = dialogFont1.Font
        ' Both grids get the chosen font. Its family, size and style are stored as text in
        ' AppDefaults' tooltip font settings.
        DGXM_.Font = dialogFont1.Font
        AppDefaults.TooltipFontFamily = dialogFont1.Font.Name
        AppDefaults.TooltipFontSize = CStr(dialogFont1.Font.Size)
        AppDefaults.TooltipFontStyle = dialogFont1.Font.Style.ToString
    End Sub

    Private Sub ConvertClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvert.Click, MenuGridConvert.Click
        If sender Is btnConvert AndAlso btnConvert.Tag <> "1" Then Exit Sub
        ConvertEncoding()
    End Sub

    Private Sub DropdownClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDropdn.Click
        ' The conversion menu opens at the left edge of the Convert button, just below it, though
        ' the click came from the narrow arrow beside it.
        If btnDropdn.Tag = "1" Then menuTool.Show(btnConvert, New Point(0, btnConvert.Height))
    End Sub

    ''' <summary>
    ''' Previews the grid's current table; PrintDocument1 prints the script again once it is closed.
    ''' </summary>
    Private Sub PrintGridClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintGrid.Click, MenuGridPrint.Click
        If sender Is btnPrintGrid AndAlso btnPrintGrid.Tag <> "1" Then Exit Sub
        Dim tbl As DataTable = CurrentTable()
        If tbl Is Nothing Then Exit Sub
        ' dataGridPrint is set only while the preview is open. PrintPage checks it to print the
        ' grid, and clearing it afterwards makes later prints of PrintDocument1 fall back to the
        ' script.
        dataGridPrint = New DataGridPrint(DGXML, tbl, False)
        PrintPreviewDialog1.ShowDialog()
        dataGridPrint = Nothing
    End Sub

    ''' <summary>
    ''' Prints the grid while a grid print is asked, else the script text, page after page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If dataGridPrint IsNot Nothing Then
            ' DataGridPrint.Print draws one page into the margins and returns whether more remain.
            e.HasMorePages = dataGridPrint.Print(e.Graphics, e.MarginBounds)
        Else
            ' rchTextBox.Print lays out text from scriptPrintFrom and returns the index of the
            ' first character that did not fit, which becomes the next page's start.
            scriptPrintFrom = rchTextBox.Print(scriptPrintFrom, rchTextBox.TextLength, e)
            e.HasMorePages = scriptPrintFrom < rchTextBox.TextLength
            ' Resets to 0 after the last page, so the next preview or print starts again from the
            ' top of the script.
            If Not e.HasMorePages Then scriptPrintFrom = 0
        End If
    End Sub

#End Region

End Class
End Namespace
