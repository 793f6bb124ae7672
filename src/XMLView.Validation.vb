Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One entry of the error list: the message, and where it points in the script.
    ''' </summary>
    Private Class ErrorEntry
        Public Message As String
        Public Line As Integer
        Public Position As Integer
        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Private schemaFileMode As Boolean
    Private schemaUpdating As Boolean
    Private eventsOff As Boolean

    ''' <summary>
    ''' Opens the bottom panel and lists the message, keeping its line and position (0 when
    ''' unknown).
    ''' </summary>
    Public Sub BottomPanelActivate(ByVal message As String, ByVal line As Integer, ByVal position As Integer)
        ErrorListBox.Items.Add(New ErrorEntry With {.Message = message, .Line = line, .Position = position})
        If Not OpenProgress.Visible Then ShowBottomPanel(80)
    End Sub

    Private Sub ShowBottomPanel(ByVal height As Integer)
        BottomPanel.Height = height
        LayoutPanes(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Starts a load: clears the last errors and shows the progress bar and the "Please wait..."
    ''' label over the schema tree.
    ''' </summary>
    Private Sub OpenProgressActivate()
        ErrorListBox.Items.Clear()
        OpenProgress.Value = 0
        OpenProgress.Visible = True
        OpenProgress.BringToFront()
        ShowBottomPanel(OpenProgress.Height + SystemInformation.Border3DSize.Height * 2)
        HidetvSchema.Visible = True
        HidetvSchema.BringToFront()
        Refresh()
    End Sub

    ''' <summary>
    ''' Ends a load: hides the progress; the bottom panel stays open only to list errors.
    ''' </summary>
    Private Sub EndCircularProgress()
        OpenProgress.Visible = False
        HidetvSchema.Visible = False
        ErrorListBox.BringToFront()
        ShowBottomPanel(CInt(IIf(ErrorListBox.Items.Count > 0, 80, 0)))
    End Sub

    ''' <summary>
    ''' A validation error with the place it points to; warnings are not listed.
    ''' </summary>
    Private Sub ReportValidationAt(ByVal sender As Object, ByVal e As ValidationEventArgs)
        If e.Severity = XmlSeverityType.Warning Then Exit Sub
        If e.Exception Is Nothing Then
            BottomPanelActivate(e.Message, 0, 0)
        Else
            BottomPanelActivate(e.Message, e.Exception.LineNumber, e.Exception.LinePosition)
        End If
    End Sub

    ''' <summary>
    ''' Schema mode: reads and compiles the schema from the script text and rebuilds the schema
    ''' tree; while the schema is being updated the text is rewritten from the schema. XML mode:
    ''' validates the text against the schema inside it, where Assign XSD puts it. Every error goes
    ''' to the bottom panel; showResult also tells the user the outcome.
    ''' </summary>
    Public Sub ValidateXML(ByVal showResult As Boolean)
        If editMode > 1 Then Exit Sub
        ErrorListBox.Items.Clear()
        Try
            If editMode = 1 Then
                Dim newSchema As XmlSchema = XmlSchema.Read(New StringReader(rchTextBox.Text), AddressOf ReportValidationAt)
                newSchema.Compile(AddressOf ReportValidationAt)
                schema = newSchema
                If schemaUpdating Then
                    Dim sw As New StringWriter
                    schema.Write(sw)
                    Dim wasOff As Boolean = eventsOff
                    eventsOff = True
                    rchTextBox.Text = InDeclaredEncoding(sw.ToString)
                    eventsOff = wasOff
                    AppDefaults.DocumentChanged = True
                End If
                If Not schemaFileMode And Not AppDefaults.HideSchemaTree Then
                    LoadSchemaTree()
                    BuildSchemaTreeSafely(schema, tvSchema.Nodes(0))
                    tvSchema.ExpandAll()
                End If
            Else
                ' This reader takes a schema inside the document, after the element that holds it.
                Dim reader As New XmlValidatingReader(New XmlTextReader(New StringReader(rchTextBox.Text)))
                reader.ValidationType = ValidationType.Schema
                AddHandler reader.ValidationEventHandler, AddressOf ReportValidationAt
                While reader.Read()
                End While
                reader.Close()
            End If
        Catch ex As XmlException
            BottomPanelActivate(ex.Message, ex.LineNumber, ex.LinePosition)
        Catch ex As XmlSchemaException
            BottomPanelActivate(ex.Message, ex.LineNumber, ex.LinePosition)
        Catch ex As Exception
            BottomPanelActivate(ex.Message, 0, 0)
        End Try
        If Not OpenProgress.Visible Then ShowBottomPanel(CInt(IIf(ErrorListBox.Items.Count > 0, 80, 0)))
        If showResult Then
            If ErrorListBox.Items.Count = 0 Then
                MessageBox.Show(IIf(editMode = 1, "The schema is valid.", "The document is valid.").ToString, "Validation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(ErrorListBox.Items.Count & " validation error(s) found.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Schema text that XmlSchema.Write gave a StringWriter, which always declares UTF-16,
    ''' declaring the encoding the document is kept in instead.
    ''' </summary>
    Private Function InDeclaredEncoding(ByVal schemaText As String) As String
        Return Replace(schemaText, " encoding=""utf-16""", " encoding=""" & RSRichTextBox.DeclaredEncoding.WebName & """", 1, 1)
    End Function

    ''' <summary>
    ''' On while a schema file is loaded: the load builds the schema tree itself.
    ''' </summary>
    Private Sub SetSchemaFileMode(ByVal value As Boolean)
        schemaFileMode = value
    End Sub

    ''' <summary>
    ''' On while an edit from the schema tree is validated: the script is rewritten from the schema.
    ''' </summary>
    Private Sub SetSchemaUpdating(ByVal value As Boolean)
        schemaUpdating = value
    End Sub

    ''' <summary>
    ''' On while the script is changed by the view itself, so the text handlers leave it alone.
    ''' </summary>
    Private Sub EventHandlerOFF(ByVal value As Boolean)
        eventsOff = value
    End Sub

    ''' <summary>
    ''' Re-reads the edited script into the schema tree, and expands the tree when asked.
    ''' </summary>
    Private Sub RefreshValidation(ByVal expand As Boolean)
        EventHandlerOFF(True)
        ValidateXML(False)
        EventHandlerOFF(False)
        rchTextBox.Modified = False
        If expand Then tvSchema.ExpandAll()
    End Sub

    ''' <summary>
    ''' Lays the file out with indentation, writes it back and shows it in the script.
    ''' </summary>
    Private Sub DecorateText(ByVal path As String)
        Dim doc As New XmlDocument
        doc.Load(path)
        doc.Save(path)
        ReWriteXMLScript(path)
    End Sub

    ''' <summary>
    ''' Adds what AddSchemaNode leaves out for complex types, extensions, restrictions and groups:
    ''' the annotation, the particle with its items, and the anyAttribute.
    ''' </summary>
    Private Sub AddSkippedSchemaNodes(ByVal obj As XmlSchemaObject, ByVal node As TreeNode)
        Dim annotated As XmlSchemaAnnotated = TryCast(obj, XmlSchemaAnnotated)
        If annotated IsNot Nothing AndAlso annotated.Annotation IsNot Nothing Then AddSchemaNode(annotated.Annotation, node)
        Dim particle As XmlSchemaParticle = Nothing
        Dim anyAttribute As XmlSchemaAnyAttribute = Nothing
        ' Only some of these types have a particle or an anyAttribute; the others throw here.
        Try : particle = CType(obj, Object).Particle : Catch ex As Exception : End Try
        Try : anyAttribute = CType(obj, Object).AnyAttribute : Catch ex As Exception : End Try
        If particle IsNot Nothing Then AddParticleNode(particle, node)
        If anyAttribute IsNot Nothing Then AddSchemaNode(anyAttribute, node)
    End Sub

    ''' <summary>
    ''' A Sequence, Choice or All node with its items, or a GroupRef node; other items go through
    ''' AddSchemaNode.
    ''' </summary>
    Private Sub AddParticleNode(ByVal particle As XmlSchemaObject, ByVal parentNode As TreeNode)
        Dim node As TreeNode
        If TypeOf particle Is XmlSchemaGroupBase Then
            node = New TreeNode(Replace(particle.GetType.Name, "XmlSchema", ""))
            node.ImageIndex = 4
        ElseIf TypeOf particle Is XmlSchemaGroupRef Then
            node = New TreeNode("GroupRef " & CType(particle, XmlSchemaGroupRef).RefName.Name)
            node.ImageIndex = 12
        Else
            AddSchemaNode(particle, parentNode)
            Exit Sub
        End If
        node.SelectedImageIndex = node.ImageIndex
        node.Tag = particle
        parentNode.Nodes.Add(node)
        Dim annotation As XmlSchemaAnnotation = CType(particle, XmlSchemaAnnotated).Annotation
        If annotation IsNot Nothing Then AddSchemaNode(annotation, node)
        If TypeOf particle Is XmlSchemaGroupBase Then
            For Each item As XmlSchemaObject In CType(particle, XmlSchemaGroupBase).Items
                AddParticleNode(item, node)
            Next
        End If
    End Sub

    Private Sub ValidateClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnValidate.Click, MenuEditValidate.Click
        ValidateXML(True)
    End Sub

    ''' <summary>
    ''' Puts the caret at the error's line and position in the script.
    ''' </summary>
    Private Sub ErrorListDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ErrorListBox.DoubleClick
        Dim entry As ErrorEntry = TryCast(ErrorListBox.SelectedItem, ErrorEntry)
        If entry Is Nothing OrElse entry.Line < 1 Then Exit Sub
        Dim index As Integer = 0
        For i As Integer = 2 To entry.Line
            index = InStr(index + 1, rchTextBox.Text, vbLf)
            If index = 0 Then Exit Sub
        Next
        If TabXML.Controls.Contains(Tab2) Then TabXML.SelectedTab = Tab2
        rchTextBox.Select(index + Math.Max(entry.Position - 1, 0), 0)
        rchTextBox.ScrollToCaret()
        rchTextBox.Focus()
    End Sub

End Class
End Namespace
