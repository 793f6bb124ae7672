Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' _schemaTreeFocused is True while the schema tree has focus; the schema menu and buttons act
    ''' only then.
    ''' </summary>
    Private Sub OnSchemaTreeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.GotFocus
        _schemaTreeFocused = True
    End Sub
    Private Sub OnSchemaTreeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.LostFocus
        _schemaTreeFocused = False
    End Sub

    ''' <summary>
    ''' A right click selects the node under the mouse, so the schema menu acts on it.
    ''' </summary>
    Private Sub OnSchemaTreeMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSchema.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim node As TreeNode = tvSchema.GetNodeAt(e.X, e.Y)
            If Not node Is Nothing Then tvSchema.SelectedNode = node
        End If
    End Sub

    ''' <summary>
    ''' Shows the script line of the clicked node's element below the tree. The node is taken from
    ''' the mouse, as the selection changes only after Click.
    ''' </summary>
    Private Sub OnSchemaTreeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.Click
        Try
            Dim schmItem As XmlSchemaObject = tvSchema.GetNodeAt(tvSchema.PointToClient(MousePosition)).Tag
            lblSchmLine.Text = "Ln " & schmItem.LineNumber
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSchemaTreeDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.DoubleClick
        ShowSchemaProperties()
    End Sub

    ''' <summary>
    ''' Enter opens Properties.
    ''' </summary>
    Private Sub OnSchemaTreeKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvSchema.KeyDown
        If e.KeyCode = Keys.Enter Then ShowSchemaProperties()
    End Sub

    Private Sub OnSchemaPropertiesClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmPrpt.Click
        ShowSchemaProperties()
    End Sub

    ''' <summary>
    ''' Edits the selected node's schema object in the properties form; a change sets its
    ''' SchemaChanged, and the script is rewritten when the mouse next reaches it or the host
    ''' saves or prints.
    ''' </summary>
    Private Sub ShowSchemaProperties()
        If Not _schemaTreeFocused Or editMode <> 1 Then Exit Sub
        Try
            _propertiesForm.prpView.SelectedObject = CType(tvSchema.SelectedNode.Tag, XmlSchemaObject)
        Catch ex As Exception
            Exit Sub
        End Try
        _propertiesForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Removes the selected item from the script like Cut, but leaves the clipboard alone.
    ''' </summary>
    Private Sub OnSchemaDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmDelete.Click
        Dim kept As String = clipboard
        OnCutClick(sender, e)
        clipboard = kept
    End Sub

    Private Sub OnSchemaMoveUpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmMoveUp.Click
        SwapWithSibling(1)
    End Sub

    Private Sub OnSchemaMoveDownClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmMoveDn.Click
        SwapWithSibling(2)
    End Sub

    Private Sub OnLegendClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLegend.Click
        Dim frm As New Legend
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
End Namespace
