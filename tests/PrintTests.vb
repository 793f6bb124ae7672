Imports System.Drawing.Printing

''' <summary>
''' Mono prints, even to a preview, only with a CUPS printer queue installed.
''' </summary>
Public Class PrintTests

    ''' <summary>
    ''' Prints PrintDocument1 through a preview controller, calling afterPage after each page, and
    ''' returns the number of pages.
    ''' </summary>
    Private Shared Function PreviewPages(ByVal v As XMLView, ByVal afterPage As PrintPageEventHandler) As Integer
        ' The preview controller renders pages into memory, so no printer is needed, and
        ' GetPreviewPageInfo gives one entry per rendered page.
        Dim preview As New PreviewPrintController
        v.PrintDocument1.PrintController = preview
        AddHandler v.PrintDocument1.PrintPage, afterPage
        v.PrintDocument1.Print()
        ' The handler is detached so that a later print of the same document does not record
        ' again.
        RemoveHandler v.PrintDocument1.PrintPage, afterPage
        Return preview.GetPreviewPageInfo.Length
    End Function

    <Fact>
    Public Sub GridPreviewPrintsEveryRowOverAsManyPagesAsItTakes()
        Dim rows As New System.Text.StringBuilder
        For i As Integer = 1 To 100
            rows.Append("<book><title>Book " & i & "</title></book>")
        Next
        Using form As New MainForm
            ' The single cd row puts a second table into the data set, which is why the grid has
            ' to be moved to the book table next.
            Dim v As XMLView = GridTabTests.Open(form, "print.xml", "<shelf>" & rows.ToString & "<cd><name>X</name></cd></shelf>")
            v.DGXML.NavigateTo(0, "book")
            TestUi.Pump()
            Dim nextRows As New List(Of Integer), pages As Integer
            ' The page recording runs while the preview dialog is open, because dataGridPrint only
            ' holds a value between the Print Grid click and the closing of the dialog, as the
            ' last check shows.
            TestUi.AnswerDialog("PrintPreviewDialog", Sub(f)
                                                          pages = PreviewPages(v, Sub(s, e) nextRows.Add(TestUi.Field(TestUi.Field(v, "dataGridPrint"), "nextRow")))
                                                          f.Close()
                                                      End Sub)
            TestUi.Raise(v.btnPrintGrid, "Click")
            ' nextRow is read after each page; if page one prints rows 1 to 40 it reads 41, so
            ' perPage is 40 and 100 rows need Math.Ceiling(100 / 40) = 3 pages.
            Dim perPage As Integer = nextRows(0) - 1
            Assert.True(perPage > 0 AndAlso pages > 1)
            Assert.Equal(CInt(Math.Ceiling(100 / perPage)), pages)
            Assert.Equal(pages, nextRows.Count)
            ' After the last page, nextRow is back at 1, so a new print starts again from the
            ' first row.
            Assert.Equal(1, nextRows(pages - 1))
            Assert.Null(TestUi.Field(v, "dataGridPrint"))
        End Using
    End Sub

    <Fact>
    Public Sub ScriptPreviewPrintsEveryLineOverAsManyPagesAsItTakes()
        Dim lines As New System.Text.StringBuilder
        For i As Integer = 1 To 199
            lines.Append("<line>" & i & "</line>" & vbLf)
        Next
        Using form As New MainForm
            ' The opening tag line, the 199 line elements and the closing tag make 201 lines,
            ' which is the count that the page check divides.
            Dim v As XMLView = GridTabTests.Open(form, "script.xml", "<lines>" & vbLf & lines.ToString & "</lines>")
            Dim ends As New List(Of Integer)
            ' scriptPrintFrom is the character offset where the next page starts, read after each
            ' page.
            Dim pages As Integer = PreviewPages(v, Sub(s, e) ends.Add(TestUi.Field(v, "scriptPrintFrom")))
            ' The line feeds before the offset where page two starts give the lines on page one;
            ' at 60 lines per page, 201 lines need 4 pages.
            Dim perPage As Integer = v.rchTextBox.Text.Substring(0, ends(0)).Count(Function(c) c = vbLf)
            Assert.True(perPage > 0 AndAlso pages > 1)
            Assert.Equal(CInt(Math.Ceiling(201 / perPage)), pages)
            ' Offset 0 after the last page means the next print starts again at the top of the
            ' script.
            Assert.Equal(0, ends(pages - 1))
        End Using
    End Sub

    <Fact>
    Public Sub DataGridViewPrintPagesUntilEveryRowIsPrinted()
        Using grid As New DataGridView
            grid.Columns.Add("n", "n")
            For i As Integer = 1 To 150
                grid.Rows.Add(i)
            Next
            Dim doc As New PrintDocument
            Dim print As New DataGridViewPrint(doc, grid, True)
            Dim preview As New PreviewPrintController
            doc.PrintController = preview
            ' Print draws one page and returns whether rows are left, which ends the document when
            ' it returns False.
            AddHandler doc.PrintPage, Sub(s, e) e.HasMorePages = print.Print(e.Graphics)
            doc.Print()
            ' The rows that fit are the paper height minus both margins and the column header,
            ' integer-divided by the row height; for example (1100 - 100 - 100 - 23) \ 22 = 39
            ' rows, and 150 rows then need 4 pages.
            Dim perPage As Integer = (doc.DefaultPageSettings.PaperSize.Height - doc.DefaultPageSettings.Margins.Top - doc.DefaultPageSettings.Margins.Bottom - grid.ColumnHeadersHeight) \ grid.RowTemplate.Height
            Assert.Equal(CInt(Math.Ceiling(grid.Rows.Count / perPage)), preview.GetPreviewPageInfo.Length)
        End Using
    End Sub

End Class
