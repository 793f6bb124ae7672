Namespace FenlaRen
''' <summary>
''' Prints a DataGridView page by page inside the document's margins: the title, the column
''' headers and the rows that fit, and the footer with the page number.
''' </summary>
Public Class DataGridViewPrint
    ''' <summary>
    ''' Title and Footer print only when PrintTitle or PrintFooter is set, and both flags start
    ''' False.
    ''' </summary>
    Public Title, Footer As String
    Public TitleFont, FooterFont As Font
    Public TitleAlignment, FooterAlignment As StringAlignment
    Public PrintTitle, PrintFooter, printBlackWhite As Boolean
    ''' <summary>
    ''' Its DefaultPageSettings give the paper size and margins for every page.
    ''' </summary>
    Private doc As Drawing.Printing.PrintDocument
    Private grid As DataGridView
    ''' <summary>
    ''' The row that starts the next page.
    ''' </summary>
    Private nextRow As Integer

    Public Sub New(ByVal doc As Drawing.Printing.PrintDocument, ByVal grid As DataGridView, ByVal blackWhite As Boolean)
        Me.doc = doc
        Me.grid = grid
        printBlackWhite = blackWhite
        Title = ""
        Footer = ""
        ' The title and footer use the grid's font unless the caller sets other fonts.
        TitleFont = grid.Font
        FooterFont = grid.Font
    End Sub

    ''' <summary>
    ''' Prints the next page at the document's margins; True while rows remain.
    ''' </summary>
    Public Function Print(ByVal g As Graphics, Optional ByVal pageNo As Integer = 0, Optional ByVal pageCount As Integer = 0) As Boolean
        ' The margins place the corner, so page and margins line up as on paper.
        Return Print(g, doc.DefaultPageSettings.Margins.Left, doc.DefaultPageSettings.Margins.Top, False, pageNo, pageCount)
    End Function

    ''' <summary>
    ''' Prints the next page with its top-left corner at x, y; toImage fills the page white first,
    ''' as a bitmap has no paper. True while rows remain.
    ''' </summary>
    Public Function Print(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal toImage As Boolean, ByVal pageNo As Integer, ByVal pageCount As Integer) As Boolean
        Dim ps As Drawing.Printing.PageSettings = doc.DefaultPageSettings
        ' w is the width between the margins; bottom lies the printable height below y. Paper 850
        ' by 1100 with margins of 100 gives w 650 and, for y 100, bottom 1000.
        Dim w As Integer = ps.PaperSize.Width - ps.Margins.Left - ps.Margins.Right
        Dim bottom As Integer = y + ps.PaperSize.Height - ps.Margins.Top - ps.Margins.Bottom
        Dim fore As Color = IIf(printBlackWhite, Color.Black, grid.DefaultCellStyle.ForeColor)
        Dim lines As New Pen(CType(IIf(printBlackWhite, Color.Gray, grid.GridColor), Color))
        ' The fill starts one margin up and left of x, y, so it covers the whole sheet.
        If toImage Then g.FillRectangle(Brushes.White, x - ps.Margins.Left, y - ps.Margins.Top, ps.PaperSize.Width, ps.PaperSize.Height)
        If PrintFooter Then
            ' The page number is added only for a positive pageNo: "Report", 2 and 5 give "Report
            ' 2/5".
            Dim f As String = Footer & IIf(pageNo > 0, "  " & pageNo & "/" & pageCount, "")
            ' The footer goes first so its height comes off bottom before any row is placed,
            ' keeping rows above it.
            bottom -= CInt(g.MeasureString(f, FooterFont).Height)
            DrawText(g, f, FooterFont, fore, New RectangleF(x, bottom, w, g.MeasureString(f, FooterFont).Height), FooterAlignment)
        End If
        If PrintTitle Then
            Dim h As Single = g.MeasureString(Title, TitleFont).Height
            DrawText(g, Title, TitleFont, fore, New RectangleF(x, y, w, h), TitleAlignment)
            y += CInt(h)
        End If
        ' Every printed row takes the template's height, not the height the row shows on screen.
        Dim rowHeight As Integer = grid.RowTemplate.Height
        Dim left As Integer = x
        ' Headers are drawn on every page; hidden columns take no space.
        For Each col As DataGridViewColumn In grid.Columns
            If col.Visible Then
                Dim r As New Rectangle(left, y, col.Width, grid.ColumnHeadersHeight)
                If Not printBlackWhite Then g.FillRectangle(New SolidBrush(grid.ColumnHeadersDefaultCellStyle.BackColor), r)
                g.DrawRectangle(lines, r)
                DrawText(g, col.HeaderText, grid.ColumnHeadersDefaultCellStyle.Font, fore, r, StringAlignment.Near)
                left += col.Width
            End If
        Next
        y += grid.ColumnHeadersHeight
        ' A row is printed only when all of it fits above bottom.
        While nextRow < grid.Rows.Count AndAlso y + rowHeight <= bottom
            left = x
            For Each col As DataGridViewColumn In grid.Columns
                If col.Visible Then
                    Dim r As New Rectangle(left, y, col.Width, rowHeight)
                    g.DrawRectangle(lines, r)
                    ' Cells are read by column index, in the order of grid.Columns.
                    DrawText(g, CStr(grid.Rows(nextRow).Cells(col.Index).FormattedValue), grid.Font, fore, r, StringAlignment.Near)
                    left += col.Width
                End If
            Next
            y += rowHeight
            nextRow += 1
        End While
        ' The caller keeps asking for pages while this is True.
        If nextRow < grid.Rows.Count Then Return True
        ' Resetting makes the next print job start from the first row.
        nextRow = 0
        Return False
    End Function

    Private Sub DrawText(ByVal g As Graphics, ByVal s As String, ByVal f As Font, ByVal c As Color, ByVal r As RectangleF, ByVal align As StringAlignment)
        ' Text stays on one line, centred vertically, and is clipped to its cell.
        Dim format As New StringFormat(StringFormatFlags.NoWrap)
        format.Alignment = align
        format.LineAlignment = StringAlignment.Center
        g.DrawString(s, f, New SolidBrush(c), r, format)
    End Sub
End Class
End Namespace
