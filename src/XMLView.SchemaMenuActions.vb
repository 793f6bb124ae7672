' Handles the schema tree's context-menu commands by editing the schema's source text in
' rchTextBox rather than the object model. Each command takes the XmlSchemaObject in the selected
' tvSchema node's Tag and wraps it with rchTextBox in an XmlSchemaObjectAsString to find its text.
' It then copies, deletes, pastes, swaps or inserts text. After every text change the tree is
' rebuilt by calling ValidateXML(False) twice between SetSchemaUpdating(True) and
' SetSchemaUpdating(False). The shared clipboard field carries text from copy, cut and swap into
' paste, and commands act only while _schemaTreeFocused is set.
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl


#Region "Menu Item Re-Order"

    ''' <summary>
    ''' This swaps the selected schema item with its previous sibling when direction is 1, and with its
    ''' next sibling for any other value, by rewriting the editor text and rebuilding the tree.
    ''' </summary>
    Private Sub SwapWithSibling(ByVal direction As Integer)
        ' schoA wraps the selected item and schoB its neighbour; their Start and Length values
        ' locate both in the editor text, which is then spliced as a single span.
        Dim schoA As XmlSchemaObjectAsString
        Dim schoB As XmlSchemaObjectAsString
        Dim neighbourCopy As String
        Dim newText As String
        Try


            ' Without tree focus the call does nothing, and any exception during the rewrite is
            ' discarded by the outer Try.
            If _schemaTreeFocused Then

                Dim item As XmlSchemaObject
                Dim neighbour As XmlSchemaObject
                ' A missing selection, or a missing sibling in the chosen direction (the first
                ' node moved up, the last moved down), leaves SelectedNode, PrevNode or NextNode
                ' as Nothing. Reading Tag then throws, so the swap is abandoned before any text
                ' changes.
                Try
                    item = tvSchema.SelectedNode.Tag
                    If direction = 1 Then
                        neighbour = tvSchema.SelectedNode.PrevNode.Tag
                    Else
                        neighbour = tvSchema.SelectedNode.NextNode.Tag
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

                schoA = New XmlSchemaObjectAsString(item, rchTextBox)
                schoB = New XmlSchemaObjectAsString(neighbour, rchTextBox)
                ' The item's text goes into the shared clipboard field, so a swap replaces
                ' whatever an earlier copy or cut left there; neighbourCopy holds the other half.
                clipboard = schoA.Copy

                neighbourCopy = schoB.Copy


                If direction = 1 Then ' we are moving UP
                    ' Moving up, the span begins at the neighbour's Start. Everything before it is
                    ' kept, the item and then the neighbour are written between two line feeds,
                    ' and the original text resumes after both lengths plus one character. For
                    ' example, with schoB.Start 10, schoA.Length 5 and schoB.Length 7, characters
                    ' 1 to 9 are kept and the old text resumes at character 23.
                    newText = Mid(rchTextBox.Text, 1, schoB.Start - 1) & vbLf & _
                              clipboard & neighbourCopy & vbLf & _
                              Mid(rchTextBox.Text, schoB.Start + schoA.Length + schoB.Length + 1)
                Else
                    ' Moving down, the span begins at the item's own Start instead, and the
                    ' neighbour is written before the item.
                    newText = Mid(rchTextBox.Text, 1, schoA.Start - 1) & vbLf & _
                              neighbourCopy & clipboard & vbLf & _
                              Mid(rchTextBox.Text, schoA.Start + schoA.Length + schoB.Length + 1)
                End If
                ' Assigning Text replaces the whole editor content; the tree still holds the old
                ' nodes until the validation below rebuilds it.
                rchTextBox.Text = newText
                SetSchemaUpdating(True)
                ValidateXML(False)
                ValidateXML(False)
                ' ExpandAll makes every node visible, which the NextVisibleNode walk below needs
                ' in order to reach nested items.
                tvSchema.ExpandAll()
                SetSchemaUpdating(False)

                tvSchema.Focus()
                ' This reselects the moved item by the neighbour's line number from before the
                ' rewrite: moved up, the item now starts where the neighbour did; moved down, as
                ' many lines further on as the neighbour spans more lines than the item. The tree
                ' nodes are rebuilt by validation, so the old node references cannot be reused.
                Dim tn As TreeNode
                Dim movedTo As Integer = neighbour.LineNumber
                ' UBound of a Split on vbLf counts line feeds. If the neighbour text has two line
                ' feeds (three lines) and the item has none, the moved item is looked for two
                ' lines after the neighbour's old line number.
                If direction <> 1 Then movedTo += UBound(Split(neighbourCopy, vbLf)) - UBound(Split(clipboard, vbLf))
                tn = tvSchema.Nodes.Item(0)
                Try
                    ' The walk stops at the first visible node whose object starts on movedTo. If
                    ' none does, tn becomes Nothing past the last node, reading its Tag throws,
                    ' and the empty Catch ends the loop with no node reselected by it.
                    While True
                        item = tn.Tag
                        If item.LineNumber = movedTo Then
                            tvSchema.SelectedNode = tn
                            Exit While
                        Else
                            tn = tn.NextVisibleNode
                        End If
                    End While
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Removes the selected item's text from the editor, keeps it in clipboard for a later paste,
    ''' and rebuilds the tree. Or does not short-circuit, so all three guard conditions are
    ''' evaluated. IndexOf searches only top-level nodes, so it returns 0 just for the first root,
    ''' and -1 for a nested or missing selection, which passes the guard.
    ''' </summary>
    Private Sub OnCutClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmCut.Click

        ' Cut needs focus suppression and editMode of 1 or less. The root item is refused, so it
        ' can never be cut.
        If Not _schemaTreeFocused Or editMode > 1 Or tvSchema.Nodes.IndexOf(tvSchema.SelectedNode) = 0 Then Exit Sub

        Dim schmItem As XmlSchemaObject
        Try
            ' With no node selected, SelectedNode is Nothing and reading Tag throws, so the
            ' command does nothing.
            schmItem = tvSchema.SelectedNode.Tag
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            Dim xsos As XmlSchemaObjectAsString
            xsos = New XmlSchemaObjectAsString(schmItem, rchTextBox)
            ' Delete returns the removed text, which replaces clipboard. If any step here throws,
            ' the Catch discards the error and the remaining rebuild steps are skipped.
            clipboard = xsos.Delete()
            SetSchemaUpdating(True)
            ' ValidateXML(False) runs twice here, as in every editing command in this class, while
            ' SetSchemaUpdating brackets the rebuild.
            ValidateXML(False)
            ValidateXML(False)
            SetSchemaUpdating(False)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only clipboard changes; the editor text and tree are left alone, so no revalidation follows.
    ''' Unlike cut, this also accepts the root item.
    ''' </summary>
    Private Sub OnCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmCopy.Click
        If Not _schemaTreeFocused Or editMode > 1 Then Exit Sub


        Dim schmItem As XmlSchemaObject
        Dim xsos As XmlSchemaObjectAsString

        Try
            schmItem = tvSchema.SelectedNode.Tag
        Catch ex As Exception
            Exit Sub
        End Try
        ' This call sits outside any Try, so an exception from the wrapper or from Copy leaves the
        ' handler.
        xsos = New XmlSchemaObjectAsString(schmItem, rchTextBox)
        clipboard = xsos.Copy()
    End Sub

    ''' <summary>
    ''' Inserts the clipboard text at the selected item in "paste" mode, then rebuilds the tree.
    ''' Neither the root item nor an empty clipboard is refused, so whatever the last copy, cut or
    ''' swap stored is used.
    ''' </summary>
    Private Sub OnPasteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmPaste.Click
        If Not _schemaTreeFocused Or editMode > 1 Then Exit Sub


        Dim schmItem As XmlSchemaObject
        Dim xsos As XmlSchemaObjectAsString
        Try
            schmItem = tvSchema.SelectedNode.Tag
        Catch ex As Exception
            Exit Sub
        End Try
        xsos = New XmlSchemaObjectAsString(schmItem, rchTextBox)
        ' Paste and the rebuild run without a Try, unlike cut and insert, so a failure here leaves
        ' the handler.
        xsos.Paste(clipboard, "paste")
        SetSchemaUpdating(True)
        ValidateXML(False)
        ValidateXML(False)
        SetSchemaUpdating(False)

    End Sub

    ''' <summary>
    ''' Shared by every add handler below. The handlers check focus and editMode = 1 before calling,
    ''' but this method checks neither. fragment is an Object, and Replace turns it into a string.
    ''' </summary>
    Private Sub InsertSchemaFragment(ByVal fragment As Object)
        Dim schmItem As XmlSchemaObject
        Try
            schmItem = tvSchema.SelectedNode.Tag
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            Dim xsos As XmlSchemaObjectAsString
            xsos = New XmlSchemaObjectAsString(schmItem, rchTextBox)
            ' The placeholder becomes the current prefix: with NameSpaceName "xs",
            ' "<!namespacename!:sequence />" becomes "<xs:sequence />". Paste receives "add" as
            ' its mode instead of the "paste" used by the paste command.
            xsos.Paste(Replace(fragment, "!namespacename!", NameSpaceName), "add")
            ' Refresh repaints the control before the tree is rebuilt.
            Refresh()
            SetSchemaUpdating(True)
            ValidateXML(False)
            ValidateXML(False)
        Catch ex As Exception

        End Try
        ' This sits after the Try so the updating flag is cleared even when the paste or
        ' validation throws.
        SetSchemaUpdating(False)
    End Sub

    ''' <summary>
    ''' The add handlers act only when editMode is exactly 1, narrower than the editMode of 1 or
    ''' less that cut, copy and paste accept. Each handler inserts one element, either empty or with
    ''' a default name, written with the placeholder prefix.
    ''' </summary>
    Private Sub OnAddElementClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd1.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:element name=""New_Element"" />")
        End If
    End Sub

    Private Sub OnAddAttributeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd2.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:attribute name=""New_Attribute"" />")
        End If
    End Sub

    Private Sub OnAddComplexTypeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd3.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:complexType name=""New_ComplexType"" />")
        End If
    End Sub

    Private Sub OnAddSimpleTypeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd4.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:simpleType name=""New_SimpleType"" />")
        End If
    End Sub

    Private Sub OnAddGroupClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd5.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:group name=""New_Group"" />")
        End If
    End Sub

    Private Sub OnAddAttributeGroupClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd6.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:attributeGroup name=""New_AttributeGroup"" />")
        End If
    End Sub

    ''' <summary>
    ''' The facet handlers, MenuSchmAddFacet1 to MenuSchmAddFacet12, insert bare facet elements
    ''' without a value attribute.
    ''' </summary>
    Private Sub OnAddEnumerationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet1.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:enumeration />")
        End If
    End Sub

    Private Sub OnAddPatternClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet2.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:pattern />")
        End If
    End Sub

    Private Sub OnAddLengthClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet3.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:length />")
        End If
    End Sub

    Private Sub OnAddFractionDigitsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet4.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:fractionDigits />")
        End If
    End Sub

    Private Sub OnAddMaxExclusiveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet5.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:maxExclusive />")
        End If
    End Sub

    Private Sub OnAddMaxInclusiveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet6.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:maxInclusive />")
        End If
    End Sub

    Private Sub OnAddMaxLengthClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet7.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:maxLength />")
        End If
    End Sub

    Private Sub OnAddMinExclusiveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet8.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:minExclusive />")
        End If
    End Sub

    Private Sub OnAddMinInclusiveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet9.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:minInclusive />")
        End If
    End Sub

    Private Sub OnAddMinLengthClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet10.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:minLength />")
        End If
    End Sub

    Private Sub OnAddTotalDigitsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet11.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:totalDigits />")
        End If
    End Sub

    Private Sub OnAddWhiteSpaceClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAddFacet12.Click
        If _schemaTreeFocused And editMode = 1 Then
            ' whiteSpace is the only facet inserted with a starting value, collapse.
            InsertSchemaFragment("<!namespacename!:whiteSpace value=""collapse""/>")
        End If
    End Sub

    ''' <summary>
    ''' Sequence, choice and all are inserted as empty compositor elements with no children.
    ''' </summary>
    Private Sub OnAddSequenceClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd8.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:sequence />")
        End If
    End Sub

    Private Sub OnAddChoiceClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd9.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:choice />")
        End If
    End Sub

    Private Sub OnAddAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd10.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:all />")
        End If
    End Sub

    Private Sub OnAddRestrictionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd11.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:restriction />")
        End If
    End Sub

    Private Sub OnAddUnionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd12.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:union />")
        End If
    End Sub

    Private Sub OnAddListClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd13.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:list />")
        End If
    End Sub

    Private Sub OnAddAnnotationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd14.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:annotation />")
        End If
    End Sub

    Private Sub OnAddDocumentationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd15.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:documentation />")
        End If
    End Sub

    Private Sub OnAddAppInfoClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd16.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:appinfo />")
        End If
    End Sub

    Private Sub OnAddAnyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd17.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:any />")
        End If
    End Sub

    Private Sub OnAddAnyAttributeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd18.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:anyAttribute />")
        End If
    End Sub

    Private Sub OnAddSimpleContentClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd19.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:simpleContent />")
        End If
    End Sub

    Private Sub OnAddComplexContentClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd20.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:complexContent />")
        End If
    End Sub

    Private Sub OnAddExtensionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd21.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:extension />")
        End If
    End Sub

    Private Sub OnAddGroupRefClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd22.Click
        If _schemaTreeFocused And editMode = 1 Then
            ' The group and attributeGroup reference fragments carry a ref attribute instead of
            ' the name attribute used by OnAddGroupClick and OnAddAttributeGroupClick.
            InsertSchemaFragment("<!namespacename!:group ref=""SomeGroupName"" />")
        End If
    End Sub

    Private Sub OnAddAttributeGroupRefClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd23.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:attributeGroup ref=""SomeAttributeGroupName"" />")
        End If
    End Sub

    Private Sub OnAddImportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd24.Click
        If _schemaTreeFocused And editMode = 1 Then
            ' Import and include start with fixed sample values in their namespace and
            ' schemaLocation attributes.
            InsertSchemaFragment("<!namespacename!:import namespace=""http://www.example.com/NameSpace"" />")
        End If
    End Sub

    Private Sub OnAddIncludeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd25.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:include schemaLocation=""example.xsd"" />")
        End If
    End Sub

    Private Sub OnAddUniqueClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd26.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:unique name=""New_Unique"" />")
        End If
    End Sub

    Private Sub OnAddKeyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd27.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:key name=""New_Key"" />")
        End If
    End Sub

    Private Sub OnAddKeyRefClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd28.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:keyref name=""New_KeyRef"" />")
        End If
    End Sub

    Private Sub OnAddFieldClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd29.Click
        If _schemaTreeFocused And editMode = 1 Then
            ' Field and selector start with fixed xpath values.
            InsertSchemaFragment("<!namespacename!:field xpath=""@ID"" />")
        End If
    End Sub

    Private Sub OnAddSelectorClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd30.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:selector xpath="":"" />")
        End If
    End Sub

    Private Sub OnAddNotationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd31.Click
        If _schemaTreeFocused And editMode = 1 Then
            InsertSchemaFragment("<!namespacename!:notation name=""New_Notation"" />")
        End If
    End Sub

    Private Sub OnAddRedefineClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSchmAdd32.Click
        If _schemaTreeFocused And editMode = 1 Then
            ' Redefine is inserted empty, with no schemaLocation attribute.
            InsertSchemaFragment("<!namespacename!:redefine />")
        End If
    End Sub

End Class
End Namespace
