' Builds a Windows Forms tree from an XML Schema object model. It recursively turns each schema
' object into a TreeNode under a given parent. The object's kind is found by trying a cast to each
' supported schema class and ignoring the exceptions from failed casts. An ElseIf chain then
' creates a node whose Tag refers back to the object and whose image index marks its kind, and
' descends into annotations, inline types, content models, facets and selectors. A final
' reflection pass recurses into every public property typed XmlSchemaObjectCollection, which is
' how annotation items, element constraints, attributes, choice items, key fields and redefine
' items reach the tree.
Imports System.Xml
Imports System.Xml.Schema
Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns the node created for schemaObject, or parentNode when no branch creates one.
    ''' nodeText only affects the label of an XmlSchemaXPath node. schemaObject must not be Nothing,
    ''' because its GetType is read in the reflection pass at the end.
    ''' </summary>
    Private Function AddSchemaNode(ByVal schemaObject As System.Xml.Schema.XmlSchemaObject, ByVal parentNode As System.Windows.Forms.TreeNode, Optional ByVal nodeText As String = "") As System.Windows.Forms.TreeNode
        ' Starting from parentNode means an object that matches no branch still passes a valid
        ' parent to the reflection pass. Its collection items then attach directly to parentNode,
        ' so such an object contributes no level of its own.
        Dim node As TreeNode = parentNode
        ' One variable is declared per supported schema class. After the casts below, a variable
        ' is non-Nothing only if schemaObject is of that class.
        Dim annotationItem As System.Xml.Schema.XmlSchemaAnnotation = Nothing
        Dim attributeItem As System.Xml.Schema.XmlSchemaAttribute = Nothing
        Dim facetItem As System.Xml.Schema.XmlSchemaFacet = Nothing
        Dim documentationItem As System.Xml.Schema.XmlSchemaDocumentation = Nothing
        Dim appInfoItem As System.Xml.Schema.XmlSchemaAppInfo = Nothing
        Dim elementItem As System.Xml.Schema.XmlSchemaElement = Nothing
        Dim simpleTypeItem As System.Xml.Schema.XmlSchemaSimpleType = Nothing
        Dim complexTypeItem As System.Xml.Schema.XmlSchemaComplexType = Nothing
        Dim choiceItem As System.Xml.Schema.XmlSchemaChoice = Nothing
        Dim groupItem As System.Xml.Schema.XmlSchemaGroup = Nothing
        Dim attributeGroupItem As System.Xml.Schema.XmlSchemaAttributeGroup = Nothing
        Dim anyItem As System.Xml.Schema.XmlSchemaAny = Nothing
        Dim anyAttributeItem As System.Xml.Schema.XmlSchemaAnyAttribute = Nothing
        Dim importItem As System.Xml.Schema.XmlSchemaImport = Nothing
        Dim includeItem As System.Xml.Schema.XmlSchemaInclude = Nothing
        Dim uniqueItem As System.Xml.Schema.XmlSchemaUnique = Nothing
        Dim keyItem As System.Xml.Schema.XmlSchemaKey = Nothing
        Dim keyrefItem As System.Xml.Schema.XmlSchemaKeyref = Nothing
        Dim xpathItem As System.Xml.Schema.XmlSchemaXPath = Nothing
        Dim notationItem As System.Xml.Schema.XmlSchemaNotation = Nothing
        Dim redefineItem As System.Xml.Schema.XmlSchemaRedefine = Nothing
        Dim annotation As System.Xml.Schema.XmlSchemaAnnotation = Nothing

        ' CType on a reference type throws InvalidCastException when the runtime type does not
        ' match. Each empty Catch leaves that variable Nothing. The ElseIf chain below tests the
        ' variables in its own order, so that order decides which branch runs if more than one
        ' cast succeeds.
        Try : annotationItem = CType(schemaObject, XmlSchemaAnnotation) : Catch ex As Exception : End Try
        Try : attributeItem = CType(schemaObject, XmlSchemaAttribute) : Catch ex As Exception : End Try
        Try : facetItem = CType(schemaObject, XmlSchemaFacet) : Catch ex As Exception : End Try
        Try : documentationItem = CType(schemaObject, XmlSchemaDocumentation) : Catch ex As Exception : End Try
        Try : appInfoItem = CType(schemaObject, XmlSchemaAppInfo) : Catch ex As Exception : End Try
        Try : elementItem = CType(schemaObject, XmlSchemaElement) : Catch ex As Exception : End Try
        Try : simpleTypeItem = CType(schemaObject, XmlSchemaSimpleType) : Catch ex As Exception : End Try
        Try : complexTypeItem = CType(schemaObject, XmlSchemaComplexType) : Catch ex As Exception : End Try
        Try : choiceItem = CType(schemaObject, XmlSchemaChoice) : Catch ex As Exception : End Try
        Try : groupItem = CType(schemaObject, XmlSchemaGroup) : Catch ex As Exception : End Try
        Try : attributeGroupItem = CType(schemaObject, XmlSchemaAttributeGroup) : Catch ex As Exception : End Try
        Try : anyItem = CType(schemaObject, XmlSchemaAny) : Catch ex As Exception : End Try
        Try : anyAttributeItem = CType(schemaObject, XmlSchemaAnyAttribute) : Catch ex As Exception : End Try
        Try : importItem = CType(schemaObject, XmlSchemaImport) : Catch ex As Exception : End Try
        Try : includeItem = CType(schemaObject, XmlSchemaInclude) : Catch ex As Exception : End Try
        Try : uniqueItem = CType(schemaObject, XmlSchemaUnique) : Catch ex As Exception : End Try
        Try : keyItem = CType(schemaObject, XmlSchemaKey) : Catch ex As Exception : End Try
        Try : keyrefItem = CType(schemaObject, XmlSchemaKeyref) : Catch ex As Exception : End Try
        Try : xpathItem = CType(schemaObject, XmlSchemaXPath) : Catch ex As Exception : End Try
        Try : notationItem = CType(schemaObject, XmlSchemaNotation) : Catch ex As Exception : End Try
        Try : redefineItem = CType(schemaObject, XmlSchemaRedefine) : Catch ex As Exception : End Try

        If annotationItem IsNot Nothing Then
            ' No children are added here. The annotation's Items collection of documentation and
            ' appinfo objects is picked up by the reflection pass, so those nodes appear under
            ' this one.
            node = New TreeNode("Annotation")
            node.Tag = annotationItem
            node.ImageIndex = 3
            node.SelectedImageIndex = 3
            parentNode.Nodes.Add(node)
        ElseIf documentationItem IsNot Nothing Then
            ' Documentation and AppInfo are leaves. Their markup is not an
            ' XmlSchemaObjectCollection, so the reflection pass adds nothing beneath them.
            node = New TreeNode("Documentation")
            node.Tag = documentationItem
            node.ImageIndex = 12
            node.SelectedImageIndex = 12
            parentNode.Nodes.Add(node)
        ElseIf appInfoItem IsNot Nothing Then
            node = New TreeNode("AppInfo")
            node.Tag = appInfoItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)
        ElseIf attributeItem IsNot Nothing Then
            ' IIf evaluates both arguments and returns Object, hence the CStr. QualifiedName is
            ' filled in by schema compilation. Before that, its Name is empty and the declared
            ' Name is shown instead.
            node = New TreeNode(CStr(IIf(attributeItem.QualifiedName.Name = "", attributeItem.Name, attributeItem.QualifiedName.Name)))
            node.Tag = attributeItem
            node.ImageIndex = 8
            node.SelectedImageIndex = 8
            parentNode.Nodes.Add(node)

            annotation = attributeItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

            Dim simpleType As XmlSchemaSimpleType = Nothing
            Try
                ' AttributeType is the compiled type and is typed Object. If it holds anything
                ' other than an XmlSchemaSimpleType, or the schema is uncompiled, simpleType stays
                ' Nothing and no type child is added.
                simpleType = CType(attributeItem.AttributeType, XmlSchemaSimpleType)
            Catch ex As Exception
            End Try

            If simpleType IsNot Nothing Then
                Dim typeNode As TreeNode = AddSchemaNode(simpleType, node)
                ' The simple-type branch always creates a new node, so the returned node is that
                ' child and not node. Renaming it replaces the type's own name with a fixed label.
                typeNode.Text = "Simple Type"
            End If

            ' simpleType is reused and overwritten. When SchemaType is Nothing the cast yields
            ' Nothing, so nothing is added here for an attribute without an inline type. A
            ' compiled inline type is the AttributeType added above, so it is not added twice.
            Try
                simpleType = CType(attributeItem.SchemaType, XmlSchemaSimpleType)

            Catch ex As Exception
            End Try

            If simpleType IsNot Nothing AndAlso simpleType IsNot attributeItem.AttributeType Then
                Dim typeNode As TreeNode = AddSchemaNode(simpleType, node)
                typeNode.Text = "Simple Type"
            End If

        ElseIf elementItem IsNot Nothing Then
            ' Labelled the same way as attributes: the compiled qualified local name, falling back
            ' to the declared Name.
            node = New TreeNode(CStr(IIf(elementItem.QualifiedName.Name = "", elementItem.Name, elementItem.QualifiedName.Name)))
            node.Tag = elementItem
            node.ImageIndex = 10
            node.SelectedImageIndex = 10
            parentNode.Nodes.Add(node)

            annotation = elementItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

            ' Only the inline SchemaType is examined. An element that names its type by reference
            ' gets no type child here. The element's Constraints collection (unique, key, keyref)
            ' is added by the reflection pass.
            Dim simpleType As XmlSchemaSimpleType = Nothing
            Dim complexType As XmlSchemaComplexType = Nothing
            Try
                simpleType = CType(elementItem.SchemaType, XmlSchemaSimpleType)

            Catch ex As Exception
            End Try
            Try
                complexType = CType(elementItem.SchemaType, XmlSchemaComplexType)

            Catch ex As Exception
            End Try
            ' At most one of the two casts can succeed, since SchemaType holds a single object.
            ' The type node is relabelled because an anonymous inline type has no name of its own.
            If simpleType IsNot Nothing Then
                Dim typeNode As TreeNode = AddSchemaNode(simpleType, node)
                typeNode.Text = "Simple Type"
            ElseIf complexType IsNot Nothing Then
                Dim typeNode As TreeNode = AddSchemaNode(complexType, node)
                typeNode.Text = "Complex Type"
            End If


        ElseIf simpleTypeItem IsNot Nothing Then
            ' Anonymous simple types have empty names. Callers that add them as children overwrite
            ' this text with "Simple Type".
            node = New TreeNode(CStr(IIf(simpleTypeItem.QualifiedName.Name = "", simpleTypeItem.Name, simpleTypeItem.QualifiedName.Name)))
            node.Tag = simpleTypeItem
            node.ImageIndex = 11
            node.SelectedImageIndex = 11
            parentNode.Nodes.Add(node)

            annotation = simpleTypeItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

            ' Content holds exactly one derivation object. Each of the three casts is tried, and
            ' the first non-Nothing in the order restriction, union, list is shown.
            Dim restriction As XmlSchemaSimpleTypeRestriction = Nothing
            Try

                restriction = CType(simpleTypeItem.Content, XmlSchemaSimpleTypeRestriction)
            Catch ex As Exception
            End Try
            Dim union As XmlSchemaSimpleTypeUnion = Nothing
            Try

                union = CType(simpleTypeItem.Content, XmlSchemaSimpleTypeUnion)
            Catch ex As Exception
            End Try
            Dim list As XmlSchemaSimpleTypeList = Nothing
            Try

                list = CType(simpleTypeItem.Content, XmlSchemaSimpleTypeList)
            Catch ex As Exception

            End Try
            If restriction IsNot Nothing Then
                Dim contentNode As New TreeNode("Restriction")
                contentNode.Tag = restriction
                contentNode.ImageIndex = 6
                contentNode.SelectedImageIndex = 6
                node.Nodes.Add(contentNode)

                annotation = restriction.Annotation
                If annotation IsNot Nothing Then AddSchemaNode(annotation, contentNode)

                ' Facets are added explicitly here because the reflection pass walks only the
                ' simple type's own properties, not the restriction's. Each facet is labelled by
                ' its class name.
                For Each facet As XmlSchemaFacet In restriction.Facets
                    AddSchemaNode(facet, contentNode)
                Next
                Dim baseType As XmlSchemaSimpleType = Nothing
                Try

                    ' BaseType is the inline base type declared inside the restriction. A
                    ' restriction that names its base by reference leaves it Nothing, and no child
                    ' is added.
                    baseType = restriction.BaseType
                Catch ex As Exception
                End Try

                If baseType IsNot Nothing Then
                    Dim typeNode As TreeNode = AddSchemaNode(baseType, contentNode)
                    typeNode.Text = "Simple Type"
                End If
            ElseIf union IsNot Nothing Then
                Dim contentNode As New TreeNode("Union")
                contentNode.Tag = union
                contentNode.ImageIndex = 6
                contentNode.SelectedImageIndex = 6
                node.Nodes.Add(contentNode)

                annotation = union.Annotation
                If annotation IsNot Nothing Then
                    AddSchemaNode(annotation, contentNode)
                End If

                ' BaseTypes holds the inline member types of the union. Items that are not
                ' XmlSchemaSimpleType fail the cast and are skipped.
                For Each item As XmlSchemaObject In union.BaseTypes
                    Dim baseType As XmlSchemaSimpleType = Nothing

                    Try
                        baseType = CType(item, XmlSchemaSimpleType)

                    Catch ex As Exception
                    End Try
                    If baseType IsNot Nothing Then
                        Dim typeNode As TreeNode = AddSchemaNode(baseType, contentNode)
                        typeNode.Text = "Simple Type"

                    End If
                Next
            ElseIf list IsNot Nothing Then
                Dim contentNode As New TreeNode("List")
                contentNode.Tag = list
                contentNode.ImageIndex = 6


                contentNode.SelectedImageIndex = 6
                node.Nodes.Add(contentNode)

                annotation = list.Annotation
                If annotation IsNot Nothing Then AddSchemaNode(annotation, contentNode)
                Dim itemType As XmlSchemaSimpleType = Nothing

                Try
                    ' ItemType is the inline item type of the list. It is Nothing when the list
                    ' names its item type by reference.
                    itemType = list.ItemType
                Catch ex As Exception
                End Try

                If itemType IsNot Nothing Then
                    Dim typeNode As TreeNode = AddSchemaNode(itemType, contentNode)
                    typeNode.Text = "Simple Type"

                End If

            End If

        ElseIf complexTypeItem IsNot Nothing Then

            ' Only Name is used here, not QualifiedName. An anonymous type nested in an element
            ' therefore starts with no text until the caller relabels it "Complex Type".
            node = New TreeNode(complexTypeItem.Name)
            node.Tag = complexTypeItem
            node.ImageIndex = 1
            node.SelectedImageIndex = 1
            parentNode.Nodes.Add(node)


            ' Runs before the attribute-group loop, so whatever it adds appears ahead of the
            ' AttributeGroupRef nodes.
            AddSkippedSchemaNodes(complexTypeItem, node)

            ' Only attribute group references are handled in this loop. Plain attributes in
            ' complexTypeItem.Attributes are added by the reflection pass at the end. When that
            ' pass reaches a group reference, no branch matches, so nothing is added twice.
            For Each item As XmlSchemaObject In complexTypeItem.Attributes

                ' The runtime type name is matched as a substring, so
                ' "System.Xml.Schema.XmlSchemaAttributeGroupRef" is recognised without a typed
                ' cast.
                If InStr(item.GetType.ToString, "XmlSchemaAttributeGroupRef") > 0 Then
                    Dim groupRefNode As New TreeNode("AttributeGroupRef")
                    groupRefNode.Tag = item
                    groupRefNode.ImageIndex = 12
                    groupRefNode.SelectedImageIndex = 12
                    node.Nodes.Add(groupRefNode)

                    ' Typing the item as Object makes .Annotation resolve by late binding at run
                    ' time. This compiles only with Option Strict Off.
                    Dim groupRef As Object = item
                    annotation = CType(groupRef.Annotation, XmlSchemaAnnotation)
                    If annotation IsNot Nothing Then
                        AddSchemaNode(annotation, groupRefNode)
                    End If
                End If

            Next

            Dim simpleContent As XmlSchemaSimpleContent = Nothing
            Dim complexContent As XmlSchemaComplexContent = Nothing
            Try

                simpleContent = CType(complexTypeItem.ContentModel, XmlSchemaSimpleContent)
            Catch ex As Exception
            End Try
            Try

                complexContent = CType(complexTypeItem.ContentModel, XmlSchemaComplexContent)
            Catch ex As Exception
            End Try

            ' ContentModel is either simple or complex content, or Nothing for a type with
            ' neither. In that case no content node is added.
            If simpleContent IsNot Nothing Then
                Dim contentNode As New TreeNode("SimpleContent")
                contentNode.Tag = simpleContent
                contentNode.ImageIndex = 5
                contentNode.SelectedImageIndex = 5
                node.Nodes.Add(contentNode)

                annotation = simpleContent.Annotation
                If annotation IsNot Nothing Then AddSchemaNode(annotation, contentNode)

                Dim extension As XmlSchemaSimpleContentExtension = Nothing
                Dim restriction As XmlSchemaSimpleContentRestriction = Nothing
                Try

                    extension = CType(simpleContent.Content, XmlSchemaSimpleContentExtension)
                Catch ex As Exception
                End Try
                Try

                    restriction = CType(simpleContent.Content, XmlSchemaSimpleContentRestriction)
                Catch ex As Exception
                End Try

                If extension IsNot Nothing Then
                    Dim derivationNode As New TreeNode("SimpleContentExtension")
                    derivationNode.Tag = extension
                    derivationNode.ImageIndex = 6
                    derivationNode.SelectedImageIndex = 6
                    contentNode.Nodes.Add(derivationNode)

                    AddSkippedSchemaNodes(extension, derivationNode)

                    ' Unlike the complex-type loop, this one also adds plain attributes. The
                    ' reflection pass walks the complex type's properties, not the extension's, so
                    ' these attributes would otherwise never appear.
                    For Each item As XmlSchemaObject In extension.Attributes
                        If InStr(item.GetType.ToString, "XmlSchemaAttributeGroupRef") > 0 Then
                            Dim groupRefNode As New TreeNode("AttributeGroupRef")
                            groupRefNode.Tag = item
                            groupRefNode.ImageIndex = 12
                            groupRefNode.SelectedImageIndex = 12
                            derivationNode.Nodes.Add(groupRefNode)

                            Dim groupRef As Object = item
                            annotation = CType(groupRef.Annotation, XmlSchemaAnnotation)
                            If annotation IsNot Nothing Then
                                AddSchemaNode(annotation, groupRefNode)
                            End If
                        Else
                            AddSchemaNode(item, derivationNode)
                        End If
                    Next

                ElseIf restriction IsNot Nothing Then
                    Dim derivationNode As New TreeNode("SimpleContentRestriction")
                    derivationNode.Tag = restriction
                    derivationNode.ImageIndex = 6
                    derivationNode.SelectedImageIndex = 6
                    contentNode.Nodes.Add(derivationNode)

                    AddSkippedSchemaNodes(restriction, derivationNode)

                    ' Facets of a simple-content restriction are listed before its attributes and
                    ' before its inline base type.
                    For Each facet As XmlSchemaFacet In restriction.Facets
                        AddSchemaNode(facet, derivationNode)
                    Next

                    For Each item As XmlSchemaObject In restriction.Attributes
                        If InStr(item.GetType.ToString, "XmlSchemaAttributeGroupRef") > 0 Then
                            Dim groupRefNode As New TreeNode("AttributeGroupRef")
                            groupRefNode.Tag = item
                            groupRefNode.ImageIndex = 12
                            groupRefNode.SelectedImageIndex = 12
                            derivationNode.Nodes.Add(groupRefNode)

                            Dim groupRef As Object = item
                            annotation = CType(groupRef.Annotation, XmlSchemaAnnotation)
                            If annotation IsNot Nothing Then
                                AddSchemaNode(annotation, groupRefNode)
                            End If
                        Else
                            AddSchemaNode(item, derivationNode)
                        End If
                    Next
                    Dim baseType As XmlSchemaSimpleType = Nothing
                    Try

                        ' As in the simple-type case, only an inline base type is shown. A base
                        ' named by reference yields Nothing.
                        baseType = restriction.BaseType
                    Catch ex As Exception

                    End Try

                    If baseType IsNot Nothing Then
                        Dim typeNode As TreeNode = AddSchemaNode(baseType, derivationNode)
                        typeNode.Text = "Simple Type"
                    End If
                End If
            ElseIf complexContent IsNot Nothing Then
                ' Complex content uses the same image index as simple content, so the label is
                ' what tells them apart.
                Dim contentNode As New TreeNode("ComplexContent")
                contentNode.Tag = complexContent
                contentNode.ImageIndex = 5
                contentNode.SelectedImageIndex = 5
                node.Nodes.Add(contentNode)
                annotation = complexContent.Annotation
                If annotation IsNot Nothing Then AddSchemaNode(annotation, contentNode)

                Dim extension As XmlSchemaComplexContentExtension = Nothing
                Dim restriction As XmlSchemaComplexContentRestriction = Nothing
                Try

                    extension = CType(complexContent.Content, XmlSchemaComplexContentExtension)
                Catch ex As Exception
                End Try
                Try

                    restriction = CType(complexContent.Content, XmlSchemaComplexContentRestriction)
                Catch ex As Exception
                End Try
                If extension IsNot Nothing Then


                    Dim derivationNode As New TreeNode("ComplexContentExtension")
                    derivationNode.Tag = extension
                    derivationNode.ImageIndex = 6
                    derivationNode.SelectedImageIndex = 6
                    contentNode.Nodes.Add(derivationNode)

                    AddSkippedSchemaNodes(extension, derivationNode)
                    ' Same handling as the simple-content extension: group references get a
                    ' labelled node plus their annotation, and every other attribute recurses
                    ' normally.
                    For Each item As XmlSchemaObject In extension.Attributes
                        If InStr(item.GetType.ToString, "XmlSchemaAttributeGroupRef") > 0 Then
                            Dim groupRefNode As New TreeNode("AttributeGroupRef")
                            groupRefNode.Tag = item
                            groupRefNode.ImageIndex = 12
                            groupRefNode.SelectedImageIndex = 12
                            derivationNode.Nodes.Add(groupRefNode)
                            Dim groupRef As Object = item
                            annotation = CType(groupRef.Annotation, XmlSchemaAnnotation)
                            If annotation IsNot Nothing Then
                                AddSchemaNode(annotation, groupRefNode)
                            End If
                        Else
                            AddSchemaNode(item, derivationNode)
                        End If
                    Next

                ElseIf restriction IsNot Nothing Then

                    Dim derivationNode As New TreeNode("ComplexContentRestriction")
                    derivationNode.Tag = restriction
                    derivationNode.ImageIndex = 6
                    derivationNode.SelectedImageIndex = 6
                    contentNode.Nodes.Add(derivationNode)

                    AddSkippedSchemaNodes(restriction, derivationNode)
                    ' The restriction's attributes are added in full here, because the reflection
                    ' pass never visits this restriction object.
                    For Each item As XmlSchemaObject In restriction.Attributes
                        If InStr(item.GetType.ToString, "XmlSchemaAttributeGroupRef") > 0 Then
                            Dim groupRefNode As New TreeNode("AttributeGroupRef")
                            groupRefNode.Tag = item
                            groupRefNode.ImageIndex = 12
                            groupRefNode.SelectedImageIndex = 12
                            derivationNode.Nodes.Add(groupRefNode)
                            Dim groupRef As Object = item
                            annotation = CType(groupRef.Annotation, XmlSchemaAnnotation)
                            If annotation IsNot Nothing Then
                                AddSchemaNode(annotation, groupRefNode)
                            End If
                        Else
                            AddSchemaNode(item, derivationNode)
                        End If
                    Next


                End If


            End If

        ElseIf facetItem IsNot Nothing Then

            ' The label is derived from the facet's class name. For example,
            ' "System.Xml.Schema.XmlSchemaMaxLengthFacet" loses its namespace prefix and then
            ' "XmlSchema", leaving "MaxLengthFacet". The facet's value is not part of the label.
            node = New TreeNode(Replace(Replace(facetItem.GetType.ToString, "System.Xml.Schema.", ""), "XmlSchema", ""))

            node.Tag = facetItem
            node.ImageIndex = 5
            node.SelectedImageIndex = 5
            parentNode.Nodes.Add(node)

            annotation = facetItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)

        ElseIf choiceItem IsNot Nothing Then

            ' A choice gets no node of its own. Its annotation is added under node, which is still
            ' parentNode. The reflection pass then adds the choice's Items there too, so the
            ' choice is flattened into its parent.
            annotation = choiceItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)

        ElseIf groupItem IsNot Nothing Then


            node = New TreeNode(groupItem.Name)
            node.Tag = groupItem
            node.ImageIndex = 2
            node.SelectedImageIndex = 2
            parentNode.Nodes.Add(node)

            ' A named group has no collection-typed property for the reflection pass to walk.
            ' Everything beneath its node comes from this call.
            AddSkippedSchemaNodes(groupItem, node)


        ElseIf attributeGroupItem IsNot Nothing Then

            node = New TreeNode(attributeGroupItem.Name)
            node.Tag = attributeGroupItem
            node.ImageIndex = 2
            node.SelectedImageIndex = 2
            parentNode.Nodes.Add(node)

            annotation = attributeGroupItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)


            ' The attribute group's AnyAttribute is added here. Its Attributes collection,
            ' including any nested group references that add nothing, is handled by the reflection
            ' pass.
            Dim anyAttribute As XmlSchemaAnyAttribute = attributeGroupItem.AnyAttribute
            If anyAttribute IsNot Nothing Then
                AddSchemaNode(anyAttribute, node)
            End If

        ElseIf anyItem IsNot Nothing Then

            node = New TreeNode("Any")
            node.Tag = anyItem
            node.ImageIndex = 9
            node.SelectedImageIndex = 9
            parentNode.Nodes.Add(node)

            annotation = anyItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)
        ElseIf anyAttributeItem IsNot Nothing Then

            node = New TreeNode("AnyAttribute")
            node.Tag = anyAttributeItem
            node.ImageIndex = 9
            node.SelectedImageIndex = 9
            parentNode.Nodes.Add(node)

            annotation = anyAttributeItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)

        ElseIf importItem IsNot Nothing Then

            node = New TreeNode("Import")
            node.Tag = importItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)
            annotation = importItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)

        ElseIf includeItem IsNot Nothing Then

            node = New TreeNode("Include")
            node.Tag = includeItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)

            annotation = includeItem.Annotation
            If annotation IsNot Nothing Then AddSchemaNode(annotation, node)
        ElseIf uniqueItem IsNot Nothing Then


            ' The selector is added first, then the annotation. The Fields collection is added
            ' last by the reflection pass, which passes no nodeText, so each field XPath is
            ' labelled "Field".
            node = New TreeNode(uniqueItem.Name)
            node.Tag = uniqueItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)


            Dim selector As XmlSchemaXPath = uniqueItem.Selector
            If selector IsNot Nothing Then
                ' Passing nodeText is the only way an XPath node gets a label other than "Field".
                AddSchemaNode(selector, node, "Selector")
            End If
            annotation = uniqueItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

        ElseIf keyItem IsNot Nothing Then

            ' Key constraints follow the same order as unique: selector, annotation, then fields
            ' from the reflection pass.
            node = New TreeNode(keyItem.Name)
            node.Tag = keyItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)

            Dim selector As XmlSchemaXPath = keyItem.Selector
            If selector IsNot Nothing Then
                AddSchemaNode(selector, node, "Selector")
            End If

            annotation = keyItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

        ElseIf keyrefItem IsNot Nothing Then


            ' Keyref constraints follow the same order: selector, annotation, then fields. The
            ' referenced key name is not shown in the label.
            node = New TreeNode(keyrefItem.Name)
            node.Tag = keyrefItem
            node.ImageIndex = 7
            node.SelectedImageIndex = 7
            parentNode.Nodes.Add(node)

            Dim selector As XmlSchemaXPath = keyrefItem.Selector
            If selector IsNot Nothing Then
                AddSchemaNode(selector, node, "Selector")
            End If

            annotation = keyrefItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

        ElseIf xpathItem IsNot Nothing Then

            ' Only the label is shown. The XPath expression itself is reachable through Tag.
            node = New TreeNode(CStr(IIf(nodeText = "", "Field", nodeText)))
            node.Tag = xpathItem
            node.ImageIndex = 9
            node.SelectedImageIndex = 9
            parentNode.Nodes.Add(node)
            annotation = xpathItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

        ElseIf notationItem IsNot Nothing Then

            ' Notations share image index 3 with annotations and redefines.
            node = New TreeNode(notationItem.Name)
            node.Tag = notationItem
            node.ImageIndex = 3
            node.SelectedImageIndex = 3
            parentNode.Nodes.Add(node)

            annotation = notationItem.Annotation
            If annotation IsNot Nothing Then
                AddSchemaNode(annotation, node)
            End If

        ElseIf redefineItem IsNot Nothing Then

            ' No annotation is added here. The Items collection of a redefine is walked by the
            ' reflection pass and appears under this node.
            node = New TreeNode("Redefine")
            node.Tag = redefineItem
            node.ImageIndex = 3
            node.SelectedImageIndex = 3
            parentNode.Nodes.Add(node)

        End If

        ' This runs for every object, whichever branch matched. Only properties whose declared
        ' type is exactly XmlSchemaObjectCollection are walked; XmlSchemaObjectTable properties
        ' are not. GetProperties does not guarantee an order, so when a type has several such
        ' properties the order of their child groups is not fixed.
        For Each propertyInfo As System.Reflection.PropertyInfo In schemaObject.GetType.GetProperties
            If propertyInfo.PropertyType.FullName = "System.Xml.Schema.XmlSchemaObjectCollection" Then
                Dim collection As XmlSchemaObjectCollection = CType(propertyInfo.GetValue(schemaObject, Nothing), XmlSchemaObjectCollection)
                For Each item As XmlSchemaObject In collection
                    AddSchemaNode(item, node)
                Next
            End If
        Next

        ' Callers rely on this being the newly created node for every type branch, so that
        ' renaming it never renames their own parent.
        Return node

    End Function


End Class
End Namespace
