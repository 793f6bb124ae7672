''' <summary>
''' Tests of the XMLView tree tab: label edits, copy, cut and paste, find and replace, and the font
''' button, each checked against the DataSet, the tree nodes and the saved file or script text.
''' ShelfView builds a view on a bare form from an in-memory DataSet, while the MainForm tests load
''' a temp file named through AppDefaults.CommandLineFile and reset that setting and DefaultTabName
''' afterwards. Tree nodes are reached as table, then row, then field. A modal dialog is answered by
''' arming TestUi.AnswerDialog before the click that opens it, since its timer ticks inside the
''' dialog's message loop.
''' </summary>
Public Class TreeTabTests

    ''' <summary>
    ''' An XMLView in a shown form whose Tree tab holds two tables of three rows built here; year
    ''' takes only numbers.
    ''' </summary>
    Private Shared Function ShelfView(ByVal form As Form) As XMLView
        Dim ds As New DataSet("shelf")
        Dim book As DataTable = ds.Tables.Add("book")
        book.Columns.Add("title")
        ' Year is typed Integer so that a label such as "soon" fails to convert and the edit can
        ' be seen to be refused.
        book.Columns.Add("year", GetType(Integer))
        Dim author As DataTable = ds.Tables.Add("author")
        author.Columns.Add("name")
        For i As Integer = 0 To 2
            ' Row i gets title "Book" & i and year 2000 + i, so row 0 is Book0/2000 and row 2 is
            ' Book2/2002.
            book.Rows.Add("Book" & i, 2000 + i)
            author.Rows.Add("Author" & i)
        Next
        Dim view As New XMLView
        form.Controls.Add(view)
        ' The form is shown before the tree control goes into the view's panel and gets its data.
        form.Show()
        view.Panel1.Controls.Add(view.XMLTrVw)
        ' Both references point at the same DataSet, since the tests read rows through view.ds as
        ' well as through XMLTrVw.DataSet.
        view.ds = ds
        view.XMLTrVw.DataSet = ds
        Return view
    End Function

    ''' <summary>
    ''' Edits a node's label the way the user does: the edit box opens, takes the text and closes.
    ''' </summary>
    Private Shared Sub EditLabel(ByVal node As TreeNode, ByVal text As String)
        node.BeginEdit()
        ' The label edit box opened by BeginEdit is a child control of the TreeView, so typing
        ' into every child puts the text in it.
        For Each box As Control In node.TreeView.Controls
            box.Text = text
        Next
        ' False commits the edit rather than cancelling it, which sends the text through the
        ' tree's label-edit handling.
        node.EndEdit(False)
    End Sub

    Private Shared Function Titles(ByVal view As XMLView) As String
        ' Titles are joined in row order with a space after each, and Trim drops the last one,
        ' e.g. "Book0 Book1 Book2".
        Dim text As String = ""
        For Each row As DataRow In view.ds.Tables("book").Rows
            text &= row("title") & " "
        Next
        Return Trim(text)
    End Function

    <Fact>
    Public Sub TreeShowsTheDataAndPutsFieldEditsIntoIt()
        Using form As New Form
            Dim view As XMLView = ShelfView(form)
            Dim tree As TreeView = view.XMLTrVw.DBtrVw
            ' Table nodes follow the table order, and each table node has one child per row.
            Assert.Equal(New String() {"book", "author"}, New String() {tree.Nodes(0).Text, tree.Nodes(1).Text})
            Assert.Equal(3, tree.Nodes(1).Nodes.Count)
            ' A grid edit finds its field node by the node's Tag.
            view.ReWriteXMLTree("shelf.book", 1, 1, "1999", "year")
            ' Field nodes follow the column order, so Nodes(1) under book row 1 is its year.
            Assert.Equal("1999", tree.Nodes(0).Nodes(1).Nodes(1).Text)
            EditLabel(tree.Nodes(1).Nodes(2).Nodes(0), "Omega")
            Assert.Equal("Omega", view.XMLTrVw.DataSet.Tables("author").Rows(2)("name"))
            Assert.True(view.XMLTrVw.Modified)
            ' A value the column cannot take is refused; table and row nodes are not edited.
            EditLabel(tree.Nodes(0).Nodes(0).Nodes(1), "soon")
            ' The label reverts to 2000 and the row keeps 2000, because "soon" cannot go into an
            ' Integer column.
            Assert.Equal("2000", tree.Nodes(0).Nodes(0).Nodes(1).Text)
            Assert.Equal(2000, view.ds.Tables("book").Rows(0)("year"))
            tree.Nodes(0).Nodes(0).BeginEdit()
            ' Starting an edit on a row node leaves it out of edit mode.
            Assert.False(tree.Nodes(0).Nodes(0).IsEditing)
        End Using
    End Sub

    <Fact>
    Public Sub TreeEditReachesTheSavedFileAndTheScriptWithTheProlog()
        Dim path As String = TestFiles.Write("treeedit.xml", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<!-- list -->" & vbLf _
                & "<shelf><book><title>Alpha</title></book><book><title>Beta</title></book><author><name>Ann</name></author></shelf>")
        ' The file is named before MainForm is built so that the form opens it on start.
        AppDefaults.CommandLineFile = path & " "
        Using form As New MainForm
            form.Show()
            Application.DoEvents()
            Dim view As XMLView = form.View
            ' Tab3 holds the tree, Tab2 the script text and Tab4 the grid.
            view.TabXML.SelectedTab = view.Tab3
            Dim tree As TreeView = view.XMLTrVw.DBtrVw
            ' Row 1 of the first table is the Beta book, and field 0 is its title.
            EditLabel(tree.Nodes(0).Nodes(1).Nodes(0), "Omega")
            form.SaveFile()
            Dim saved As String = File.ReadAllText(path)
            Assert.StartsWith("<?xml version=""1.0"" encoding=""utf-8""?>", saved)
            Assert.Contains("<!-- list -->", saved)
            Assert.Contains("<title>Omega</title>", saved)
            EditLabel(tree.Nodes(1).Nodes(0).Nodes(0), "Zed")
            view.TabXML.SelectedTab = view.Tab2
            ' Moving to the script tab rebuilds its text, which then carries the tree edit along
            ' with the comment from the prolog.
            Assert.Contains("<name>Zed</name>", view.rchTextBox.Text)
            Assert.Contains("<!-- list -->", view.rchTextBox.Text)
        End Using
        ' Both settings are restored so that later tests start with no file and with Tab1.
        AppDefaults.CommandLineFile = ""
        AppDefaults.DefaultTabName = "Tab1"
    End Sub

    <Fact>
    Public Sub TreeTabCountsItsOwnRowsAfterTheGridShowedATable()
        Using form As New MainForm
            Dim view As XMLView = GridTabTests.Open(form, "count.xml", GridTabTests.Orders)
            view.DGXML.NavigateTo(0, "order")
            view.TabXML.SelectedTab = view.Tab3
            ' The label must give the count for the tree's own data, not for the table the grid
            ' last showed.
            Assert.Equal("Rows: 7", view.XMLTrVw.lblRows.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TreeTabShowsGridEditsTheScriptOrASaveTookFirst()
        Using form As MainForm = StartTests.Start(TestFiles.Write("stale.xml", GridTabTests.Orders) & " ")
            Dim view As XMLView = form.View
            view.TabXML.SelectedTab = view.Tab4
            view.DGXML.NavigateTo(0, "order")
            ' "Bobby" reaches the tree after a visit to the script tab, and "Bo" after a save, so
            ' both ways of leaving the grid are covered.
            For Each name As String In {"Bobby", "Bo"}
                view.DGXML.Focus()
                ' The grid cell is row 1, column 0, which the tree shows as the first field of row
                ' 1 of the first table.
                view.DGXML.CurrentCell = New DataGridCell(1, 0)
                view.DGXML.Controls(0).Text = name
                If name = "Bo" Then form.SaveFile() Else view.TabXML.SelectedTab = view.Tab2
                view.TabXML.SelectedTab = view.Tab3
                Assert.Equal(name, view.XMLTrVw.DBtrVw.Nodes(0).Nodes(1).Nodes(0).Text)
                view.TabXML.SelectedTab = view.Tab4
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CopyPasteDuplicatesAndCutPasteMovesARow()
        Using form As New Form
            Dim view As XMLView = ShelfView(form)
            Dim tree As TreeView = view.XMLTrVw.DBtrVw
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            TestUi.Raise(view.btnTreeCopy, "Click")
            tree.SelectedNode = tree.Nodes(0).Nodes(1)
            TestUi.Raise(view.btnTreePaste, "Click")
            ' A copied row pasted onto a selected row goes in right after it.
            Assert.Equal("Book0 Book1 Book0 Book2", Titles(view))
            tree.SelectedNode = tree.Nodes(0).Nodes(1)
            TestUi.Raise(view.btnTreeCut, "Click")
            tree.SelectedNode = tree.Nodes(0)
            TestUi.Raise(view.btnTreePaste, "Click")
            ' A cut row pasted onto the table node goes to the end of that table.
            Assert.Equal("Book0 Book0 Book2 Book1", Titles(view))
            Assert.Equal(4, tree.Nodes(0).Nodes.Count)
            ' After the paste the selection moves to the pasted row, whose first field is Book1.
            Assert.Equal("Book1", tree.SelectedNode.Nodes(0).Text)
            Assert.True(view.XMLTrVw.Modified)
            ' A row goes only into its own table.
            tree.SelectedNode = tree.Nodes(1).Nodes(0)
            TestUi.Raise(view.btnTreePaste, "Click")
            ' The clipboard still holds a book row, so pasting it onto an author row leaves the
            ' author table at three rows.
            Assert.Equal(3, view.ds.Tables("author").Rows.Count)
        End Using
        ' A cut row moves with its child rows.
        Dim path As String = TestFiles.Write("cutrows.xml", "<library><shelf id=""s1""><book>Alpha</book><book>Beta</book></shelf><shelf id=""s2""/></library>")
        AppDefaults.CommandLineFile = path & " "
        Using form As New MainForm
            form.Show()
            Dim view As XMLView = form.View
            view.TabXML.SelectedTab = view.Tab3
            Dim tree As TreeView = view.XMLTrVw.DBtrVw
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            TestUi.Raise(view.btnTreeCut, "Click")
            tree.SelectedNode = tree.Nodes(0)
            TestUi.Raise(view.btnTreePaste, "Click")
            form.SaveFile()
            ' Shelf s1, cut and pasted onto the table node, is saved after s2 and still holds both
            ' of its books.
            Assert.Matches("(?s)""s2"".*""s1"">\s*<book>Alpha</book>\s*<book>Beta</book>", File.ReadAllText(path))
        End Using
        AppDefaults.CommandLineFile = ""
        AppDefaults.DefaultTabName = "Tab1"
    End Sub

    <Fact>
    Public Sub FindSelectsTheNodeAndReplaceAllChangesTheFields()
        Using form As New Form
            Dim view As XMLView = ShelfView(form)
            view.btnTreeFind.Tag = "1"
            view.btnTreeReplace.Tag = "1"
            Dim tree As TreeView = view.XMLTrVw.DBtrVw
            TestUi.AnswerDialog("frmFind", Sub(f)
                                               CType(f, frmFind).cbxFind.Text = "author1"
                                               CType(f, frmFind).btnFind.PerformClick()
                                           End Sub)
            TestUi.Raise(view.btnTreeFind, "Click")
            ' Finding "author1" selects the field node of author row 1, not its row node.
            Assert.Same(tree.Nodes(1).Nodes(1).Nodes(0), tree.SelectedNode)
            TestUi.AnswerDialog("frmFind", Sub(f)
                                               CType(f, frmFind).cbxFind.Text = "Book"
                                               CType(f, frmFind).cbxReplace.Text = "Tome"
                                               CType(f, frmFind).btnReplaceAll.PerformClick()
                                           End Sub)
            TestUi.Raise(view.btnTreeReplace, "Click")
            ' Replace All changes every title in the DataSet.
            Assert.Equal("Tome0 Tome1 Tome2", Titles(view))
            Assert.Equal("Tome2", tree.Nodes(0).Nodes(2).Nodes(0).Text)
            ' The table node's label stays "book", so only field nodes are touched.
            Assert.Equal("book", tree.Nodes(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub FontButtonSetsTheTreeFontAndKeepsIt()
        ' The stored style is kept so it can be put back at the end, since the font button changes
        ' the shared setting.
        Dim style As String = AppDefaults.TreeFontStyle
        Using form As New Form
            Dim view As XMLView = ShelfView(form)
            view.btnTreeFont.Tag = "1"
            TestUi.AnswerDialog("DialogForm", Sub(f)
                                                  For Each c As Control In f.Controls
                                                      If TypeOf c Is ListBox AndAlso CType(c, ListBox).Items.Contains("Bold Italic") Then CType(c, ListBox).SelectedItem = "Bold Italic"
                                                  Next
                                                  For Each c As Control In f.Controls
                                                      If c.Text = "OK" Then CType(c, System.Windows.Forms.Button).PerformClick()
                                                  Next
                                              End Sub)
            TestUi.Raise(view.btnTreeFont, "Click")
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, view.XMLTrVw.DBtrVw.Font.Style)
            ' The setting is checked as well as the live font, so the style chosen in the dialog
            ' is kept.
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, view.XMLTrVw.FontValue(AppDefaults.TreeFontStyle))
        End Using
        AppDefaults.TreeFontStyle = style
    End Sub

End Class
