Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Text

Namespace FenlaRen
''' <summary>
''' RichTextBox that prints a character range onto a page and paints a background colour behind
''' selected text or behind each search match.
''' </summary>
Public Class RSRichTextBox

    Private Shared nomstockages As ArrayList = New ArrayList

#Region " Helpers for printing "

#Region " Structures "

    ''' <summary>
    ''' There are 1440 twips per inch, so 1440 / 100 = 14.4 twips per hundredth of an inch. A
    ''' 100-unit margin (one inch) becomes 1440 twips.
    ''' </summary>
    Private Const TwipsPerHundredthInch As Double = 14.4

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure CharRange
        Public StartChar As Integer
        Public EndChar As Integer
    End Structure

    ''' <summary>
    ''' Fields are marshalled in declaration order and must match the Win32 FORMATRANGE layout (hdc,
    ''' hdcTarget, rc, rcPage, chrg). Do not reorder them.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure FormatRange
        Public Hdc As IntPtr
        Public HdcTarget As IntPtr
        Public Margin As TwipRect
        Public PageRect As TwipRect
        Public Characters As CharRange
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure TwipRect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

#End Region

#Region " Constants and API "
    ' See: winuser.h and richedit.h
    Private Const WM_USER As Integer = &H400
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57

    Private Declare Ansi Function SendMessage Lib "USER32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr

#End Region

#End Region


#Region " Printing Part "
    ''' <summary>
    ''' Returns the index of the first character that did not fit on this page. The caller passes it
    ''' back as charFrom for the next page until charTo is reached.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
        ' mark starting and ending character
        Dim cRange As CharRange
        cRange.StartChar = charFrom
        cRange.EndChar = charTo
        ' declare RECT structures (see helper region)
        Dim pageRect As TwipRect
        Dim marginRect As TwipRect
        With marginRect
            ' calculate measures in twips, store them in the structure
            .Top = CType(e.MarginBounds.Top * TwipsPerHundredthInch, Integer)
            .Bottom = CType(e.MarginBounds.Bottom * TwipsPerHundredthInch, Integer)
            .Left = CType(e.MarginBounds.Left * TwipsPerHundredthInch, Integer)
            .Right = CType(e.MarginBounds.Right * TwipsPerHundredthInch, Integer)
        End With
        With pageRect
            ' calculate measures in twips, store them in the structure
            .Top = CType(e.PageBounds.Top * TwipsPerHundredthInch, Integer)
            .Bottom = CType(e.PageBounds.Bottom * TwipsPerHundredthInch, Integer)
            .Left = CType(e.PageBounds.Left * TwipsPerHundredthInch, Integer)
            .Right = CType(e.PageBounds.Right * TwipsPerHundredthInch, Integer)
        End With
        Dim hdc As IntPtr
        ' GetHdc locks the Graphics until ReleaseHdc, so no drawing through e.Graphics may happen
        ' in between.
        hdc = e.Graphics.GetHdc() 'device context for graphic
        ' declare a local structure and initialize its member variables
        ' for calling the method (see helper region)
        Dim fmtRange As FormatRange
        With fmtRange
            .Characters = cRange
            .Hdc = hdc
            ' Using the printer DC as target too makes the control lay out text for the printer's
            ' resolution.
            .HdcTarget = hdc
            .Margin = marginRect
            .PageRect = pageRect
        End With
        Dim result As IntPtr = IntPtr.Zero
        Dim wParam As IntPtr = IntPtr.Zero
        ' non-zero wParam means render the text
        wParam = New IntPtr(1)
        Dim lParam As IntPtr = IntPtr.Zero
        ' alloc memory on the heap for the structure
        ' it is our responsibility to free this when finished
        lParam = Marshal.AllocCoTaskMem(Marshal.SizeOf(fmtRange))
        ' Copy the contents of our managed structure into the 
        ' allocated block of memory
        ' We set the fDeleteOld flag to false because the pointer
        ' was just allocated and cannot contain an OLE object.
        Marshal.StructureToPtr(fmtRange, lParam, False)
        ' fire the message, store the index of the next char to print in 
        ' result
        Try
            result = SendMessage(Me.Handle, EM_FORMATRANGE, wParam, lParam)
        Catch ex As Exception
        End Try
        ' free the memory allocated for the structure
        Marshal.FreeCoTaskMem(lParam)
        ' free the device context
        e.Graphics.ReleaseHdc(hdc)
        If result.ToInt32 > charFrom Then Return result.ToInt32
        ' Without USER32 (Mono answers 0 or throws) the managed members draw the whole lines from
        ' charFrom that fit inside the margins, and the first character left over is returned.
        Dim fitted, lines As Integer
        Dim format As New StringFormat(StringFormatFlags.LineLimit)
        Dim pageText As String = Mid(Text, charFrom + 1, charTo - charFrom)
        e.Graphics.MeasureString(pageText, Font, e.MarginBounds.Size, format, fitted, lines)
        e.Graphics.DrawString(Mid(pageText, 1, fitted), Font, New SolidBrush(ForeColor), e.MarginBounds, format)
        Return charFrom + fitted
    End Function

#End Region

    ''' <summary>
    ''' Rebuilds the selected RTF with the colour appended to the copied table and referenced by its
    ''' index. The new RTF then replaces the selection.
    ''' </summary>
    Public Shadows WriteOnly Property SelectionBackColor() As Color
        Set(ByVal val As Color)
            Dim headerEnd As Integer
            Dim colorTableStart As Integer
            Dim colorTableEnd As Integer
            Dim wordEnd As Integer
            Dim n As Integer
            Dim colorIndex As Integer
            Dim RTF As System.Text.StringBuilder
            Dim strRTF As String
            Dim copyFrom As Integer
            Dim rtfPart As String
            Dim highlightPos As Integer
            ' Mono's RichTextBox reads no \highlight and does not keep the text through an RTF round
            ' trip, so there the control's own member takes the colour.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then MyBase.SelectionBackColor = val : Exit Property
            If SelectedText Is Nothing Then
                Exit Property
            Else
                RTF = New System.Text.StringBuilder
            End If

            strRTF = Me.SelectedRtf

            colorIndex = 0

            ' Everything up to and including the first "}}" is copied unchanged. Mid is 1-based,
            ' so headerEnd + 1 characters include both braces.
            headerEnd = InStr(1, strRTF, "}}", CompareMethod.Binary)

            RTF.Append(Mid(strRTF, 1, headerEnd + 1))

            colorTableStart = InStr(headerEnd, strRTF, StringConstants.strRtfColorTable, CompareMethod.Binary)

            ' Without a match, a fixed prefix is written and the new colour gets index 1.
            If colorTableStart = 0 Then
                RTF.Append(StringConstants.strRtfColorTableStart)

                colorTableEnd = headerEnd

                colorIndex = 1
            Else


                colorTableEnd = InStr(colorTableStart, strRTF, "}", CompareMethod.Binary)
                colorTableEnd = colorTableEnd - 1

                rtfPart = Mid(strRTF, headerEnd + 2, colorTableEnd - headerEnd - 1)


                ' Each ';' ends one entry, so colorIndex is the index the appended colour will take.
                ' Two entries give index 2.
                For n = 1 To rtfPart.Length
                    If Mid(rtfPart, n, 1) = ";" Then
                        colorIndex = colorIndex + 1
                    End If
                Next

                RTF.Append(rtfPart)
            End If

            RTF.Append(StringConstants.strRtfRed & Trim(val.R.ToString))
            RTF.Append(StringConstants.strRtfGreen & Trim(val.G.ToString))
            RTF.Append(StringConstants.strRtfBlue & Trim(val.B.ToString))

            RTF.Append(";")


            RTF.Append("}")
            RTF.Append(StringConstants.strRtfHighlight & Trim(colorIndex.ToString))

            ' Skips the table's closing brace that was already re-emitted above.
            rtfPart = Mid(strRTF, colorTableEnd + 2, strRTF.Length - colorTableEnd - 1)

            copyFrom = 1

            ' Copies the rest, dropping each StringConstants.strRtfOldHighlight with the following
            ' characters found in StringConstants.strDigits. A single trailing space is dropped too,
            ' since it ends an RTF control word.
            Do

                highlightPos = InStr(copyFrom, rtfPart, StringConstants.strRtfOldHighlight, CompareMethod.Binary)

                If highlightPos = 0 Then
                    RTF.Append(Mid(rtfPart, copyFrom, rtfPart.Length - copyFrom))
                    Exit Do
                Else
                    wordEnd = highlightPos + 9

                    Do
                        wordEnd = wordEnd + 1

                        If Mid(rtfPart, wordEnd + 1, 1) = " " Then
                            ' Skip the current space.
                            wordEnd = wordEnd + 1
                            Exit Do
                        End If

                    Loop Until InStr(1, StringConstants.strDigits, Mid(rtfPart, wordEnd + 1, 1), CompareMethod.Binary) = 0

                    RTF.Append(Mid(rtfPart, copyFrom, highlightPos - copyFrom))

                    copyFrom = wordEnd + 1

                End If

            Loop
            ' The selection must still cover the same text, or the replacement lands elsewhere.
            Me.SelectedRtf = RTF.ToString
        End Set
    End Property

    Public Sub FindHighlight(ByVal SearchText As String, ByVal HighlightColor As Color, ByVal MatchCase As Boolean, ByVal WholeWords As Boolean)

        Me.SuspendLayout()
        Dim searchpos As Integer = 0
        Dim SearchOption As RichTextBoxFinds
        Dim SearchLength As Integer
        Dim foundAt As Integer
        If SearchText Is Nothing Then
            Exit Sub
        Else


            ' Combines the flags. For example, MatchCase and WholeWords together give MatchCase Or
            ' WholeWord.
            Select Case (MatchCase = True And WholeWords = True)
                Case True
                    SearchOption = RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord
                Case Else
                    Select Case MatchCase
                        Case True
                            SearchOption = RichTextBoxFinds.MatchCase
                        Case False
                            Select Case WholeWords
                                Case True
                                    SearchOption = RichTextBoxFinds.WholeWord
                                Case False
                                    SearchOption = RichTextBoxFinds.None
                                Case Else
                            End Select
                        Case Else
                    End Select
            End Select

            SearchLength = SearchText.Length
            Do
                ' Find selects the match, so the next line colours exactly that text. It returns
                ' -1 when nothing more is found.
                foundAt = Find(SearchText, searchpos, SearchOption)
                If foundAt > -1 Then
                    ' Goes through the shadowed setter above, not the base RichTextBox property.
                    Me.SelectionBackColor = HighlightColor
                End If
                searchpos = foundAt + SearchLength
            Loop Until foundAt = -1

            Me.ResumeLayout()

        End If

    End Sub

    Public Sub TextBackColorSet(ByVal BackColorDefault As Color)

        ' Leaves the whole text selected afterwards.
        Me.SelectAll()
        Me.SelectionBackColor = BackColorDefault

    End Sub

End Class
End Namespace
