Imports System.Xml.Schema

''' <summary>
''' Schema editing through the schema tree, its menu, Properties and the Legend.
''' </summary>
Public Class SchemaEditTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these three fields hold a fresh schema file
    ''' and form per test, and Dispose closes the form.
    ''' </summary>
    Private ReadOnly form As MainForm
    Private ReadOnly view As XMLView
    Private ReadOnly file As String

    ''' <summary>
    ''' Opens a schema in the main window with the schema tree focused.
    ''' </summary>
    Public Sub New()
        ' The schema gives a sequence of two elements (book, cd), one attribute (owner) and a
        ' named simple type with an empty restriction, which the tests reach by the text of their
        ' tree nodes.
        file = TestFiles.Write("edit.xsd", "<?xml version=""1.0""?>" & vbLf &
            "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""shelf""><xs:complexType>" &
            "<xs:sequence><xs:element name=""book"" type=""xs:string""/><xs:element name=""cd"" type=""xs:string""/></xs:sequence>" &
            "<xs:attribute name=""owner"" type=""xs:string""/></xs:complexType></xs:element>" &
            "<xs:simpleType name=""code""><xs:restriction base=""xs:string""/></xs:simpleType></xs:schema>")
        form = StartTests.Start(file)
        view = form.View
        ' The schema menu's state follows the focus of the tree, so it has to start focused.
        view.tvSchema.Focus()
        TestUi.Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Walks only expanded nodes, in display order, from the first root; it returns Nothing when no
    ''' visible node has that text.
    ''' </summary>
    Private Function Node(ByVal text As String) As TreeNode
        Dim n As TreeNode = view.tvSchema.Nodes(0)
        While n IsNot Nothing AndAlso n.Text <> text
            n = n.NextVisibleNode
        End While
        Return n
    End Function

    ''' <summary>
    ''' Joins the visible node texts with commas, for example "Sequence,book,cd,", so that a test
    ''' can check the order of neighbours with Contains.
    ''' </summary>
    Private Function Tree() As String
        Dim s As String = ""
        Dim n As TreeNode = view.tvSchema.Nodes(0)
        While n IsNot Nothing
            s &= n.Text & ","
            n = n.NextVisibleNode
        End While
        Return s
    End Function

    ''' <summary>
    ''' Focus comes first so the menu commands act on the tree selection and not on the script.
    ''' </summary>
    Private Sub Choose(ByVal text As String)
        view.tvSchema.Focus()
        view.tvSchema.SelectedNode = Node(text)
    End Sub

    Private Sub Answer(ByVal button As Integer)
        ' This has to be registered before the command that shows the paste question, because the
        ' dialog is answered by pressing its Button1 or Button2.
        TestUi.AnswerDialog("frmPasteMsg", Sub(f) CType(f.Controls("Button" & button), IButtonControl).PerformClick())
    End Sub

    <Fact>
    Public Sub RightClickSelectsTheNodeAndTheMenuFollowsTheFocus()
        ' Scrolled to the top row, a node other than the root keeps Delete and the moves.
        form.Height = 160
        view.tvSchema.TopNode = Node("cd")
        Dim cd As TreeNode = Node("cd")
        ' The click lands 2 pixels inside cd's bounds, and the right button alone must select it.
        TestUi.Raise(view.tvSchema, "MouseDown", New MouseEventArgs(MouseButtons.Right, 1, cd.Bounds.X + 2, cd.Bounds.Y + 2, 0))
        Assert.Same(cd, view.tvSchema.SelectedNode)
        Dim menu As ContextMenuStrip = view.tvSchema.ContextMenuStrip
        TestUi.Raise(menu, "Opened")
        Assert.True(view.MenuSchmPrpt.Enabled And view.MenuSchmDelete.Enabled And view.MenuSchmMoveUp.Enabled)
        ' Paste is off because nothing has been copied yet, and Move Down is off because cd is the
        ' last child of the sequence.
        Assert.False(view.MenuSchmPaste.Enabled Or view.MenuSchmMoveDn.Enabled)
        TestUi.Raise(view.tvSchema, "LostFocus")
        TestUi.Raise(menu, "Opened")
        Assert.False(view.MenuSchmPrpt.Enabled)
    End Sub

    <Fact>
    Public Sub NewElementAttributeAndFacetReachTheScriptAndTree()
        Choose("Sequence")
        ' With the paste question answered by Button2, the new element is placed after cd, as the
        ' first check below shows.
        Answer(2)
        view.MenuSchmAdd1.PerformClick()
        Choose("Complex Type")
        ' Here Button1 places the new attribute ahead of owner.
        Answer(1)
        view.MenuSchmAdd2.PerformClick()
        ' An empty restriction takes the facet without a dialog.
        Choose("Restriction")
        view.MenuSchmAddFacet12.PerformClick()
        ' Eight spaces of indent put the new element at the same depth as its siblings inside the
        ' sequence.
        Assert.Contains("<xs:element name=""cd"" type=""xs:string"" />" & vbLf & "        <xs:element name=""New_Element"" />", view.rchTextBox.Text)
        Assert.Contains("<xs:attribute name=""New_Attribute"" />" & vbLf & "      <xs:attribute name=""owner""", view.rchTextBox.Text)
        Assert.Contains("<xs:restriction base=""xs:string"">" & vbLf & "      <xs:whiteSpace value=""collapse"" />", view.rchTextBox.Text)
        Assert.Contains("cd,New_Element,", Tree)
        Assert.Contains("Restriction,WhiteSpaceFacet,", Tree)
        ' Rewritten from the schema, the script still declares the encoding it is kept in.
        Assert.StartsWith("<?xml version=""1.0"" encoding=""utf-8""?>", view.rchTextBox.Text)
    End Sub

    <Fact>
    Public Sub CutCopyPasteAndDeleteChangeScriptAndTree()
        Choose("cd")
        view.MenuSchmCut.PerformClick()
        Assert.DoesNotContain("""cd""", view.rchTextBox.Text)
        Assert.DoesNotContain("cd,", Tree)
        Choose("Sequence")
        ' Button1 puts the pasted cd first in the sequence, ahead of book.
        Answer(1)
        view.MenuSchmPaste.PerformClick()
        Assert.Contains("Sequence,cd,book,", Tree)
        Choose("book")
        view.MenuSchmCopy.PerformClick()
        Assert.Contains("name=""book""", CStr(TestUi.Field(view, "clipboard")))
        Choose("owner")
        view.MenuSchmDelete.PerformClick()
        Assert.DoesNotContain("owner", view.rchTextBox.Text)
        ' Deleting does not write to the view's clipboard field, so the copied book is still held.
        Assert.Contains("name=""book""", CStr(TestUi.Field(view, "clipboard")))
        ' The root is never deleted.
        Choose("Schema:")
        view.MenuSchmDelete.PerformClick()
        Assert.Contains("shelf", view.rchTextBox.Text)
        ' Scrolled, the root is still refused and the top row is cut like any other.
        form.Height = 160
        ' The root is still the selected node after the refused delete, so this cut must leave the
        ' script alone even though code is now the top row.
        view.tvSchema.TopNode = Node("code")
        view.MenuSchmCut.PerformClick()
        ' Scrolled, the caret's line picks its own node, not the top row.
        view.tvSchema.TopNode = Node("cd")
        view.rchTextBox.SelectionStart = view.rchTextBox.Text.IndexOf("""shelf""")
        TestUi.Raise(view.rchTextBox, "GotFocus")
        ' Entering the tree after the script had focus moves the tree selection to the node of the
        ' caret's line.
        TestUi.Raise(view.tvSchema, "MouseEnter")
        Assert.Equal("shelf", view.tvSchema.SelectedNode.Text)
        Choose("code")
        view.MenuSchmCut.PerformClick()
        Assert.Contains("shelf", view.rchTextBox.Text)
        Assert.DoesNotContain("""code""", view.rchTextBox.Text)
    End Sub

    <Fact>
    Public Sub MoveUpAndDownSwapSiblingsAndKeepTheSelection()
        Choose("cd")
        ' The move swaps cd with book both in the script and in the tree, and the selection stays
        ' on the moved node.
        view.MenuSchmMoveUp.PerformClick()
        Assert.Contains("""cd"" type=""xs:string"" />" & vbLf & "        <xs:element name=""book""", view.rchTextBox.Text)
        Assert.Contains("Sequence,cd,book,", Tree)
        Assert.Equal("cd", view.tvSchema.SelectedNode.Text)
        view.MenuSchmMoveDn.PerformClick()
        Assert.Contains("Sequence,book,cd,", Tree)
    End Sub

    <Fact>
    Public Sub EnterOpensPropertiesAndANewNameReachesTheScript()
        Choose("cd")
        Dim shown As Object = Nothing
        ' The dialog is answered by renaming the node's schema object through its type descriptor,
        ' then raising the grid's value-changed event with the old name, as a real edit in the
        ' grid would.
        TestUi.AnswerDialog("frmProperties", Sub(f)
                                                 Dim grid As PropertyView = CType(f, frmProperties).prpView
                                                 shown = grid.SelectedObject
                                                 ComponentModel.TypeDescriptor.GetProperties(shown)("Name").SetValue(shown, "disc")
                                                 TestUi.Invoke(grid, "OnPropertyValueChanged", New PropertyValueChangedEventArgs(grid.SelectedGridItem, "cd"))
                                                 f.Close()
                                             End Sub)
        TestUi.Raise(view.tvSchema, "KeyDown", New KeyEventArgs(Keys.Enter))
        ' The Properties grid is given the node's own Tag object, not a copy, so the rename
        ' changes the schema itself.
        Assert.Same(Node("cd").Tag, shown)
        ' Save takes the change before the mouse reaches the script.
        TestUi.Raise(view.btnSave, "Click")
        Assert.Contains("<xs:element name=""disc"" type=""xs:string"" />", view.rchTextBox.Text)
        Assert.Contains("<xs:element name=""disc"" type=""xs:string"" />", System.IO.File.ReadAllText(file))
        Assert.Contains("book,disc,", Tree)
    End Sub

    <Fact>
    Public Sub PropertiesWarnsOnCollectionsAndCyclesWhiteSpace()
        Choose("Restriction")
        view.MenuSchmAddFacet12.PerformClick()
        Choose("WhiteSpaceFacet")
        ' The node's Tag is the facet object, so its Value can be read directly after the dialog
        ' closes.
        Dim facet As XmlSchemaFacet = Node("WhiteSpaceFacet").Tag
        Dim warning As String = ""
        TestUi.AnswerDialog("frmProperties", Sub(f)
                                                 Dim p As frmProperties = f
                                                 Dim items As GridItemCollection = p.prpView.SelectedGridItem.Parent.GridItems
                                                 ' Selecting the collection property shows a warning
                                                 ' naming it in lblHelp; selecting Value then moves
                                                 ' the facet from collapse on to replace.
                                                 items("UnhandledAttributes").Select()
                                                 warning = p.lblHelp.Text
                                                 items("Value").Select()
                                                 f.Close()
                                             End Sub)
        TestUi.Raise(view.btnSchmPrprt, "Click")
        Assert.Contains("""UnhandledAttributes""", warning)
        Assert.Equal("replace", facet.Value)
        ' The mouse entering the script makes the script be written again from the changed schema.
        TestUi.Raise(view.rchTextBox, "MouseEnter")
        Assert.Contains("<xs:whiteSpace value=""replace"" />", view.rchTextBox.Text)
    End Sub

    <Fact>
    Public Sub LegendButtonOpensTheLegend()
        Dim opened As Boolean
        TestUi.AnswerDialog("Legend", Sub(f)
                                          opened = True
                                          f.Close()
                                      End Sub)
        TestUi.Raise(view.btnLegend, "Click")
        Assert.True(opened)
    End Sub

End Class
