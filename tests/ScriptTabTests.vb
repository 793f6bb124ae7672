''' <summary>
''' The Script tab's commands, driven through the view's own buttons, menu and dialogs.
''' </summary>
Public Class ScriptTabTests

    Private Shared Function Open(ByVal content As String) As MainForm
        ' Open resets the shared find settings and DocumentChanged because Find Next and later
        ' tests read them from AppDefaults, not from the form.
        Dim form As MainForm = StartTests.Start(TestFiles.Write("script.xml", content))
        form.View.TabXML.SelectedTab = form.View.Tab2
        form.View.rchTextBox.Select(0, 0)
        AppDefaults.DocumentChanged = False
        AppDefaults.FindText = ""
        AppDefaults.FindMatchCase = False
        AppDefaults.FindUpward = False
        Return form
    End Function

    ''' <summary>
    ''' Presses a script button the way the mouse does: entering it first brings its state up to date.
    ''' </summary>
    Private Shared Sub Press(ByVal btn As Control)
        TestUi.Raise(btn, "MouseEnter")
        TestUi.Raise(btn, "Click")
    End Sub

    ''' <summary>
    ''' Answers the next frmFind: fills it and presses the named button (btnFind_Click, ...).
    ''' </summary>
    Private Shared Sub AnswerFind(ByVal find As String, ByVal replace As String, ByVal matchCase As Boolean, ByVal up As Boolean, ByVal handler As String)
        TestUi.AnswerDialog("frmFind", Sub(f)
                                           Dim d As frmFind = f
                                           d.cbxFind.Text = find
                                           d.cbxReplace.Text = replace
                                           d.chbMatch.CheckState = If(matchCase, CheckState.Checked, CheckState.Unchecked)
                                           d.chbUp.CheckState = If(up, CheckState.Checked, CheckState.Unchecked)
                                           ' The handler is called by name through TestUi.Invoke,
                                           ' with the dialog as sender, after the fields are
                                           ' filled in as a user would fill them.
                                           TestUi.Invoke(d, handler, d, EventArgs.Empty)
                                       End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next message box and tells whether one came.
    ''' </summary>
    Private Shared Function ExpectMessage() As Func(Of Boolean)
        ' The flag is captured by the lambdas, so the returned function has to be called after the
        ' command that may show the message box.
        Dim shown As Boolean = False
        TestUi.AnswerDialog("MessageBoxForm", Sub(f)
                                                  shown = True
                                                  f.Close()
                                              End Sub)
        Return Function() shown
    End Function

    <Fact>
    Public Sub FindHonoursCaseAndDirectionAndSaysWhenNothingMatches()
        Using form As MainForm = Open("<r>Beta beta Beta</r>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            ' In "<r>Beta beta Beta</r>" the words start at 3, 8 and 13, so a case-sensitive
            ' downward search finds only offset 8.
            AnswerFind("beta", "", True, False, "btnFind_Click")
            Press(form.View.btnFind)
            Assert.Equal({8, 4}, {box.SelectionStart, box.SelectionLength})
            ' Find Next repeats it: no later lower-case match, so it says so and keeps the selection.
            Dim told As Func(Of Boolean) = ExpectMessage()
            form.View.MenuEditFindNext.PerformClick()
            Assert.True(told())
            Assert.Equal({8, 4}, {box.SelectionStart, box.SelectionLength})
            ' A case-insensitive upward search from the selection at 8 reaches "Beta" at 3.
            AnswerFind("beta", "", False, True, "btnFind_Click")
            form.View.MenuEditFind.PerformClick()
            Assert.Equal({3, 4}, {box.SelectionStart, box.SelectionLength})
            Assert.False(AppDefaults.DocumentChanged)
            ' A new term far into a long script is highlighted match by match, in well under the
            ' seconds a step of one term length at a time took.
            box.Text = "<r>" & String.Join(vbLf, Enumerable.Repeat("<a>alpha</a>", 4000)) & "gamma</r>"
            AnswerFind("gamma", "", False, False, "btnFind_Click")
            Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            Press(form.View.btnFind)
            Assert.InRange(watch.ElapsedMilliseconds, 0, 3000)
            ' The script ends with "gamma</r>", nine characters, so the match starts at TextLength
            ' - 9.
            Assert.Equal({box.TextLength - 9, 5}, {box.SelectionStart, box.SelectionLength})
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceChangesOneMatchAndReplaceAllEveryMatchOnly()
        Using form As MainForm = Open("<r>cat Cat cat concat</r>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            ' With match case on, only "Cat" at offset 7 is replaced.
            AnswerFind("Cat", "dog", True, False, "btnReplace_Click")
            Press(form.View.btnReplace)
            Assert.Equal("<r>cat dog cat concat</r>", box.Text)
            ' Replace All ignores case and word bounds, so both remaining "cat" words and the
            ' "cat" inside "concat" become "bird".
            AnswerFind("cat", "bird", False, False, "btnReplaceAll_Click")
            form.View.MenuEditReplace.PerformClick()
            Assert.Equal("<r>bird dog bird conbird</r>", box.Text)
            Assert.True(AppDefaults.DocumentChanged)
            AnswerFind("cow", "x", False, False, "btnReplaceAll_Click")
            Dim told As Func(Of Boolean) = ExpectMessage()
            form.View.MenuEditReplace.PerformClick()
            Assert.True(told())
            Assert.Equal("<r>bird dog bird conbird</r>", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceAllReachesTheTreeAndTheGrid()
        Using form As MainForm = Open("<people><person><name>Ann</name><city>Leeds</city></person><person><name>Bob</name><city>Leeds</city></person></people>")
            AnswerFind("Leeds", "Paris", False, False, "btnReplaceAll_Click")
            form.View.MenuEditReplace.PerformClick()
            form.View.TabXML.SelectedTab = form.View.Tab3
            Assert.Equal("Paris", form.View.XMLTrVw.DBtrVw.Nodes(0).Nodes(1).Nodes(1).Text)
            ' Both the data tree and the person table of the data set must show the new city after
            ' the switch to Tab3.
            Assert.Equal("Paris", form.View.ds.Tables("person").Rows(0)("city"))
        End Using
    End Sub

    <Fact>
    Public Sub IndentAddsAndRemovesOneLevelOnTheSelectedLines()
        Using form As MainForm = Open("<r>" & vbLf & "<a/>" & vbLf & vbTab & "<b/>" & vbLf & "  <c/>" & vbLf & "</r>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            ' To the end of the <c/> line: Mono counts each line break in a selection twice.
            box.Select(6, 15)
            Press(form.View.btnIncrIntd)
            ' Indent adds two spaces at the start of each selected line, even before an existing
            ' tab.
            Assert.Equal("<r>" & vbLf & "  <a/>" & vbLf & "  " & vbTab & "<b/>" & vbLf & "    <c/>" & vbLf & "</r>", box.Text)
            Press(form.View.btnDecrIntd)
            Press(form.View.btnDecrIntd)
            ' Each outdent takes off two spaces or one tab, and a line with no indent stays as it
            ' is, so after two presses every line sits at column 0.
            Assert.Equal("<r>" & vbLf & "<a/>" & vbLf & "<b/>" & vbLf & "<c/>" & vbLf & "</r>", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CompleteTagClosesTheInnermostOpenElement()
        ' b is self-closed, the c tag sits in a comment and d is closed, so the innermost element
        ' still open is a and then r.
        Dim text As String = "<r><a x=""1""><b/><!-- <c> --><d>t</d>"
        Using form As MainForm = Open("<r/>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            box.Text = text
            box.Select(box.TextLength, 0)
            Press(form.View.btnComplTag)
            Press(form.View.btnComplTag)
            ' The third press finds nothing left open and leaves the text as it is.
            Press(form.View.btnComplTag)
            Assert.Equal(text & "</a></r>", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StatusLabelsFollowTheCaret()
        Using form As MainForm = Open("<r>" & vbLf & "  <a/>" & vbLf & "</r>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            box.Select(6, 0)
            TestUi.Raise(box, "KeyUp", New KeyEventArgs(Keys.Right))
            Assert.Equal({"Ln 2", "Col 3", "ASCII 60"}, {form.View.lblLineNumber.Text, form.View.lblColNumber.Text, form.View.lblAscii.Text})
            ' At the end of "</r>" the caret is in column 5 with no character after it, so the
            ' code label is left without a number.
            box.Select(box.TextLength, 0)
            TestUi.Raise(box, "KeyUp", New KeyEventArgs(Keys.End))
            Assert.Equal({"Ln 3", "Col 5", "ASCII"}, {form.View.lblLineNumber.Text, form.View.lblColNumber.Text, form.View.lblAscii.Text})
        End Using
    End Sub

    <Fact>
    Public Sub EditCommandsFollowTheMenuStateAndMarkTheDocumentChanged()
        Using form As MainForm = Open("<r>abc</r>")
            Dim view As XMLView = form.View
            Dim box As RSRichTextBox = view.rchTextBox
            ' The edit menu is a private field, and raising its Opened event is what updates the
            ' Cut item from the selection.
            Dim menu As ContextMenuStrip = TestUi.Field(view, "_menuEdit")
            TestUi.Raise(menu, "Opened")
            Assert.False(view.MenuEditCut.Enabled)
            ' Offsets 3 to 5 select "abc", which the cut then places on the clipboard for the
            ' paste below.
            box.Select(3, 3)
            TestUi.Raise(menu, "Opened")
            Assert.True(view.MenuEditCut.Enabled)
            Press(view.btnCut)
            Assert.Equal("<r></r>", box.Text)
            Assert.True(AppDefaults.DocumentChanged)
            box.Select(7, 0)
            TestUi.Raise(menu, "Opened")
            view.MenuEditPaste.PerformClick()
            Assert.Equal("<r></r>abc", box.Text)
            view.MenuEditSelectAll.PerformClick()
            Assert.Equal(box.TextLength, box.SelectionLength)
            ' The view's own rewrites leave the document unchanged.
            AppDefaults.DocumentChanged = False
            ' EventHandlerOFF(True) turns the view's text handlers off, so the assignment does not
            ' count as a user edit.
            TestUi.Invoke(view, "EventHandlerOFF", True)
            box.Text = "<r/>"
            TestUi.Invoke(view, "EventHandlerOFF", False)
            Assert.False(AppDefaults.DocumentChanged)
        End Using
    End Sub

    <Fact>
    Public Sub FontIsKeptForTheNextDocument()
        ' The font defaults are shared AppDefaults, so they are saved here and put back in
        ' Finally, whether or not the test passes.
        Dim family As String = AppDefaults.DefaultFontFamily, size As String = AppDefaults.DefaultFontSize, style As String = AppDefaults.DefaultFontStyle
        Try
            Using form As MainForm = Open("<r/>")
                Dim dialog As FontDialog = form.View.dialogFont1
                TestUi.AnswerDialog("DialogForm", Sub(f)
                                                      dialog.Font = New Font(FontFamily.GenericMonospace, 14, FontStyle.Bold)
                                                      f.AcceptButton.PerformClick()
                                                  End Sub)
                Press(form.View.btnFont)
                Assert.Equal(14, form.View.rchTextBox.Font.Size)
                form.View.XMLfileName = "next.xml"
                form.View.PopulateTabs(TestFiles.Write("next.xml", "<n/>"))
                Assert.Equal(FontFamily.GenericMonospace.Name, form.View.rchTextBox.Font.Name)
                Assert.Equal(14, form.View.rchTextBox.Font.Size)
                Assert.Equal("Bold", AppDefaults.DefaultFontStyle)
            End Using
        Finally
            AppDefaults.DefaultFontFamily = family : AppDefaults.DefaultFontSize = size : AppDefaults.DefaultFontStyle = style
        End Try
    End Sub

    <Fact>
    Public Sub ListMembersInsertsTheChosenHint()
        Using form As MainForm = Open("<r/>")
            Dim box As RSRichTextBox = form.View.rchTextBox
            ' Offset 7 is just after "<an", so the hint list is filtered by that prefix and Enter
            ' replaces it with the whole annotation element.
            box.Text = "<r>" & vbLf & "<an" & vbLf & "</r>"
            box.Select(7, 0)
            TestUi.Raise(form.View.btnListMbrs, "Click")
            Assert.True(form.View.lstbxHints.Visible)
            TestUi.Raise(form.View.lstbxHints, "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("<r>" & vbLf & "<annotation id=""""></annotation>" & vbLf & "</r>", box.Text)
            Assert.False(form.View.lstbxHints.Visible)
        End Using
    End Sub

End Class
