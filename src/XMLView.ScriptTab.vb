Imports System.Text.RegularExpressions

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

#Region "Script tab"

    ''' <summary>
    ''' A picture button acts only while it is on (Tag "1"); a menu item always acts.
    ''' </summary>
    Private Function ScriptButtonOff(ByVal sender As Object) As Boolean
        Return TypeOf sender Is PictureBox AndAlso sender.Tag <> "1"
    End Function

    Private Sub SetScriptButton(ByVal btn As PictureBox, ByVal isOn As Boolean, ByVal img As Byte(), ByVal img0 As Byte())
        btn.Tag = IIf(isOn, "1", String.Empty)
        btn.Image = _imageResources.StringImage(IIf(isOn, img, img0))
    End Sub

    ''' <summary>
    ''' Turns Cut, Copy, Paste and Undo on or off as they apply to the script now.
    ''' </summary>
    Private Sub SetEditButtons()
        With _imageResources
            SetScriptButton(btnCut, rchTextBox.SelectionLength > 0, .gifCut, .gifCut0)
            SetScriptButton(btnCopy, rchTextBox.SelectionLength > 0, .gifCopy, .gifCopy0)
            SetScriptButton(btnPaste, System.Windows.Forms.Clipboard.ContainsText, .gifPaste, .gifPaste0)
            SetScriptButton(btnUndo, rchTextBox.CanUndo, .gifUndo, .gifUndo0)
        End With
    End Sub

    ''' <summary>
    ''' Mono's RichTextBox cannot undo a change made through its members (it takes out one
    ''' character more than was put in), so there such a change ends the undo history.
    ''' </summary>
    Private Sub EndMonoUndo()
        If Type.GetType("Mono.Runtime") IsNot Nothing Then rchTextBox.ClearUndo()
    End Sub

    ''' <summary>
    ''' A script button's normal and hover images.
    ''' </summary>
    Private Function ScriptButtonImages(ByVal btn As Object) As Byte()()
        With _imageResources
            If btn Is btnUndo Then Return New Byte()() {.gifUndo, .gifUndo1}
            If btn Is btnCut Then Return New Byte()() {.gifCut, .gifCut1}
            If btn Is btnCopy Then Return New Byte()() {.gifCopy, .gifCopy1}
            If btn Is btnPaste Then Return New Byte()() {.gifPaste, .gifPaste1}
            If btn Is btnFind Then Return New Byte()() {.gifFind, .gifFind1}
            If btn Is btnReplace Then Return New Byte()() {.gifReplace, .gifReplace1}
            If btn Is btnFont Then Return New Byte()() {.gifFont, .gifFont1}
            If btn Is btnComplTag Then Return New Byte()() {.IconVariantTwo, .IconVariantTwoA}
            If btn Is btnDecrIntd Then Return New Byte()() {.IconVariantThree, .IconVariantThreeA}
            Return New Byte()() {.IconVariantFour, .IconVariantFourA}
        End With
    End Function

    ''' <summary>
    ''' The edit buttons first take the script's present state, so a selection made with the mouse
    ''' counts; an enabled button then shows its hover image.
    ''' </summary>
    Private Sub ScriptButtonEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.MouseEnter, btnCut.MouseEnter, btnCopy.MouseEnter, btnPaste.MouseEnter, btnFind.MouseEnter, btnReplace.MouseEnter, btnFont.MouseEnter, btnComplTag.MouseEnter, btnDecrIntd.MouseEnter, btnIncrIntd.MouseEnter
        SetEditButtons()
        If sender.Tag = "1" Then sender.Image = _imageResources.StringImage(ScriptButtonImages(sender)(1))
    End Sub
    Private Sub ScriptButtonLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.MouseLeave, btnCut.MouseLeave, btnCopy.MouseLeave, btnPaste.MouseLeave, btnFind.MouseLeave, btnReplace.MouseLeave, btnFont.MouseLeave, btnComplTag.MouseLeave, btnDecrIntd.MouseLeave, btnIncrIntd.MouseLeave
        If sender.Tag = "1" Then sender.Image = _imageResources.StringImage(ScriptButtonImages(sender)(0))
    End Sub

    Private Sub UndoClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.Click, MenuEditUndo.Click
        If ScriptButtonOff(sender) Then Exit Sub
        rchTextBox.Undo()
        ' Mono's box does not repaint what its Undo changed.
        rchTextBox.Refresh()
        SetEditButtons()
    End Sub

    Private Sub CutClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCut.Click, MenuEditCut.Click
        If ScriptButtonOff(sender) Then Exit Sub
        rchTextBox.Cut()
        EndMonoUndo()
        SetEditButtons()
    End Sub

    Private Sub CopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click, MenuEditCopy.Click
        If ScriptButtonOff(sender) Then Exit Sub
        rchTextBox.Copy()
        SetEditButtons()
    End Sub

    ''' <summary>
    ''' Pastes plain text: the copied RTF would bring its own paragraph end (Mono) or formatting.
    ''' </summary>
    Private Sub PasteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPaste.Click, MenuEditPaste.Click
        If ScriptButtonOff(sender) Then Exit Sub
        rchTextBox.Paste(DataFormats.GetFormat(DataFormats.Text))
        EndMonoUndo()
        SetEditButtons()
    End Sub

    Private Sub SelectAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditSelectAll.Click
        rchTextBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Enables the edit menu's entries that apply to the script now.
    ''' </summary>
    Private Sub OnEditMenuOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuEdit.Opened
        MenuEditUndo.Enabled = rchTextBox.CanUndo
        MenuEditCut.Enabled = rchTextBox.SelectionLength > 0
        MenuEditCopy.Enabled = rchTextBox.SelectionLength > 0
        MenuEditPaste.Enabled = System.Windows.Forms.Clipboard.ContainsText
        MenuEditSelectAll.Enabled = rchTextBox.TextLength > 0
        MenuEditValidate.Enabled = btnValidate.Enabled
    End Sub

    Private Sub FindClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click, MenuEditFind.Click
        If Not ScriptButtonOff(sender) Then ShowFindDialog("Find")
    End Sub

    Private Sub ReplaceClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click, MenuEditReplace.Click
        If Not ScriptButtonOff(sender) Then ShowFindDialog("Replace")
    End Sub

    ''' <summary>
    ''' Repeats the last search; with none made yet it asks for one.
    ''' </summary>
    Private Sub FindNextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditFindNext.Click
        If AppDefaults.FindText = "" Then ShowFindDialog("Find") Else FindInScript()
    End Sub

    ''' <summary>
    ''' Asks for the search in frmFind ("Find" or "Replace") and does the action chosen there.
    ''' </summary>
    Private Sub ShowFindDialog(ByVal mode As String)
        Dim dlg As New frmFind
        dlg.Text = mode
        dlg.ShowDialog()
        rchTextBox.Focus()
        If dlg.Result Then
            Select Case AppDefaults.FindAction
                Case 0 : FindInScript()
                Case 1 : ReplaceInScript()
                Case 2 : ReplaceAllInScript()
            End Select
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Selects the next match of the search text after the selection, or the one before it when
    ''' searching up; says so when there is none. The matches of a new search text are highlighted
    ''' once (frmFind clears FindHighlighted when the text changes).
    ''' </summary>
    Private Function FindInScript() As Boolean
        Dim term As String = AppDefaults.FindText
        Dim options As RichTextBoxFinds = IIf(AppDefaults.FindMatchCase, RichTextBoxFinds.MatchCase, RichTextBoxFinds.None)
        Dim start As Integer = rchTextBox.SelectionStart
        Dim length As Integer = rchTextBox.SelectionLength
        Dim pos As Integer
        If Not AppDefaults.FindHighlighted Then
            ' The highlight is the view's own change, not an edit of the document.
            Dim changed As Boolean = AppDefaults.DocumentChanged
            EventHandlerOFF(True)
            rchTextBox.TextBackColorSet(rchTextBox.BackColor)
            rchTextBox.FindHighlight(term, Color.Yellow, AppDefaults.FindMatchCase, False)
            EventHandlerOFF(False)
            AppDefaults.DocumentChanged = changed
            AppDefaults.FindHighlighted = True
        End If
        If AppDefaults.FindUpward Then
            pos = rchTextBox.Find(term, 0, start, options Or RichTextBoxFinds.Reverse)
        Else
            pos = rchTextBox.Find(term, start + length, options)
        End If
        If pos < 0 Then
            rchTextBox.Select(start, length)
            MessageBox.Show("Cannot find """ & term & """.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        rchTextBox.Select(pos, term.Length)
        rchTextBox.ScrollToCaret()
        Return True
    End Function

    ''' <summary>
    ''' Replaces the selected match, or else the next match found.
    ''' </summary>
    Private Sub ReplaceInScript()
        If StrComp(rchTextBox.SelectedText, AppDefaults.FindText, IIf(AppDefaults.FindMatchCase, CompareMethod.Binary, CompareMethod.Text)) <> 0 Then
            If Not FindInScript() Then Exit Sub
        End If
        rchTextBox.SelectedText = AppDefaults.ReplaceText
        EndMonoUndo()
    End Sub

    Private Sub ReplaceAllInScript()
        Dim compare As CompareMethod = IIf(AppDefaults.FindMatchCase, CompareMethod.Binary, CompareMethod.Text)
        If InStr(rchTextBox.Text, AppDefaults.FindText, compare) = 0 Then
            MessageBox.Show("Cannot find """ & AppDefaults.FindText & """.", "Replace", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            rchTextBox.Text = Replace(rchTextBox.Text, AppDefaults.FindText, AppDefaults.ReplaceText, 1, -1, compare)
            ' Setting Text clears Modified; the replacement is an edit, for the tree and grid to read.
            rchTextBox.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the script's font and remembers it for the next document (PopulateTabs applies it).
    ''' </summary>
    Private Sub FontClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFont.Click, MenuEditFont.Click
        If ScriptButtonOff(sender) Then Exit Sub
        dialogFont1.Font = rchTextBox.Font
        If dialogFont1.ShowDialog() <> DialogResult.OK Then Exit Sub
        rchTextBox.Font = dialogFont1.Font
        AppDefaults.DefaultFontFamily = dialogFont1.Font.Name
        AppDefaults.DefaultFontSize = dialogFont1.Font.Size.ToString
        AppDefaults.DefaultFontStyle = dialogFont1.Font.Style.ToString
    End Sub

    Private Sub DecreaseIndentClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDecrIntd.Click
        If Not ScriptButtonOff(sender) Then IndentLines(False)
    End Sub

    Private Sub IncreaseIndentClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIncrIntd.Click
        If Not ScriptButtonOff(sender) Then IndentLines(True)
    End Sub

    ''' <summary>
    ''' Adds or removes one indent (two spaces, as the XML writers lay the files out; a tab is
    ''' removed too) at the start of each line the selection touches, and selects those lines.
    ''' </summary>
    Private Sub IndentLines(ByVal add As Boolean)
        Dim text As String = rchTextBox.Text
        Dim first As Integer = InStrRev(Mid(text, 1, rchTextBox.SelectionStart), vbLf)
        Dim last As Integer = InStr(rchTextBox.SelectionStart + Math.Max(Len(rchTextBox.SelectedText), 1), text, vbLf)
        If last = 0 Then last = text.Length + 1
        Dim lines() As String = Split(Mid(text, first + 1, last - first - 1), vbLf)
        For i As Integer = 0 To lines.Length - 1
            If add Then
                lines(i) = "  " & lines(i)
            ElseIf Strings.Left(lines(i), 1) = vbTab Then
                lines(i) = Mid(lines(i), 2)
            Else
                lines(i) = Mid(lines(i), 1 + Len(Strings.Left(lines(i), 2)) - Len(LTrim(Strings.Left(lines(i), 2))))
            End If
        Next
        rchTextBox.Select(first, last - first - 1)
        rchTextBox.SelectedText = Join(lines, vbLf)
        rchTextBox.Select(first, Len(Join(lines, vbLf)))
        EndMonoUndo()
    End Sub

    ''' <summary>
    ''' Writes at the caret the end tag of the innermost element still open before it; comments
    ''' and CDATA sections are passed over.
    ''' </summary>
    Private Sub CompleteTagClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComplTag.Click
        If ScriptButtonOff(sender) Then Exit Sub
        Dim openTags As New Stack(Of String)
        Dim before As String = Regex.Replace(Mid(rchTextBox.Text, 1, rchTextBox.SelectionStart), "<!--.*?-->|<!\[CDATA\[.*?\]\]>", "", RegexOptions.Singleline)
        For Each m As Match In Regex.Matches(before, "<(/?)([^\s<>/!?]+)[^<>]*?(/?)>")
            If m.Groups(3).Value = "/" Then
            ElseIf m.Groups(1).Value = "" Then
                openTags.Push(m.Groups(2).Value)
            ElseIf openTags.Contains(m.Groups(2).Value) Then
                Do While openTags.Pop() <> m.Groups(2).Value : Loop
            End If
        Next
        If openTags.Count = 0 Then Exit Sub
        rchTextBox.SelectedText = "</" & openTags.Peek & ">"
        EndMonoUndo()
    End Sub

    ''' <summary>
    ''' Shows the caret's line and column (lines as the validation counts them) and the code of the
    ''' character after it.
    ''' </summary>
    Private Sub ScriptKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rchTextBox.KeyUp
        Dim text As String = rchTextBox.Text
        Dim before As String = Mid(text, 1, rchTextBox.SelectionStart)
        Dim ch As String = Mid(text, rchTextBox.SelectionStart + 1, 1)
        lblLineNumber.Text = StringConstants.strLineNumber & " " & (Len(before) - Len(Replace(before, vbLf, "")) + 1)
        lblColNumber.Text = StringConstants.strColNumber & " " & (Len(before) - InStrRev(before, vbLf) + 1)
        lblAscii.Text = StringConstants.strAscii & If(ch = "", "", " " & AscW(ch))
    End Sub

    ''' <summary>
    ''' An edit marks the document changed and makes Undo usable; the view's own rewrites (eventsOff)
    ''' do not.
    ''' </summary>
    Private Sub ScriptTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.TextChanged
        If eventsOff Then Exit Sub
        AppDefaults.DocumentChanged = True
        SetScriptButton(btnUndo, True, _imageResources.gifUndo, _imageResources.gifUndo0)
    End Sub

#End Region

End Class
End Namespace
