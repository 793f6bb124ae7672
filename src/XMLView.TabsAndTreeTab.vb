Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' True while the schema tree and its splitter are hidden and the tabs take their room.
    ''' </summary>
    Private structureTreeHidden As Boolean
    ''' <summary>
    ''' Where in the splitter the mouse took hold of it.
    ''' </summary>
    Private splitterGrab As Integer
    ''' <summary>
    ''' The values of the row last cut or copied in the Tree tab, and its table's name; for a cut
    ''' row also its child rows, each as its relation, its parent's place (0 the cut row, n the nth
    ''' child row kept) and its values.
    ''' </summary>
    Private treeClipboard() As Object
    Private treeClipboardTable As String
    Private treeClipboardRows As ArrayList

#Region "Tabs"

    ''' <summary>
    ''' Remembers the tab for the next file and keeps script, tree and grid in step: entering the
    ''' Script tab writes the data's edits into it, leaving it after the text changed reads the text
    ''' into the tree and grid, and entering the Tree tab after grid edits builds the tree anew.
    ''' The Tree tab's Rows label counts the tree's own rows on each entry.
    ''' </summary>
    Private Sub TabXMLSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabXML.SelectedIndexChanged
        lstbxHints.Visible = False
        If TabXML.SelectedTab Is Nothing Then Exit Sub
        AppDefaults.DefaultTabName = TabXML.SelectedTab.Name
        If TabXML.SelectedTab Is Tab2 Then
            ScriptFromData()
        ElseIf editMode = 0 And rchTextBox.Modified Then
            EventHandlerOFF(True)
            PopulateTabs(rchTextBox.Text, 0, StringConstants.strXmlExtn)
            EventHandlerOFF(False)
        ElseIf TabXML.SelectedTab Is Tab3 AndAlso ds IsNot Nothing AndAlso XMLTrVw.DataSet Is ds AndAlso ds.HasChanges Then
            XMLTrVw.DataSet = ds
            XMLTrVw.Modified = True
        End If
        If TabXML.SelectedTab Is Tab3 Then XMLTrVw.lblRows.Text = StringConstants.strRowsCountPrefix & XMLTrVw.DataSetRecordsCount(XMLTrVw.DataSet)
    End Sub

    ''' <summary>
    ''' Writes the data back into the script when the tree or the grid changed it since the script
    ''' was last read or written: the prolog kept in TopStringsEdit, then the DataSet's XML, through
    ''' a temporary file that ReWriteXMLScript shows. A schema takes its pending Properties change,
    ''' as when the mouse reaches the script.
    ''' </summary>
    Friend Sub ScriptFromData()
        If editMode = 1 Then RecompileSchemaOnMouseDown(rchTextBox, Nothing)
        If editMode <> 0 OrElse ds Is Nothing OrElse XMLTrVw.DataSet IsNot ds Then Exit Sub
        ' Leaving the grid, as a tab click does, takes its cell's edit box and drops an untouched
        ' new row.
        If DGXML.ContainsFocus Then TabXML.Focus()
        ' A grid row still in edit holds its new values apart until the edit ends.
        If DGXML.DataSource IsNot Nothing Then DGXML.BindingContext(DGXML.DataSource, DGXML.DataMember).EndCurrentEdit()
        If Not XMLTrVw.Modified And Not ds.HasChanges Then Exit Sub
        Dim text As New System.IO.StringWriter
        Dim prolog(,) As String = XMLTrVw.TopStringsEdit
        For i As Integer = 0 To UBound(prolog, 1)
            Select Case prolog(i, 0)
                Case "XmlDeclaration", "ProcessingInstruction"
                    text.WriteLine("<?" & prolog(i, 1) & " " & prolog(i, 2) & "?>")
                Case "Comment"
                    text.WriteLine("<!--" & prolog(i, 2) & "-->")
                Case "DocumentType"
                    text.WriteLine("<!DOCTYPE " & Trim(prolog(i, 1) & " " & prolog(i, 3)) & IIf(prolog(i, 2) <> "", " [" & prolog(i, 2) & "]", "") & ">")
            End Select
        Next
        ds.WriteXml(text, XmlWriteMode.IgnoreSchema)
        Dim tempFile As String = AppDefaults.UserDataFolder & "TempTree.xml"
        ' Written the way ReWriteXMLScript reads it: in the document's encoding, Unicode for UTF-16.
        System.IO.File.WriteAllText(tempFile, text.ToString, IIf(isUtf16, System.Text.Encoding.Unicode, RSRichTextBox.DeclaredEncoding))
        EventHandlerOFF(True)
        ReWriteXMLScript(tempFile)
        EventHandlerOFF(False)
        ' Away from the Tree tab, the tree is built anew from data it may not show yet (grid
        ' edits), which accepts them; in it, the tree shows them already and keeps its state.
        If ds.HasChanges AndAlso TabXML.SelectedTab IsNot Tab3 Then XMLTrVw.DataSet = ds
        ds.AcceptChanges()
        XMLTrVw.Modified = False
        AppDefaults.DocumentChanged = True
    End Sub

    ''' <summary>
    ''' Fits the script below the Script tab's button row and above its status bar, and the data
    ''' tree below the Tree tab's buttons.
    ''' </summary>
    Private Sub LayoutTabContents(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab2.Resize, Panel1.Resize
        rchTextBox.SetBounds(0, btnCut.Height, Tab2.ClientSize.Width, Math.Max(Tab2.ClientSize.Height - btnCut.Height - pnlTabXML.Height, 0))
        If XMLTrVw IsNot Nothing Then XMLTrVw.cSize = Panel1.Size
    End Sub

#End Region

#Region "Splitter and schema tree"

    Private Sub SplitterGrabbed(ByVal sender As Object, ByVal e As MouseEventArgs) Handles spltrCenter.MouseDown
        splitterGrab = e.X
    End Sub

    ''' <summary>
    ''' While the left button is held the splitter follows the mouse; the tree keeps at least the
    ''' hide button's width and the splitter stays inside the view.
    ''' </summary>
    Private Sub SplitterDragged(ByVal sender As Object, ByVal e As MouseEventArgs) Handles spltrCenter.MouseMove
        If e.Button <> MouseButtons.Left Then Exit Sub
        pnlLWidth = Math.Min(Math.Max(spltrCenter.Left + e.X - splitterGrab, btnHideStructureTree.Width), TopPanel.ClientSize.Width - spltrCenter.Width)
        LayoutPanes(Me, EventArgs.Empty)
    End Sub

    Private Sub SplitterReleased(ByVal sender As Object, ByVal e As MouseEventArgs) Handles spltrCenter.MouseUp
        SaveWidthSetting(sender, e)
    End Sub

    Private Sub HideStructureTreeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHideStructureTree.Click
        structureTreeHidden = Not structureTreeHidden
        tvSchema.Visible = Not structureTreeHidden
        spltrCenter.Visible = Not structureTreeHidden
        BtnTips.SetToolTip(btnHideStructureTree, IIf(structureTreeHidden, "Show", "Hide") & " XML Schema Structure Tree")
        btnHideStructureTree.Image = _imageResources.StringImage(IIf(structureTreeHidden, _imageResources.gifArwRight, _imageResources.gifCloseTree))
        LayoutPanes(Me, EventArgs.Empty)
    End Sub

    Private Sub HideStructureTreeHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHideStructureTree.MouseEnter
        btnHideStructureTree.Image = _imageResources.StringImage(IIf(structureTreeHidden, _imageResources.gifArwRight, _imageResources.gifCloseTree1))
    End Sub

    Private Sub HideStructureTreeHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHideStructureTree.MouseLeave
        btnHideStructureTree.Image = _imageResources.StringImage(IIf(structureTreeHidden, _imageResources.gifArwRight, _imageResources.gifCloseTree))
    End Sub

#End Region

#Region "Tree tab buttons"

    ''' <summary>
    ''' The data row of the selected row node, or Nothing.
    ''' </summary>
    Private Function SelectedTreeRow() As DataRow
        Dim n As TreeNode = XMLTrVw.DBtrVw.SelectedNode
        If n Is Nothing OrElse n.Level <> 1 Then Return Nothing
        Return XMLTrVw.NodeRow(n)
    End Function

    ''' <summary>
    ''' The table node a copied row can be pasted under: that of the selected table or row node
    ''' when it is the copied row's table.
    ''' </summary>
    Private Function TreePasteTable() As TreeNode
        Dim n As TreeNode = XMLTrVw.DBtrVw.SelectedNode
        If treeClipboard Is Nothing OrElse n Is Nothing OrElse n.Level > 1 Then Return Nothing
        If n.Level = 1 Then n = n.Parent
        If n.Text <> treeClipboardTable Then Return Nothing
        Return n
    End Function

    ''' <summary>
    ''' A tree button's image: disabled (gifX0) while it has nothing to act on, else normal (gifX),
    ''' or hover (gifX1) under the mouse.
    ''' </summary>
    Private Sub TreeButtonImage(ByVal button As PictureBox, ByVal hover As Boolean)
        Dim images() As Object
        Dim enabled As Boolean = CStr(button.Tag) = "1"
        If button Is btnTreeCut Then
            images = New Object() {_imageResources.gifCut0, _imageResources.gifCut, _imageResources.gifCut1}
            enabled = SelectedTreeRow() IsNot Nothing
        ElseIf button Is btnTreeCopy Then
            images = New Object() {_imageResources.gifCopy0, _imageResources.gifCopy, _imageResources.gifCopy1}
            enabled = SelectedTreeRow() IsNot Nothing
        ElseIf button Is btnTreePaste Then
            images = New Object() {_imageResources.gifPaste0, _imageResources.gifPaste, _imageResources.gifPaste1}
            enabled = TreePasteTable() IsNot Nothing
        ElseIf button Is btnTreeEdit Then
            images = New Object() {_imageResources.TreeEdit, _imageResources.TreeEdit, _imageResources.TreeEdit1}
            enabled = True
        ElseIf button Is btnTreeFind Then
            images = New Object() {_imageResources.gifFind0, _imageResources.gifFind, _imageResources.gifFind1}
        ElseIf button Is btnTreeReplace Then
            images = New Object() {_imageResources.gifReplace0, _imageResources.gifReplace, _imageResources.gifReplace1}
        Else
            images = New Object() {_imageResources.gifFont0, _imageResources.gifFont, _imageResources.gifFont1}
        End If
        button.Image = _imageResources.StringImage(images(IIf(enabled, IIf(hover, 2, 1), 0)))
    End Sub

    Private Sub TreeButtonHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeCut.MouseEnter, _
            btnTreeCopy.MouseEnter, btnTreePaste.MouseEnter, btnTreeEdit.MouseEnter, btnTreeFind.MouseEnter, btnTreeReplace.MouseEnter, btnTreeFont.MouseEnter
        TreeButtonImage(sender, True)
    End Sub

    Private Sub TreeButtonHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeCut.MouseLeave, _
            btnTreeCopy.MouseLeave, btnTreePaste.MouseLeave, btnTreeEdit.MouseLeave, btnTreeFind.MouseLeave, btnTreeReplace.MouseLeave, btnTreeFont.MouseLeave
        TreeButtonImage(sender, False)
    End Sub

    ''' <summary>
    ''' Copy keeps the selected row's values for Paste (columns that number themselves get new
    ''' values there); Cut also keeps its child rows and takes the row, with them, out of the data.
    ''' </summary>
    Private Sub TreeCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeCopy.Click, btnTreeCut.Click
        Dim row As DataRow = SelectedTreeRow()
        If row Is Nothing Then Exit Sub
        treeClipboard = TreeRowValues(row)
        treeClipboardRows = New ArrayList
        treeClipboardTable = row.Table.TableName
        If sender Is btnTreeCut Then
            KeepChildRows(row, 0)
            Dim n As TreeNode = XMLTrVw.DBtrVw.SelectedNode
            row.Table.Rows.Remove(row)
            TreeRowsChanged(n.Parent.Index, n.Index)
        End If
        TreeButtonImage(btnTreePaste, False)
    End Sub

    Private Function TreeRowValues(ByVal row As DataRow) As Object()
        Dim values() As Object = row.ItemArray
        For Each c As DataColumn In row.Table.Columns
            If c.AutoIncrement Then values(c.Ordinal) = Nothing
        Next
        Return values
    End Function

    Private Sub KeepChildRows(ByVal row As DataRow, ByVal place As Integer)
        For Each relation As DataRelation In row.Table.ChildRelations
            For Each child As DataRow In row.GetChildRows(relation)
                treeClipboardRows.Add(New Object() {relation, place, TreeRowValues(child)})
                KeepChildRows(child, treeClipboardRows.Count)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Puts a copy of the kept row after the selected row, or last when its table node is
    ''' selected, and the child rows kept with it under it.
    ''' </summary>
    Private Sub TreePasteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreePaste.Click
        Dim tableNode As TreeNode = TreePasteTable()
        If tableNode Is Nothing Then Exit Sub
        Dim t As DataTable = XMLTrVw.DataSet.Tables(treeClipboardTable)
        Dim position As Integer = t.Rows.Count
        If XMLTrVw.DBtrVw.SelectedNode IsNot tableNode Then position = XMLTrVw.DBtrVw.SelectedNode.Index + 1
        Try
            Dim row As DataRow = t.NewRow
            row.ItemArray = treeClipboard
            t.Rows.InsertAt(row, position)
            Dim rows As New ArrayList From {row}
            For Each kept() As Object In treeClipboardRows
                Dim child As DataRow = CType(kept(0), DataRelation).ChildTable.NewRow
                child.ItemArray = kept(2)
                child.SetParentRow(rows(kept(1)), kept(0))
                child.Table.Rows.Add(child)
                rows.Add(child)
            Next
        Catch ex As Exception
            BottomPanelActivate(ex.Message, 0, 0)
            Exit Sub
        End Try
        TreeRowsChanged(tableNode.Index, position)
    End Sub

    ''' <summary>
    ''' Builds the tree anew after rows came or went, counts the rows again and selects the row
    ''' node at the given place, or the table node when the table has no row there.
    ''' </summary>
    Private Sub TreeRowsChanged(ByVal table As Integer, ByVal row As Integer)
        XMLTrVw.DataSet = XMLTrVw.DataSet
        XMLTrVw.Modified = True
        lblRowsCount.Text = StringConstants.strRowsCountPrefix & XMLTrVw.DataSetRecordsCount(XMLTrVw.DataSet)
        XMLTrVw.lblRows.Text = lblRowsCount.Text
        Dim tableNode As TreeNode = XMLTrVw.DBtrVw.Nodes(table)
        XMLTrVw.DBtrVw.SelectedNode = If(row < tableNode.Nodes.Count, tableNode.Nodes(row), tableNode)
    End Sub

    Private Sub TreeEditClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeEdit.Click
        If XMLTrVw.DBtrVw.SelectedNode Is Nothing Then Exit Sub
        XMLTrVw.DBtrVw.Focus()
        XMLTrVw.DBtrVw.SelectedNode.BeginEdit()
    End Sub

    Private Sub TreeFindClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeFind.Click, btnTreeReplace.Click
        If CStr(sender.Tag) <> "1" Then Exit Sub
        TreeFind(IIf(sender Is btnTreeFind, "Find", "Replace"))
    End Sub

    ''' <summary>
    ''' Asks frmFind for the text, then as its FindAction says: 0 selects the next node whose
    ''' text holds it (upwards when FindUpward), 1 first replaces it in the selected field, 2 replaces
    ''' it in every field. FindMatchCase is match case.
    ''' </summary>
    Private Sub TreeFind(ByVal mode As String)
        Dim dialog As New frmFind
        dialog.Text = mode
        dialog.ShowDialog()
        If Not dialog.Result Then Exit Sub
        Dim findText As String = AppDefaults.FindText
        Dim compare As CompareMethod = IIf(AppDefaults.FindMatchCase, CompareMethod.Binary, CompareMethod.Text)
        Dim nodes As New ArrayList
        ListTreeNodes(XMLTrVw.DBtrVw.Nodes, nodes)
        Dim selected As TreeNode = XMLTrVw.DBtrVw.SelectedNode
        For Each n As TreeNode In nodes
            If (AppDefaults.FindAction = 2 Or (AppDefaults.FindAction = 1 And n Is selected)) _
                    AndAlso InStr(n.Text, findText, compare) > 0 Then
                XMLTrVw.SetField(n, Replace(n.Text, findText, AppDefaults.ReplaceText, 1, -1, compare))
            End If
        Next
        If AppDefaults.FindAction = 2 Then Exit Sub
        Dim stepBy As Integer = IIf(AppDefaults.FindUpward, -1, 1)
        Dim i As Integer = nodes.IndexOf(selected)
        If i < 0 And AppDefaults.FindUpward Then i = nodes.Count
        For i = i + stepBy To IIf(AppDefaults.FindUpward, 0, nodes.Count - 1) Step stepBy
            If InStr(nodes(i).Text, findText, compare) > 0 Then
                XMLTrVw.DBtrVw.SelectedNode = nodes(i)
                Exit Sub
            End If
        Next
        MessageBox.Show("Cannot find """ & findText & """.", mode, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ListTreeNodes(ByVal nodes As TreeNodeCollection, ByVal list As ArrayList)
        For Each n As TreeNode In nodes
            list.Add(n)
            ListTreeNodes(n.Nodes, list)
        Next
    End Sub

    ''' <summary>
    ''' The tree's font, kept in the TreeFont settings that PopulateTabs gives the tree.
    ''' </summary>
    Private Sub TreeFontClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTreeFont.Click
        If CStr(btnTreeFont.Tag) <> "1" Then Exit Sub
        dialogFont1.Font = XMLTrVw.DBtrVw.Font
        If dialogFont1.ShowDialog() <> DialogResult.OK Then Exit Sub
        XMLTrVw.DBtrVw.Font = dialogFont1.Font
        AppDefaults.TreeFontFamily = dialogFont1.Font.Name
        AppDefaults.TreeFontStyle = dialogFont1.Font.Style.ToString
        AppDefaults.TreeFontSize = CStr(CInt(dialogFont1.Font.Size))
    End Sub

#End Region

End Class
End Namespace
