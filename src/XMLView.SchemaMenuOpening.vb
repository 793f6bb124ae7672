' When the schema context menu opens, sets the Enabled state of each captioned top-level entry
' from the schema tree's selection, the editMode value, the clipboard member and the
' _schemaTreeFocused flag. For the Add entry it also classifies the XmlSchemaObject held in the
' selected node's Tag into a numeric code, snType, plus a few flags. It then shows or hides each
' Add sub-entry from that code, so only child kinds that fit the selected schema object are
' offered. Entries are matched by their caption text, so these captions must stay equal to the
' menu's own. Any exception ends the handler quietly and leaves the remaining entries as they
' were.
Imports System.Xml.Schema

Namespace FenlaRen

Partial Public Class XMLView
	Inherits UserControl

#Region "Event handlers"

	''' <summary>
	''' Runs on every opening of menuSchm, so entry states are always recomputed from the current
	''' selection rather than kept from the last opening.
	''' </summary>
	Private Sub OnSchemaMenuOpened(ByVal sender As Object, ByVal e As EventArgs) Handles menuSchm.Opened
		' Any exception, such as a failed cast of a menu entry, ends the whole handler silently;
		' entries not yet reached keep their previous Enabled and Visible values.
		Try
            ' Index over the top-level entries of menuSchm.
            Dim i As Integer
            ' Inside this block, .SelectedNode and .Nodes refer to the schema tree view.
            With tvSchema
                ' Visits every top-level entry in order; the sub-entries of Add are handled inside
                ' its own case.
                For i = 0 To menuSchm.Items.Count - 1
                    ' Entries without text are skipped and left untouched, so the cast on the next
                    ' line only meets captioned entries.
                    If menuSchm.Items(i).Text <> "" Then
                        ' A captioned entry that is not a ToolStripMenuItem would fail this
                        ' implicit cast and end the handler through the outer Catch.
                        Dim itMain As ToolStripMenuItem = menuSchm.Items(i)
                        ' Number of siblings of the selected node, itself included; Move Up and
                        ' Move Down use it to tell whether a move is possible.
                        Dim numChlNodes As Integer
                        Try
                            ' GetNodeCount(False) counts only the parent's direct children, not
                            ' deeper descendants; with no selection, or a selected top-level node
                            ' whose Parent is Nothing, this line throws.
                            numChlNodes = .SelectedNode.Parent.GetNodeCount(False)
                        Catch ex As Exception
                            ' The -1 makes the "numChlNodes > 1" tests below fail, so Move Up and
                            ' Move Down stay disabled for a top-level node or an empty selection.
                            numChlNodes = -1
                        End Try
                        ' When _schemaTreeFocused is False, every entry with text is disabled at the
                        ' bottom of this block.
                        If _schemaTreeFocused Then
                            ' Matching is on the caption text; an entry whose text matches no case
                            ' falls to Case Else and keeps its current state.
                            Select Case itMain.Text
                                Case "Properties"
                                    ' Every editing entry requires editMode = 1 and a selected
                                    ' node; the non-short-circuit And is harmless here because
                                    ' none of these operands dereferences the node.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1
                                Case "Cut"
                                    ' Same rule as Properties: a selected node and editMode = 1.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1
                                Case "Copy"
                                    ' Same rule as Properties and Cut.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1
                                Case "Paste"
                                    ' Paste additionally needs the class's clipboard member to
                                    ' have a positive Length, so nothing can be pasted before
                                    ' something has been cut or copied.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1 And clipboard.Length > 0
                                ' Nodes.IndexOf searches only the top-level nodes: it yields 0 for
                                ' the first top-level node and -1 for any nested node, so only the
                                ' first top-level node fails this test.
                                Case "Delete"
                                    ' Delete is refused for the tree's root node.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1 And .Nodes.IndexOf(.SelectedNode) <> 0
                                ' AndAlso stops before .SelectedNode.Index is read when nothing is
                                ' selected.
                                Case "Move Up"
                                    ' Example: with three siblings, the node at Index 0 gets Move
                                    ' Up disabled, while Index 1 or 2 gets it enabled when
                                    ' editMode = 1; an only child has numChlNodes = 1 and is
                                    ' disabled.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) AndAlso numChlNodes > 1 AndAlso .SelectedNode.Index > 0 And editMode = 1 And .Nodes.IndexOf(.SelectedNode) <> 0
                                Case "Move Down"
                                    ' Example: with three siblings numChlNodes - 1 = 2, so the
                                    ' node at Index 2 gets Move Down disabled and Index 0 or 1
                                    ' gets it enabled.
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) AndAlso numChlNodes > 1 AndAlso .SelectedNode.Index < numChlNodes - 1 And editMode = 1 And .Nodes.IndexOf(.SelectedNode) <> 0
                                ' Add is enabled like Properties; only when it is enabled are its
                                ' sub-entries reworked, otherwise they keep the visibility from an
                                ' earlier opening.
                                Case "Add"
                                    ' Loop variable for the sub-entries of Add; typed as
                                    ' ToolStripMenuItem, so each sub-entry is cast on every pass.
                                    Dim itm As ToolStripMenuItem
                                    itMain.Enabled = (Not .SelectedNode Is Nothing) And editMode = 1
                                    If itMain.Enabled Then
                                        ' Kind code for the selected object: 1 to 35 name a schema
                                        ' object type, and a three-digit value such as 401 or 202
                                        ' refines a base code (hundreds digit or digits) by what
                                        ' the object already holds; 0 means the type was not
                                        ' recognised.
                                        Dim snType As Integer = 0
                                        ' Set to 1 when the complex type or attribute group
                                        ' already has an AnyAttribute, which hides New
                                        ' AnyAttribute.
                                        Dim bAnyAttr As Integer = 0
                                        ' Drives the Enabled state of the Annotation sub-entry;
                                        ' types that never assign it keep this initial True.
                                        Dim bReplaceAnnotation As Boolean = True
                                        ' Set to 1 when a unique, key or keyref already has a
                                        ' Selector, which hides the Selector sub-entry.
                                        Dim bSelector As Integer = 0
                                        Try
                                            ' Implicit conversion of the Tag: a Tag that is not an
                                            ' XmlSchemaObject throws here, and a Nothing Tag
                                            ' throws on the GetType call below; both reach the
                                            ' Catch that exits the handler.
                                            Dim xObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                                            ' Full runtime type name, so each case matches one
                                            ' exact class; a derived class of any listed type
                                            ' falls to Case Else.
                                            Dim vObjName As String = xObj.GetType.ToString
                                            Select Case vObjName
                                                Case "System.Xml.Schema.XmlSchema"
                                                    snType = 1
                                                Case "System.Xml.Schema.XmlSchemaElement"
                                                    snType = 2
                                                    ' Element nodes are refined by their inline
                                                    ' SchemaType: 201 for a simple type, 202 for a
                                                    ' complex type, plain 2 when none.
                                                    Dim xElement As XmlSchemaElement = xObj
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    Dim xSType As XmlSchemaSimpleType = Nothing
                                                    Dim xCType As XmlSchemaComplexType = Nothing
                                                    Try
                                                        ' The implicit downcast throws when SchemaType holds
                                                        ' a complex type; the empty Catch keeps xSType at
                                                        ' Nothing, so each pair of Try blocks acts as a
                                                        ' runtime type test.
                                                        xSType = xElement.SchemaType
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        ' Likewise throws for a simple type, leaving xCType
                                                        ' at Nothing; at most one of the two ends up set.
                                                        xCType = xElement.SchemaType
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Example: an element with an inline complexType
                                                    ' leaves xSType at Nothing and sets xCType, giving
                                                    ' 202.
                                                    If Not xSType Is Nothing Then
                                                        snType = 201
                                                    ElseIf Not xCType Is Nothing Then
                                                        snType = 202
                                                    End If
                                                Case "System.Xml.Schema.XmlSchemaAttribute"
                                                    snType = 3
                                                    ' Attribute nodes become 301 when either of the two
                                                    ' type properties below holds a simple type.
                                                    Dim xAttr As XmlSchemaAttribute = xObj
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    Dim xSType As XmlSchemaSimpleType = Nothing
                                                    Try
                                                        ' AttributeSchemaType is checked first, then the
                                                        ' inline SchemaType; either one being non-null gives
                                                        ' 301, and neither leaves 3.
                                                        xSType = xAttr.AttributeSchemaType
                                                    Catch ex As Exception
                                                    End Try
                                                    If Not xSType Is Nothing Then snType = 301
                                                    Try
                                                        xSType = xAttr.SchemaType
                                                    Catch ex As Exception
                                                    End Try
                                                    ' xSType still holds the earlier value if this read
                                                    ' failed, so a type found by the first check is not
                                                    ' lost.
                                                    If Not xSType Is Nothing Then snType = 301
                                                Case "System.Xml.Schema.XmlSchemaComplexType"
                                                    snType = 4
                                                    ' Complex type nodes are refined by particle (401
                                                    ' sequence, 402 choice, 403 all) and then by content
                                                    ' model (411 complex, 412 simple).
                                                    Dim xCType As XmlSchemaComplexType = xObj
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    ' Records an existing AnyAttribute so New
                                                    ' AnyAttribute is hidden for this type.
                                                    If Not xCType.AnyAttribute Is Nothing Then bAnyAttr = 1
                                                    Dim xSeq As XmlSchemaSequence = Nothing
                                                    Dim xChoice As XmlSchemaChoice = Nothing
                                                    Dim xAll As XmlSchemaAll = Nothing
                                                    Try
                                                        ' Each read below keeps its variable at Nothing
                                                        ' unless Particle has that exact kind, because a
                                                        ' failed cast is swallowed.
                                                        xSeq = xCType.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        xChoice = xCType.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        xAll = xCType.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Example: a complex type holding a sequence yields
                                                    ' 401; one with no particle and no content model
                                                    ' stays at 4.
                                                    If Not xSeq Is Nothing Then
                                                        snType = 401
                                                    ElseIf Not xChoice Is Nothing Then
                                                        snType = 402
                                                    ElseIf Not xAll Is Nothing Then
                                                        snType = 403
                                                    End If
                                                    Dim xComplexContent As XmlSchemaComplexContent = Nothing
                                                    Dim xSimpleContent As XmlSchemaSimpleContent = Nothing
                                                    Try
                                                        ' The content-model checks come after the particle
                                                        ' checks, so a content model overrides any 40x code
                                                        ' with 411 or 412.
                                                        xComplexContent = xCType.ContentModel
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        xSimpleContent = xCType.ContentModel
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Codes 411 and 412 fall outside the 401 to 410
                                                    ' range tested by New SimpleContent and New
                                                    ' ComplexContent, so those sub-entries are hidden
                                                    ' once a content model exists.
                                                    If Not xComplexContent Is Nothing Then
                                                        snType = 411
                                                    ElseIf Not xSimpleContent Is Nothing Then
                                                        snType = 412
                                                    End If
                                                Case "System.Xml.Schema.XmlSchemaSimpleType"
                                                    snType = 5
                                                    ' Simple type nodes are refined by their single
                                                    ' Content object: 501 restriction, 502 list, 503
                                                    ' union, plain 5 when Content is empty.
                                                    Dim xSType As XmlSchemaSimpleType = xObj
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    Dim xRestrictEl As XmlSchemaSimpleTypeRestriction = Nothing
                                                    Try
                                                        ' Content holds one object, so at most one of the
                                                        ' three casts succeeds; the other two leave their
                                                        ' variables at Nothing.
                                                        xRestrictEl = xSType.Content
                                                    Catch ex As Exception
                                                    End Try
                                                    Dim xUnionEl As XmlSchemaSimpleTypeUnion = Nothing
                                                    Try
                                                        xUnionEl = xSType.Content
                                                    Catch ex As Exception
                                                    End Try
                                                    Dim xListEl As XmlSchemaSimpleTypeList = Nothing
                                                    Try
                                                        xListEl = xSType.Content
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Only plain 5 shows New Restriction, New
                                                    ' SimpleTypeUnion and New SimpleTypeList, so a
                                                    ' simple type that already has content offers none
                                                    ' of them.
                                                    If Not xRestrictEl Is Nothing Then
                                                        snType = 501
                                                    ElseIf Not xListEl Is Nothing Then
                                                        snType = 502
                                                    ElseIf Not xUnionEl Is Nothing Then
                                                        snType = 503
                                                    End If
                                                Case "System.Xml.Schema.XmlSchemaGroup"
                                                    snType = 6
                                                    ' Group nodes use the same particle test as complex
                                                    ' types: 601 sequence, 602 choice, 603 all, plain 6
                                                    ' when empty.
                                                    Dim xGroup As XmlSchemaGroup = xObj
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    Dim xSeq As XmlSchemaSequence = Nothing, xChoice As XmlSchemaChoice = Nothing, xAll As XmlSchemaAll = Nothing
                                                    Try
                                                        xSeq = xGroup.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        xChoice = xGroup.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        xAll = xGroup.Particle
                                                    Catch ex As Exception
                                                    End Try
                                                    ' New Sequence, New Choice and New All require
                                                    ' exactly 6, so a group that already has a particle
                                                    ' offers none of them.
                                                    If Not xSeq Is Nothing Then
                                                        snType = 601
                                                    ElseIf Not xChoice Is Nothing Then
                                                        snType = 602
                                                    ElseIf Not xAll Is Nothing Then
                                                        snType = 603
                                                    End If
                                                Case "System.Xml.Schema.XmlSchemaAttributeGroup"
                                                    snType = 7
                                                    ' Attribute groups record an existing AnyAttribute
                                                    ' in bAnyAttr the same way as complex types.
                                                    Dim xAtrGr As XmlSchemaAttributeGroup = xObj
                                                    If Not xAtrGr.AnyAttribute Is Nothing Then bAnyAttr = 1
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSequence"
                                                    ' Codes 9, 10 and 11 are the compositors; with the
                                                    ' schema root they are the only parents offered New
                                                    ' Element.
                                                    snType = 9
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaChoice"
                                                    snType = 10
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaAll"
                                                    snType = 11
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleTypeRestriction"
                                                    snType = 12
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleTypeUnion"
                                                    snType = 13
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleTypeList"
                                                    snType = 14
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaAnnotation"
                                                    ' An annotation node never offers Annotation, since
                                                    ' bReplaceAnnotation is forced to False; it offers
                                                    ' Documentation and AppInfo instead.
                                                    snType = 15
                                                    bReplaceAnnotation = False
                                                Case "System.Xml.Schema.XmlSchemaDocumentation"
                                                    ' Documentation and AppInfo do not assign
                                                    ' bReplaceAnnotation, so it stays at its initial
                                                    ' True.
                                                    snType = 16
                                                Case "System.Xml.Schema.XmlSchemaAppInfo"
                                                    snType = 17
                                                Case "System.Xml.Schema.XmlSchemaAny"
                                                    snType = 18
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaAnyAttribute"
                                                    snType = 19
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleContent"
                                                    snType = 20
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaComplexContent"
                                                    snType = 21
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleContentExtension"
                                                    snType = 22
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaComplexContentExtension"
                                                    snType = 23
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaSimpleContentRestriction"
                                                    snType = 24
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaComplexContentRestriction"
                                                    snType = 25
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaGroupRef"
                                                    snType = 26
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaAttributeGroupRef"
                                                    snType = 27
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaUnique"
                                                    snType = 28
                                                    ' Unique, key and keyref nodes each record an
                                                    ' existing Selector in bSelector.
                                                    Dim xUnique As XmlSchemaUnique = xObj
                                                    If Not xUnique.Selector Is Nothing Then bSelector = 1
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaKey"
                                                    snType = 29
                                                    Dim xKey As XmlSchemaKey = xObj
                                                    If Not xKey.Selector Is Nothing Then bSelector = 1
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaKeyref"
                                                    snType = 30
                                                    Dim xKeyref As XmlSchemaKeyref = xObj
                                                    If Not xKeyref.Selector Is Nothing Then bSelector = 1
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaXPath"
                                                    snType = 31
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaImport"
                                                    snType = 32
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaInclude"
                                                    snType = 33
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaNotation"
                                                    snType = 34
                                                    bReplaceAnnotation = HasNoAnnotation(xObj)
                                                Case "System.Xml.Schema.XmlSchemaRedefine"
                                                    snType = 35
                                                    ' Redefine sets True directly rather than calling
                                                    ' HasNoAnnotation.
                                                    bReplaceAnnotation = True
                                                Case Else
                                                    ' Any other type whose full name contains "Facet" is
                                                    ' grouped as code 8; a type matching no rule leaves
                                                    ' snType at 0.
                                                    If InStr(vObjName, "Facet") > 0 Then
                                                        snType = 8
                                                        bReplaceAnnotation = HasNoAnnotation(xObj)
                                                    End If
                                            End Select
                                        Catch ex As Exception
                                            ' Exits the whole handler, not just this case, so the
                                            ' top-level entries after Add are not updated during
                                            ' this opening.
                                            Exit Sub
                                        End Try
                                        ' Each sub-entry is matched by caption; inside this branch
                                        ' SelectedNode is already non-null, so only the snType and
                                        ' flag tests decide visibility.
                                        For Each itm In itMain.DropDownItems
                                            Select Case itm.Text
                                                Case "New Element"
                                                    ' Elements can be added only under the schema root
                                                    ' (1) or a sequence, choice or all (9 to 11).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 1 Or (snType > 8 And snType < 12))
                                                Case "New Attribute"
                                                    ' The range 401 to 499 covers every refined complex
                                                    ' type code (401 to 403, 411, 412), so attributes
                                                    ' are offered for a complex type whatever its
                                                    ' content.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 1 Or snType = 4 Or (snType > 400 And snType < 500) Or snType = 7 Or snType = 22 Or snType = 23 Or snType = 24 Or snType = 25)
                                                Case "New ComplexType"
                                                    ' Example: an element without an inline type (2)
                                                    ' shows New ComplexType, while 201 or 202 fail "< 3"
                                                    ' and hide it; an unrecognised type (0) also passes
                                                    ' this test.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType < 3 Or snType = 35)
                                                Case "New SimpleType"
                                                    ' Passes for codes 0 to 3 (not 201, 202 or 301), for
                                                    ' restriction, union and list (12 to 14), for a
                                                    ' simple-content restriction (24) and for a redefine
                                                    ' (35).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType < 4 Or (snType > 11 And snType < 15) Or snType = 24 Or snType = 35)
                                                Case "New Group"
                                                    ' Groups and attribute groups are offered only under
                                                    ' the schema root or a redefine.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 1 Or snType = 35)
                                                Case "New AttributeGroup"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 1 Or snType = 35)
                                                Case "New Facet"
                                                    ' Shown for a simple-type restriction (12) or a
                                                    ' simple-content restriction (24).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 12 Or snType = 24
                                                Case "New Any"
                                                    ' Any is offered only inside a sequence (9) or
                                                    ' choice (10).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 9 Or snType = 10)
                                                Case "New AnyAttribute"
                                                    ' Example: a complex type with a sequence and an
                                                    ' existing anyAttribute gives 401 with bAnyAttr = 1,
                                                    ' so New AnyAttribute is hidden while New Attribute
                                                    ' stays visible.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And bAnyAttr = 0 And (snType = 7 Or snType = 4 Or (snType > 400 And snType < 500) Or snType = 22 Or snType = 23 Or snType = 24 Or snType = 25)
                                                Case "New Sequence"
                                                    ' Requires exactly 4 or 6, so a complex type or
                                                    ' group that already has a particle gets no second
                                                    ' compositor.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or snType = 6)
                                                Case "New Choice"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or snType = 6)
                                                Case "New All"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or snType = 6)
                                                Case "New Restriction"
                                                    ' Offered for an empty simple type (5) and for
                                                    ' simpleContent (20) or complexContent (21).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 5 Or snType = 20 Or snType = 21)
                                                Case "New SimpleTypeUnion"
                                                    ' Union and list share the empty-simple-type test
                                                    ' with New Restriction.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 5
                                                Case "New SimpleTypeList"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 5
                                                Case "New SimpleContent"
                                                    ' Range 401 to 410 keeps this visible for a complex
                                                    ' type with a particle but hides it for 411 and 412,
                                                    ' which already have a content model.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or (snType > 400 And snType < 411))
                                                Case "New ComplexContent"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or (snType > 400 And snType < 411))
                                                Case "New Extension"
                                                    ' Extensions go only under simpleContent or
                                                    ' complexContent.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 20 Or snType = 21)
                                                Case "Group Reference"
                                                    ' Group references are offered under a plain complex
                                                    ' type, a sequence, a choice, or a complex-content
                                                    ' extension or restriction.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or snType = 9 Or snType = 10 Or snType = 23 Or snType = 25)
                                                Case "AttributeGroup Reference"
                                                    ' Attribute group references are offered under a
                                                    ' plain complex type and all four content extensions
                                                    ' and restrictions (22 to 25).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 4 Or snType = 22 Or snType = 23 Or snType = 24 Or snType = 25)
                                                Case "Import"
                                                    ' Import, Include, Notation and Redefine are offered
                                                    ' only for the schema root node.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 1
                                                Case "Include"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 1
                                                Case "Notation"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 1
                                                Case "New Unique"
                                                    ' Identity constraints are offered only for code 2,
                                                    ' so an element with an inline type (201 or 202)
                                                    ' does not show them.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 2
                                                Case "New Key"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 2
                                                Case "New Key Reference"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 2
                                                Case "New Field"
                                                    ' Fields go under a unique, key or keyref; Selector
                                                    ' additionally needs bSelector = 0, so at most one
                                                    ' is offered.
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And (snType = 28 Or snType = 29 Or snType = 30)
                                                Case "Selector"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And bSelector = 0 And (snType = 28 Or snType = 29 Or snType = 30)
                                                Case "Redefine"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 1
                                                Case "Annotation"
                                                    ' Annotation is enabled or disabled rather than
                                                    ' shown or hidden, following bReplaceAnnotation as
                                                    ' set in the classification above.
                                                    itm.Enabled = (Not .SelectedNode Is Nothing) And bReplaceAnnotation
                                                Case "Documentation"
                                                    ' Documentation and AppInfo are shown only under an
                                                    ' annotation node (15).
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 15
                                                Case "AppInfo"
                                                    itm.Visible = (Not .SelectedNode Is Nothing) And snType = 15
                                                ' Sub-entries with any other caption keep their
                                                ' current state.
                                                Case Else
                                            End Select
                                        Next itm
                                    End If
                                ' Captioned top-level entries not named above keep their current
                                ' state while the tree is focused.
                                Case Else
                            End Select
                        Else
                            ' Reached for every entry with text while _schemaTreeFocused is False.
                            itMain.Enabled = False
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region ' Event handlers
End Class

End Namespace
