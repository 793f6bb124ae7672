' Extends the standard print preview dialog with a print button and a save-to-image button for a
' DataGridView. Both buttons first make sure PagesCount is known, then build a fresh
' DataGridViewPrint from the grid in dg and the options in printSettings. Printing hands pages to
' that object one at a time through the document's PrintPage event, with pagenum shared between
' the click handler and the event. Saving instead draws every page onto one tall bitmap and writes
' it in the format picked from the file extension. SaveImage separately renders the dialog's own
' painting to a file.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Collections
Imports System.ComponentModel
Imports System.Resources
Imports System.Windows.Forms

Imports FenlaRen

Namespace FenlaRen

    Public Class DataGridViewPrintPreview
        Inherits PrintPreviewDialog

        Shared formCollection As ArrayList = New ArrayList
        ''' <summary>
        ''' printSettings supplies the title, footer and colour options copied onto each new
        ''' dgPrint. dgPrint is rebuilt by every count, print or save run, so no run depends on the
        ''' object left by another. dg is the grid handed to each one.
        ''' </summary>
        Private printSettings As DataGridViewPrint, dgPrint As DataGridViewPrint, dg As DataGridView
        Private WithEvents btnPrint As Button
        Private WithEvents btnSave As Button
        ''' <summary>
        ''' Declared WithEvents so that assigning the preview's Document to it attaches the
        ''' PrintPage handler below.
        ''' </summary>
        Private WithEvents printDocument1 As Drawing.Printing.PrintDocument
        Private WithEvents dlgSave As SaveFileDialog
        Private gifs As ImagingVariables
        Private tooltip1 As System.Windows.Forms.ToolTip
        ''' <summary>
        ''' Page number within the current print job, reset to 0 before each job and raised by the
        ''' PrintPage handler before each page is drawn.
        ''' </summary>
        Private pagenum As Integer
        ''' <summary>
        ''' Total page count passed to Print for page numbering; 0 means not yet counted, which
        ''' makes both button handlers run FindPagesCount.
        ''' </summary>
        Public PagesCount As Integer
        Private components As System.ComponentModel.IContainer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Lays out the two extra buttons at the top of the dialog and creates the save dialog; any
        ''' exception is caught and ignored, leaving whatever was set up so far.
        ''' </summary>
        <DebuggerStepThrough()>
        Private Sub InitButtonsAndDialogs()
            Try
                With Me.btnPrint
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    .Location = New System.Drawing.Point(1, 1)
                    .Name = "btn0"
                    .Size = New System.Drawing.Size(22, 20)
                    .Image = gifs.StringImage(gifs.gifPrint)
                    .ImageAlign = ContentAlignment.MiddleCenter
                    .TabIndex = 0
                    .Text = ""
                End With

                With Me.btnSave
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    ' The save button sits to the right of the print button, and its text starts
                    ' with spaces so it clears the left-aligned icon.
                    .Location = New System.Drawing.Point(225, 0)
                    .Name = "btn1"
                    .Size = New System.Drawing.Size(100, 22)
                    .Image = gifs.StringImage(gifs.gifSave)
                    .ImageAlign = ContentAlignment.MiddleLeft
                    .TabIndex = 1
                    .Text = "    Save to file"
                End With

                dlgSave = New SaveFileDialog
                Me.Controls.AddRange(New System.Windows.Forms.Control() {btnPrint, btnSave})
                ' Bringing the print button to front last leaves it frontmost, with both buttons
                ' above controls added to the dialog earlier.
                btnSave.BringToFront()
                btnPrint.BringToFront()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Disposes the component container, if one exists, only on an explicit dispose, then lets
        ''' the base dialog release its own resources.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
            Try
                ' Assigning the WithEvents field hooks printDocument1_PrintPage to this document;
                ' it has to happen before Print is called, or this handler would draw no pages.
                printDocument1 = Document

                If PagesCount = 0 Then FindPagesCount()
                ' Reset so that a second print run numbers its pages from 1 again.
                pagenum = 0

                ' Each run gets a new DataGridViewPrint carrying over the title, footer and colour
                ' settings from printSettings.
                dgPrint = New DataGridViewPrint(printDocument1, dg, printSettings.printBlackWhite)
                dgPrint.printBlackWhite = printSettings.printBlackWhite
                dgPrint.PrintTitle = printSettings.PrintTitle
                dgPrint.Title = printSettings.Title
                dgPrint.TitleFont = printSettings.TitleFont
                dgPrint.TitleAlignment = printSettings.TitleAlignment
                dgPrint.PrintFooter = printSettings.PrintFooter
                dgPrint.Footer = printSettings.Footer
                dgPrint.FooterFont = printSettings.FooterFont
                dgPrint.FooterAlignment = printSettings.FooterAlignment

                ' Print raises PrintPage once per page until a handler leaves HasMorePages False.
                Document.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Draws one page per event. The page number is advanced first, so the first page is 1, and
        ''' Print's result decides whether another page event follows. If Print throws, HasMorePages
        ''' keeps its default of False and the job ends at that page.
        ''' </summary>
        Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage

            Try
                pagenum = pagenum + 1
                e.HasMorePages = dgPrint.Print(e.Graphics, pagenum, PagesCount)

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Renders all pages into one tall bitmap instead of sending them to a printer, then asks
        ''' for a file name and format and saves the bitmap.
        ''' </summary>
        Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
            Try
                If PagesCount = 0 Then FindPagesCount()

                dgPrint = New DataGridViewPrint(Document, dg, printSettings.printBlackWhite)
                dgPrint.printBlackWhite = printSettings.printBlackWhite
                dgPrint.PrintTitle = printSettings.PrintTitle
                dgPrint.Title = printSettings.Title
                dgPrint.TitleFont = printSettings.TitleFont
                dgPrint.TitleAlignment = printSettings.TitleAlignment
                dgPrint.PrintFooter = printSettings.PrintFooter
                dgPrint.Footer = printSettings.Footer
                dgPrint.FooterFont = printSettings.FooterFont
                dgPrint.FooterAlignment = printSettings.FooterAlignment

                ' The 1x1 bitmap is only there to borrow its default pixel format for the
                ' full-size bitmap.
                Dim bmt As Bitmap = New Bitmap(1, 1)
                Dim bmpWidth As Integer = Document.DefaultPageSettings.PaperSize.Width
                ' One band per page of Top margin plus paper height minus Bottom margin. For
                ' example, paper height 1100 with margins 100 and 100 gives 1100 per page, so 3
                ' pages need 3300. A large PagesCount can make this bitmap too big to create,
                ' which the outer Catch reports.
                Dim bmpHeight As Integer = (Document.DefaultPageSettings.Margins.Top + Document.DefaultPageSettings.PaperSize.Height - Document.DefaultPageSettings.Margins.Bottom) * PagesCount
                Dim bmp As Bitmap = New Bitmap(bmpWidth, bmpHeight, bmt.PixelFormat)
                Dim g As Graphics = Graphics.FromImage(bmp)
                Dim pagenum As Integer
                Dim rows As Boolean = True
                pagenum = 0
                While rows
                    pagenum = pagenum + 1
                    ' Each page is drawn at the left margin and moved down by paper height minus
                    ' bottom margin per page. With Top 100, height 1100 and Bottom 100, pages 1, 2
                    ' and 3 start at y 100, 1100 and 2100. The loop ends when Print returns False.
                    rows = dgPrint.Print(g, Document.DefaultPageSettings.Margins.Left, Document.DefaultPageSettings.Margins.Top + (Document.DefaultPageSettings.PaperSize.Height - Document.DefaultPageSettings.Margins.Bottom) * (pagenum - 1), True, pagenum, PagesCount)
                End While

                Try
                    Dim arrTypes() As String = New String() {"bmp", "emf", "exif", "gif", "jpg", "png", "tiff", "wmf"}
                    Dim strFilter As String = ""
                    dlgSave.Title = "Save as image file"
                    ' An empty title gives PrintImage.bmp. Otherwise the suggested name is the
                    ' title reduced to letters and digits, with no extension yet; the extension
                    ' matching the chosen filter is appended after the dialog closes.
                    dlgSave.FileName = IIf(dgPrint.Title = "", "PrintImage.bmp", GetValidFileName(dgPrint.Title))
                    Dim j As Integer
                    For i As Integer = 0 To arrTypes.GetUpperBound(0)
                        ' Each type is added twice, once as the description and once as the
                        ' pattern, so the filter reads *.bmp|*.bmp|*.emf|*.emf and so on, and the
                        ' Mid below drops the trailing bar.
                        For j = 0 To 1
                            strFilter &= "*." & arrTypes(i) & "|"
                        Next
                    Next
                    dlgSave.Filter = Mid(strFilter, 1, Len(strFilter) - 1)

                    If dlgSave.ShowDialog() = DialogResult.OK Then
                        ' FilterIndex is 1-based, so arrTypes(FilterIndex - 1) is the chosen type.
                        ' For example, report.png saved with the first filter becomes
                        ' report.png.bmp and is written as BMP.
                        Dim strName As String = dlgSave.FileName
                        Try
                            'check file extension, and if it is unappropiated for selected format, change it
                            If Not LCase(Trim(strName)).EndsWith("." & arrTypes(dlgSave.FilterIndex - 1)) Then _
                                strName &= "." & arrTypes(dlgSave.FilterIndex - 1)
                        Catch ex As Exception
                            ' If the extension check itself throws, the extension is appended
                            ' anyway.
                            strName &= "." & arrTypes(dlgSave.FilterIndex - 1)
                        End Try

                        Dim strLower As String = strName.ToLower
                        Dim imgType As System.Drawing.Imaging.ImageFormat
                        ' The format follows the final extension. bmp, which is arrTypes(0), and
                        ' any unmatched ending fall to the Else branch and save as BMP, while
                        ' .jpeg and .tif are accepted besides jpg and tiff.
                        If strLower.EndsWith("." & arrTypes(1)) Then
                            imgType = Imaging.ImageFormat.Emf
                        ElseIf strLower.EndsWith("." & arrTypes(2)) Then
                            imgType = Imaging.ImageFormat.Exif
                        ElseIf strLower.EndsWith("." & arrTypes(3)) Then
                            imgType = Imaging.ImageFormat.Gif
                        ElseIf strLower.EndsWith("." & arrTypes(4)) OrElse strLower.EndsWith(".jpeg") Then
                            imgType = Imaging.ImageFormat.Jpeg
                        ElseIf strLower.EndsWith("." & arrTypes(5)) Then
                            imgType = Imaging.ImageFormat.Png
                        ElseIf strLower.EndsWith("." & arrTypes(6)) OrElse strLower.EndsWith(".tif") Then
                            imgType = Imaging.ImageFormat.Tiff
                        ElseIf strLower.EndsWith("." & arrTypes(7)) Then
                            imgType = Imaging.ImageFormat.Wmf
                        Else
                            imgType = Imaging.ImageFormat.Bmp
                        End If

                        If imgType.Equals(Imaging.ImageFormat.Bmp) Then
                            bmp.Save(strName, Imaging.ImageFormat.Bmp)
                        Else
                            bmp.Save(strName, imgType)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message & vbLf & "File cannot be saved!", "Error")
                    Exit Sub
                End Try
            Catch ex As Exception
                ' Counting or drawing the pages failed, e.g. a bitmap too large for many pages.
                MessageBox.Show(ex.Message & vbLf & "File cannot be saved!", "Error")
            End Try
        End Sub

        Private Sub FindPagesCount()
            ' Counts pages by drawing onto a scratch page-sized bitmap until Print returns False,
            ' with printSettings' title and footer, which take room on every page. The last call is
            ' counted too, so the result is at least 1. The count adds to the current PagesCount,
            ' so callers only run this while it is 0.
            dgPrint = New DataGridViewPrint(Document, dg, True)
            dgPrint.PrintTitle = printSettings.PrintTitle : dgPrint.Title = printSettings.Title : dgPrint.TitleFont = printSettings.TitleFont
            dgPrint.PrintFooter = printSettings.PrintFooter : dgPrint.Footer = printSettings.Footer : dgPrint.FooterFont = printSettings.FooterFont
            Dim bmt As Bitmap = New Bitmap(1, 1)
            Dim bmp As Bitmap = New Bitmap(Document.DefaultPageSettings.PaperSize.Width, Document.DefaultPageSettings.PaperSize.Height, bmt.PixelFormat)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim rows As Boolean = True
            While rows
                PagesCount = PagesCount + 1
                ' Draws at the bitmap origin without page numbers, because PagesCount is still
                ' being built at this point.
                rows = dgPrint.Print(g, 0, 0)
            End While
        End Sub

        ''' <summary>
        ''' Captures the dialog itself rather than the grid pages by raising the form's own painting
        ''' onto a bitmap the size of the window. The format comes from the extension of sFile,
        ''' falling back to BMP when none of the StringConstants extensions match.
        ''' </summary>
        Public Sub SaveImage(ByVal sFile As String)
            Dim bmp As Bitmap = New Bitmap(Me.Width, Me.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim pea As PaintEventArgs = New PaintEventArgs(g, New Rectangle(Point.Empty, bmp.Size))
            Me.InvokePaint(Me, pea)

            Dim strLower As String = sFile.ToLower
            Dim imgType As System.Drawing.Imaging.ImageFormat
            If strLower.EndsWith(StringConstants.strEmfExtn) Then
                imgType = Imaging.ImageFormat.Emf
            ElseIf strLower.EndsWith(StringConstants.strExifExtn) Then
                imgType = Imaging.ImageFormat.Exif
            ElseIf strLower.EndsWith(StringConstants.strGifExtn) Then
                imgType = Imaging.ImageFormat.Gif
            ElseIf strLower.EndsWith(StringConstants.strJpgExtn) OrElse strLower.EndsWith(StringConstants.strJpegExtn) Then
                imgType = Imaging.ImageFormat.Jpeg
            ElseIf strLower.EndsWith(StringConstants.strPngExtn) Then
                imgType = Imaging.ImageFormat.Png
            ElseIf strLower.EndsWith(StringConstants.strTiffExtn) OrElse strLower.EndsWith(StringConstants.strTifExtn) Then
                imgType = Imaging.ImageFormat.Tiff
            ElseIf strLower.EndsWith(StringConstants.strWmfExtn) Then
                imgType = Imaging.ImageFormat.Wmf
            Else
                imgType = Imaging.ImageFormat.Bmp
            End If

            ' Nothing in this method catches a failed Save, so the exception goes straight to the
            ' caller.
            bmp.Save(sFile, imgType)
            g.Dispose()
            bmp.Dispose()
            pea.Dispose()
        End Sub

        ''' <summary>
        ''' Keeps only ASCII digits and letters and drops spaces and punctuation, so a title such as
        ''' Q3 Sales, Total becomes Q3SalesTotal. An empty string, a string with no such characters,
        ''' or any exception gives an empty result.
        ''' </summary>
        Private Function GetValidFileName(ByVal s As String) As String
            Dim CleanName, charCode As String
            CleanName = ""
            Try
                For i As Integer = 1 To Len(s)
                    ' charCode is a String, so the number from AscW is stored as text and
                    ' converted back to a number for the comparisons and for Chr.
                    charCode = AscW(Mid(s, i, 1))
                    ' And binds tighter than Or, so this tests three ranges: 48 to 57 for 0-9, 65
                    ' to 90 for A-Z, and 97 to 122 for a-z.
                    If (charCode > 47 And charCode < 58 Or charCode > 64 And charCode < 91 Or charCode > 96 And charCode < 123) Then
                        CleanName = CleanName & Chr(charCode)
                    End If
                Next
            Catch ex As Exception
                Return ""
            End Try
            Return CleanName
        End Function
    End Class

End Namespace
