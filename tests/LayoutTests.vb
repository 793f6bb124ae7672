''' <summary>
''' Checks that the main form's XMLView keeps its panes in step and in place, each test opening a
''' fresh copy of the small shelf document through StartTests.Start and disposing the form at the
''' end. The first test edits cells in the grid tab and the text in the script tab, and checks that
''' each change shows up in the saved file, the script, the grid's DataSet and the data tree. The
''' other two tests drag the centre splitter, resize the form and hide and show the schema tree,
''' then compare control bounds. Some tests change shared state (AppDefaults.DefaultTabName and the
''' pnlLWidth registry setting) and put it back before they end.
''' </summary>
Public Class LayoutTests

    ''' <summary>
    ''' Two book rows and one author row, so the author table is the second top-level node of the
    ''' data tree, which the check at the end of the first test relies on.
    ''' </summary>
    Private Const Shelf As String = "<shelf><book><title>Alpha</title></book><book><title>Beta</title></book><author><name>Ann</name></author></shelf>"

    Private Shared Function Open(ByVal path As String) As MainForm
        Return StartTests.Start(path)
    End Function

    <Fact>
    Public Sub GridEditsReachScriptAndFileAndTextEditsReachGridAndTree()
        Dim path As String = TestFiles.Write("layout.xml", Shelf)
        Using form As MainForm = Open(path)
            Dim view As XMLView = form.View
            ' The hint list is shown on the script tab before leaving it, so the later return to
            ' Tab2 can check that it comes back hidden.
            view.TabXML.SelectedTab = view.Tab2
            view.lstbxHints.Visible = True
            view.TabXML.SelectedTab = view.Tab4
            ' Choosing a tab is recorded in the shared AppDefaults, so the test puts "Tab1" back
            ' at the end to keep later tests from starting on the grid.
            Assert.Equal("Tab4", AppDefaults.DefaultTabName)
            ' Cell (1, 0) of the book table is the second book's title, Beta, so saving must write
            ' Gamma in its place.
            view.DGXML.NavigateTo(0, "book")
            view.DGXML.CurrentCell = New DataGridCell(1, 0)
            view.DGXML(1, 0) = "Gamma"
            ' Saving from the grid takes the row still in edit.
            form.SaveFile()
            Assert.Contains("<title>Gamma</title>", File.ReadAllText(path))
            ' Row 0 is Alpha; this edit is not saved, so only the switch to Tab2 can carry Delta
            ' into the script.
            view.DGXML.CurrentCell = New DataGridCell(0, 0)
            view.DGXML(0, 0) = "Delta"
            view.TabXML.SelectedTab = view.Tab2
            Assert.False(view.lstbxHints.Visible)
            Assert.Contains("<title>Delta</title>", view.rchTextBox.Text)
            ' Modified is set by hand, as a typed edit would set it, so that leaving the script
            ' for Tab4 makes the view read the text back into the grid and the tree.
            view.rchTextBox.Text = view.rchTextBox.Text.Replace("Ann", "Bea")
            view.rchTextBox.Modified = True
            view.TabXML.SelectedTab = view.Tab4
            Assert.Equal("Bea", CType(view.DGXML.DataSource, DataSet).Tables("author").Rows(0)("name"))
            ' The path runs from the author table node to its name node and then to that node's
            ' value.
            Assert.Equal("Bea", view.XMLTrVw.DBtrVw.Nodes(1).Nodes(0).Nodes(0).Text)
            ' The re-read leaves only the selected page showing.
            Assert.False(CType(view.Tab1, Control).Visible)
        End Using
        AppDefaults.DefaultTabName = "Tab1"
    End Sub

    <Fact>
    Public Sub SplitterDragMovesTheBoundaryAndResizingKeepsTheLayout()
        Using form As MainForm = Open(TestFiles.Write("layout.xml", Shelf))
            Dim view As XMLView = form.View
            Dim width As Integer = view.pnlLWidth
            ' Only X changes, from 1 to 41, so the drag is 40 pixels and pnlLWidth must grow by
            ' exactly 40 (for example 200 to 240).
            TestUi.Raise(view.spltrCenter, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 5, 0))
            TestUi.Raise(view.spltrCenter, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 41, 5, 0))
            TestUi.Raise(view.spltrCenter, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 41, 5, 0))
            Assert.Equal(width + 40, view.pnlLWidth)
            Assert.Equal(CStr(width + 40), GetSetting("XMLView", "Positions", "pnlLWidth"))
            ' DoEvents lets the resize layout run before the bounds are read; narrowing the form
            ' must not take width from the tree pane.
            form.Width -= 100
            Application.DoEvents()
            Assert.Equal(width + 40, view.tvSchema.Width)
            Assert.Equal(view.spltrCenter.Right, view.TabXML.Left)
            Assert.Equal(view.TopPanel.ClientSize.Width, view.TabXML.Right)
            ' The script sits under its button row down to the status bar; the data tree under its buttons.
            Assert.Equal(New Rectangle(0, 25, view.Tab2.ClientSize.Width, view.pnlTabXML.Top - 25), view.rchTextBox.Bounds)
            Assert.Equal(New Rectangle(0, 25, view.Panel1.Width, view.Panel1.Height - 25), view.XMLTrVw.Bounds)
            ' The width is saved through the same registry setting that the drag wrote, so the
            ' next test starts from the old width.
            SaveSetting("XMLView", "Positions", "pnlLWidth", CStr(width))
        End Using
    End Sub

    <Fact>
    Public Sub SchemaTreeHidesAndShowsAndComesBackAfterPlainText()
        Dim path As String = TestFiles.Write("layout.xml", Shelf)
        Using form As MainForm = Open(path)
            Dim view As XMLView = form.View
            Dim width As Integer = view.tvSchema.Width
            TestUi.Raise(view.btnHideStructureTree, "Click")
            Assert.False(view.tvSchema.Visible)
            Assert.False(view.spltrCenter.Visible)
            Assert.Equal(view.TopPanel.ClientSize.Width, view.TabXML.Width)
            ' With the tree gone, the tabs take the whole width and move up to one pixel under the
            ' row of new-document buttons.
            Assert.Equal(view.NewXmlButton.Bottom + 1, view.TabXML.Top)
            Assert.Equal("Show XML Schema Structure Tree", view.BtnTips.GetToolTip(view.btnHideStructureTree))
            TestUi.Raise(view.btnHideStructureTree, "Click")
            Assert.True(view.tvSchema.Visible)
            Assert.Equal(width, view.tvSchema.Width)
            Assert.Equal(view.spltrCenter.Right, view.TabXML.Left)
            ' A plain-text file folds the tree pane away; the next XML file gets it back.
            view.PopulateTabs(TestFiles.Write("notes.txt", "plain"))
            ' A width of 1 rather than a hidden pane; the next check makes sure the folded pane
            ' does not cover the Open button.
            Assert.Equal(1, view.tvSchema.Width)
            Assert.Same(view.btnOpen, view.TopPanel.GetChildAtPoint(view.btnOpen.Location + New Size(5, 5)))
            view.PopulateTabs(path)
            Assert.Equal(width, view.tvSchema.Width)
        End Using
    End Sub

End Class
