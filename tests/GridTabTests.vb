''' <summary>
''' Checks the Grid tab: the table list, row count and tool tags, toolbar, table design renames,
''' table deletion, printed layout, grid font, encoding conversion, and saving while a cell is in
''' edit. Open loads a document into a shown MainForm's view and brings up Tab4, and GridColumnTests
''' reuses it. The table-name links are found by hit-testing downward from the top of the grid,
''' because their positions depend on row height and font. PrintLayout reads the layout the print
''' code holds through non-public fields while the preview is open.
''' </summary>
Public Class GridTabTests

    ''' <summary>
    ''' Two book rows and one cd row, so the row count tells which table is open.
    ''' </summary>
    Private Const TwoTables As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<shelf><book><title>Alpha</title></book><book><title>Beta</title></book><cd><name>X</name></cd></shelf>"
    ''' <summary>
    ''' Three levels of nested tables with attributes; the four item rows span two orders.
    ''' </summary>
    Private Const Shop As String = "<shop><customer id=""C1""><name>Ann</name><order num=""101""><total>5.00</total><item sku=""A1""><qty>2</qty></item><item sku=""A2""><qty>1</qty></item></order></customer><customer id=""C2""><name>Bob</name><order num=""102""><total>7.00</total><item sku=""B1""><qty>3</qty></item><item sku=""B2""><qty>4</qty></item></order></customer></shop>"
    ''' <summary>
    ''' Three orders, so the new-row line is row 3.
    ''' </summary>
    Friend Const Orders As String = "<orders><order><customer>Ann</customer><item><n>Pen</n></item><item><n>Ink</n></item></order><order><customer>Bob</customer><item><n>Pad</n></item></order><order><customer>Cy</customer><item><n>Cup</n></item></order></orders>"

    ''' <summary>
    ''' Opens xml in a shown MainForm and brings the Grid tab up.
    ''' </summary>
    Friend Shared Function Open(ByVal form As MainForm, ByVal name As String, ByVal xml As String) As XMLView
        ' Shown before loading, so later hit tests run against a laid-out grid.
        form.Show()
        form.View.XMLfileName = name
        ' XMLfileName is set first because its extension picks the view's mode.
        form.View.PopulateTabs(TestFiles.Write(name, xml))
        form.View.TabXML.SelectedTab = form.View.Tab4
        TestUi.Pump()
        Return form.View
    End Function

    ''' <summary>
    ''' Clicks the name of the index-th table (from the bottom) in the grid's list of tables.
    ''' </summary>
    Private Shared Sub ClickTableLink(ByVal v As XMLView, ByVal fromBottom As Integer)
        ' The first loop stops at the top of row 0 and the second just past its bottom. The click
        ' lands fromBottom font heights above that, less 2 pixels to stay inside the line.
        ' Example: row 0 ends at 40 and the font is 13 high, so fromBottom 1 clicks at 40-2-13 =
        ' 25.
        Dim y As Integer = 0
        While v.DGXML.HitTest(1, y).Row <> 0 : y += 1 : End While
        While v.DGXML.HitTest(1, y).Row = 0 : y += 1 : End While
        TestUi.Raise(v.DGXML, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, y - 2 - fromBottom * v.DGXML.Font.Height, 0))
        TestUi.Pump()
    End Sub

    ''' <summary>
    ''' Prints the grid's table from the drop-down toolbar and returns the layout the preview printed.
    ''' </summary>
    Private Shared Function PrintLayout(ByVal v As XMLView, ByVal table As String) As Grid
        ' The grid must show the table before printing, since the print takes the table shown.
        v.DGXML.NavigateTo(0, table)
        TestUi.Pump()
        Dim layout As Grid = Nothing
        TestUi.AnswerDialog("PrintPreviewDialog", Sub(f)
                                                      ' Read during the preview from the private
                                                      ' dataGridPrint field's layout.
                                                      layout = TestUi.Field(TestUi.Field(v, "dataGridPrint"), "layout")
                                                      f.Close()
                                                  End Sub)
        TestUi.Raise(v.btnPrintGrid, "Click")
        Return layout
    End Function

    <Fact>
    Public Sub RowCountAndTableToolsFollowTheTableShown()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "rows.xml", TwoTables)
            ' Empty while the table list is shown.
            Assert.Equal("", v.btnTblDesign.Tag)
            ' The bottom link is cd, a one-row table, so the tools' Tag becomes "1".
            ClickTableLink(v, 0)
            Assert.Equal("Rows: 1", v.lblRowsCount.Text)
            Assert.Equal("1", v.btnTblDesign.Tag)
            v.DGXML.NavigateBack()
            TestUi.Pump()
            ' Back at the table list, the tools' tags are cleared again.
            Assert.Equal("", v.btnPrintGrid.Tag)
            ' One link above is book, with two rows.
            ClickTableLink(v, 1)
            Assert.Equal("Rows: 2", v.lblRowsCount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ToolBarOpensAndClosesAndTheMenuIsOnTheGrid()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "bar.xml", TwoTables)
            ' The toolbar panel lives on the Grid tab and holds the Convert button.
            Assert.Same(v.Tab4, v.pnlToolBar.Parent)
            Assert.Same(v.pnlToolBar, v.btnConvert.Parent)
            Assert.True(v.pcbToolBar.Visible)
            TestUi.Raise(v.pcbToolBar, "Click")
            Assert.True(v.pnlToolBar.Visible)
            TestUi.Raise(v.pcbClose, "Click")
            Assert.False(v.pnlToolBar.Visible)
            ' The Delete item must be in the grid's own context menu.
            Assert.Contains(v.MenuGridDelete, v.DGXML.ContextMenuStrip.Items.Cast(Of ToolStripItem))
        End Using
    End Sub

    <Fact>
    Public Sub TableDesignRenamesTheColumnInDataGridTreeAndScript()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "design.xml", TwoTables)
            v.DGXML.NavigateTo(0, "cd")
            TestUi.Pump()
            ' A print preview is opened and closed first; table design must still work after it.
            TestUi.AnswerDialog("PrintPreviewDialog", Sub(f) f.Close())
            TestUi.Raise(v.btnPrintGrid, "Click")
            ' Escape in the name box closes the design dialog and leaves the column unchanged.
            TestUi.AnswerDialog("frmColumns", Sub(f) TestUi.Invoke(f, "TextBox1_KeyDown", Nothing, New KeyEventArgs(Keys.Escape)))
            TestUi.Raise(v.btnTblDesign, "Click")
            Assert.Equal("name", v.ds.Tables("cd").Columns(0).ColumnName)
            Dim items As Integer = 0
            TestUi.AnswerDialog("frmColumns", Sub(f)
                                                  Dim c As frmColumns = f
                                                  items = c.ComboBox1.Items.Count
                                                  c.TextBox1.Text = "label"
                                                  TestUi.Raise(c.Button1, "Click")
                                              End Sub)
            TestUi.Raise(v.btnTblDesign, "Click")
            ' The combo lists one entry per MappingType name.
            Assert.Equal([Enum].GetNames(GetType(MappingType)).Length, items)
            Assert.Equal("label", v.ds.Tables("cd").Columns(0).ColumnName)
            Assert.Contains("<label>X</label>", v.rchTextBox.Text)
            ' After the rename, the tree uses the same DataSet, the grid stays on cd, and the
            ' header text is read through the non-public CurrentTableStyle getter.
            Assert.Same(v.ds, v.XMLTrVw.DataSet)
            Assert.Equal(".cd", v.DGXML.DataMember)
            Assert.Equal("label", CType(TestUi.Invoke(v.DGXML, "get_CurrentTableStyle"), DataGridTableStyle).GridColumnStyles(0).HeaderText)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTableAsksFirstAndRemovesOnlyThatTable()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "delete.xml", "<shelf><book><title>A</title><chapter><n>1</n></chapter></book><cd><name>X</name></cd></shelf>")
            v.DGXML.NavigateTo(0, "book")
            TestUi.Pump()
            ' Answering No keeps all three tables.
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No)
            v.MenuGridDelete.PerformClick()
            Assert.Equal(3, v.ds.Tables.Count)
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
            v.MenuGridDelete.PerformClick()
            ' Only book goes; chapter, nested in it, stays as a table of its own.
            Assert.Equal({"chapter", "cd"}, v.ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
            Assert.DoesNotContain("<book>", v.rchTextBox.Text)
            Assert.Contains("<cd>", v.rchTextBox.Text)
            ' The grid goes back to the table list.
            Assert.Equal("", v.DGXML.DataMember)
        End Using
    End Sub

    <Fact>
    Public Sub AfterDeleteTableTheNameLeftOpensItsTable()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "named.xml", TwoTables)
            ' One link above the bottom is book, so deleting it leaves only cd.
            ClickTableLink(v, 1)
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
            v.MenuGridDelete.PerformClick()
            ' The one name left is the line below the row's own line.
            Dim y As Integer = 0
            While v.DGXML.HitTest(1, y).Row <> 0 : y += 1 : End While
            ' y is the top of row 0; one row height reaches the first name line, and half a font
            ' height lands in its middle.
            TestUi.Raise(v.DGXML, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, y + v.DGXML.PreferredRowHeight + v.DGXML.Font.Height \ 2, 0))
            ' cd has one row.
            Assert.Equal("1", v.btnTblDesign.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub AfterAnotherDocumentTheLastOfFiveNamesOpensItsTable()
        Using form As New MainForm
            ' Another document is loaded first, so the table list comes from a second load.
            Open(form, "one.xml", "<a><b><c>1</c></b><b><c>2</c></b></a>")
            Dim v As XMLView = Open(form, "many.xml", "<shop><book><t>A</t></book><cd><n>B</n></cd><pen><c>red</c></pen><ink><c>blue</c></ink><pad><s>A4</s></pad></shop>")
            ' pad is the fifth line below the row's own line.
            Dim y As Integer = 0
            While v.DGXML.HitTest(1, y).Row <> 0 : y += 1 : End While
            ' One row height plus four font heights reaches the fifth line, pad, and half a font
            ' height more lands in its middle.
            TestUi.Raise(v.DGXML, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, y + v.DGXML.PreferredRowHeight + 4 * v.DGXML.Font.Height + v.DGXML.Font.Height \ 2, 0))
            ' pad's only cell.
            Assert.Equal("A4", v.DGXML(0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub PrintOfATableWithHiddenColumnsShowsItsShownColumns()
        Using form As New MainForm
            ' ReadXml adds hidden key columns for nested tables; only the element and attribute
            ' columns are printed.
            Dim layout As Grid = PrintLayout(Open(form, "hidden.xml", Shop), "order")
            Assert.Equal({"total", "num"}, {layout(0).Text, layout(1).Text})
            Assert.Equal(2, layout.Columns)
        End Using
    End Sub

    <Fact>
    Public Sub PrintAfterARowIsDeletedShowsTheRowsLeft()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "deleted.xml", Shop)
            ' Row 2 is B1, which the print must leave out.
            v.ds.Tables("item").Rows(2).Delete()
            Dim layout As Grid = PrintLayout(v, "item")
            ' Row 0 of the layout holds the headers, so rows 1 to 3 are the items left, with sku
            ' in column 1.
            Assert.Equal({"A1", "A2", "B2"}, {layout(1, 1).Text, layout(2, 1).Text, layout(3, 1).Text})
            Assert.Equal(3, layout.Rows)
        End Using
    End Sub

    <Fact>
    Public Sub GridFontIsSetAndRemembered()
        ' The grid font is stored in the tooltip font settings, so they are saved here and
        ' restored at the end.
        Dim saved() As String = {AppDefaults.TooltipFontFamily, AppDefaults.TooltipFontSize, AppDefaults.TooltipFontStyle}
        Using form As New MainForm
            Dim v As XMLView = Open(form, "font.xml", TwoTables)
            v.DGXML.NavigateTo(0, "cd")
            TestUi.Pump()
            TestUi.AnswerDialog("DialogForm", Sub(f)
                                                  ' The font is set inside the dialog answer and OK is
                                                  ' returned, so the grid takes it.
                                                  v.dialogFont1.Font = New Font(v.DGXML.Font.FontFamily, 14, FontStyle.Bold)
                                                  f.DialogResult = DialogResult.OK
                                              End Sub)
            TestUi.Raise(v.btnFontGrid, "Click")
            Assert.Equal(14, v.DGXML.Font.Size)
            Assert.Equal("14", AppDefaults.TooltipFontSize)
            Assert.Equal("Bold", AppDefaults.TooltipFontStyle)
        End Using
        AppDefaults.TooltipFontFamily = saved(0) : AppDefaults.TooltipFontSize = saved(1) : AppDefaults.TooltipFontStyle = saved(2)
    End Sub

    <Fact>
    Public Sub ConvertTurnsUtf8IntoUtf16AndBack()
        Using form As New MainForm
            Dim v As XMLView = Open(form, "conv.xml", TwoTables)
            ' Conversion writes to TempTemp2.xml in the user data folder. The file is emptied
            ' before each pass, so bytes from the previous pass cannot satisfy the check.
            Dim converted As String = AppDefaults.UserDataFolder & "TempTemp2.xml"
            For Each enc As String In {"UTF-16", "UTF-8"}
                File.WriteAllText(converted, "")
                TestUi.AnswerDialog("frmUTFConvert", Sub(f)
                                                         CType(f, frmUTFConvert).ComboBox1.Text = enc
                                                         TestUi.Raise(CType(f, frmUTFConvert).btnOk, "Click")
                                                     End Sub)
                v.MenuGridConvert.PerformClick()
                Dim bytes() As Byte = File.ReadAllBytes(converted)
                Dim expected As String = "<?xml version=""1.0"" encoding=""" & enc & """?>" & vbLf & "<shelf>"
                If enc = "UTF-16" Then
                    ' UTF-16 output begins with FF FE, the little-endian byte-order mark, and then
                    ' the first character of the declaration. The rest is decoded after those 2
                    ' bytes.
                    Assert.Equal(New Byte() {&HFF, &HFE, &H3C, 0}, bytes.Take(4).ToArray)
                    Assert.StartsWith(expected, System.Text.Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2))
                Else
                    Assert.StartsWith(expected, File.ReadAllText(converted))
                End If
                Assert.StartsWith(expected, v.rchTextBox.Text)
                ' The shared encoding follows the conversion both ways.
                Assert.Equal(enc, AppDefaults.DocumentEncoding)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveTakesTheCellStillInEditButNotAnUntouchedNewRow()
        Dim path As String = TestFiles.Write("typed.xml", Orders)
        ' The path has a trailing space, and Start is expected to open the file anyway.
        Using form As MainForm = StartTests.Start(path & " ")
            Dim grid As DataGrid = form.View.DGXML
            form.View.TabXML.SelectedTab = form.View.Tab4
            grid.NavigateTo(0, "order")
            grid.Focus()
            grid.CurrentCell = New DataGridCell(1, 0)
            ' The new name is typed into the grid's first child control and is not committed
            ' before Save.
            grid.Controls(0).Text = "Bobby"
            TestUi.Raise(form.View.btnSave, "Click")
            Assert.Contains("<customer>Bobby</customer>", File.ReadAllText(path))
            ' Return on the last row moves onto the new-row line.
            grid.CurrentCell = New DataGridCell(3, 0)
            TestUi.Raise(form.View.btnSave, "Click")
            ' An untouched new row must not be saved as an empty order.
            Assert.DoesNotContain("<order />", File.ReadAllText(path))
        End Using
    End Sub

End Class
