Namespace FenlaRen
''' <summary>
''' Prints a table of a DataGrid page by page, laid out by Grid: the caption and the headers on
''' every page, then the rows that fit.
''' </summary>
Public Class DataGridPrint
    Private layout As Grid
    ''' <summary>
    ''' The Cells row that starts the next page; row 0 holds the header places.
    ''' </summary>
    Private nextRow As Integer = 1

    Public Sub New(ByVal grd As DataGrid, ByVal tab As DataTable, ByVal blackWhite As Boolean)
        layout = New Grid(grd, tab, blackWhite)
    End Sub

    ''' <summary>
    ''' Draws one page inside bounds and returns True while rows remain for another page. After
    ''' the last page the next call starts again from the first row.
    ''' </summary>
    Public Function Print(ByVal g As Graphics, ByVal bounds As Rectangle) As Boolean
        Dim y As Single = bounds.Top
        If layout.CaptionText <> "" Then
            Dim h As Single = g.MeasureString(layout.CaptionText, layout.CaptionFont).Height
            g.FillRectangle(New SolidBrush(layout.CaptionBackColor), bounds.Left, y, bounds.Width, h)
            g.DrawString(layout.CaptionText, layout.CaptionFont, New SolidBrush(layout.CaptionForeColor), bounds.Left, y)
            y += h
        End If
        If layout.Columns = 0 Then Return False
        For c As Integer = 0 To layout.Columns - 1
            DrawCell(g, layout(c), bounds.Left, y, layout.HeaderBackColor, layout.HeaderForeColor)
        Next
        y += layout(0).Height
        While nextRow <= layout.Rows AndAlso y + layout(nextRow, 0).Height <= bounds.Bottom
            For c As Integer = 0 To layout.Columns - 1
                DrawCell(g, layout(nextRow, c), bounds.Left, y, IIf(nextRow Mod 2 = 0, layout.AlternatingBackColor, layout.BackColor), layout.ForeColor)
            Next
            y += layout(nextRow, 0).Height
            nextRow += 1
        End While
        If nextRow <= layout.Rows Then Return True
        nextRow = 1
        Return False
    End Function

    Private Sub DrawCell(ByVal g As Graphics, ByVal cell As Cell, ByVal left As Single, ByVal top As Single, ByVal back As Color, ByVal fore As Color)
        Dim r As New RectangleF(left + cell.X, top, cell.Width, cell.Height)
        Dim format As New StringFormat(StringFormatFlags.NoWrap)
        format.LineAlignment = StringAlignment.Center
        format.Alignment = IIf(cell.Alignment = HorizontalAlignment.Center, StringAlignment.Center, IIf(cell.Alignment = HorizontalAlignment.Right, StringAlignment.Far, StringAlignment.Near))
        g.FillRectangle(New SolidBrush(back), r)
        g.DrawRectangle(New Pen(layout.LineColor), r.X, r.Y, r.Width, r.Height)
        g.DrawString(cell.Text, cell.Font, New SolidBrush(fore), r, format)
    End Sub
End Class
End Namespace
