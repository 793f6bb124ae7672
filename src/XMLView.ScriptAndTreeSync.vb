Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs when the script is clicked. The hint list is hidden first. Only in edit mode 1, and
    ''' only after the properties form has set SchemaChanged, is the schema object compiled and
    ''' written back as the script text; ValidateXML(False) then runs.
    ''' </summary>
    Private Sub RecompileSchemaOnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rchTextBox.MouseDown
        lstbxHints.Visible = False
        If _propertiesForm.SchemaChanged And editMode = 1 Then
            Try
                ' Compile reports problems through ReportSchemaValidation. If compiling or writing
                ' throws, the exception is swallowed and the old text stays.
                schema.Compile(New ValidationEventHandler(AddressOf ReportSchemaValidation))

                ' StringWriter's Encoding is UTF-16, so the declaration that Write emits names it;
                ' the text passes through InDeclaredEncoding before it is shown.
                Dim writer As New System.IO.StringWriter
                schema.Write(writer)

                ' The text is rebuilt from the schema object, so it shows the writer's layout
                ' rather than the typed text.
                rchTextBox.Text = InDeclaredEncoding(writer.ToString)
                rchTextBox.Refresh()
            Catch ex As Exception
            End Try

            ' The flag is cleared even when the rewrite failed, so it is not tried again until the
            ' next property change.
            _propertiesForm.SchemaChanged = False
            ' ValidateXML runs between EventHandlerOFF(True) and EventHandlerOFF(False); keep the
            ' two calls paired around it.
            EventHandlerOFF(True)
            ValidateXML(False)
            EventHandlerOFF(False)
        End If
    End Sub

    ''' <summary>
    ''' Moving the pointer into the script does not move focus, so _schemaTreeFocused still tells
    ''' whether the tree was the last control used.
    ''' </summary>
    Private Sub HighlightSelectedNode(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.MouseEnter
        Dim writer As System.IO.StringWriter

        ' This is the same rewrite as on a click, so a property edit shows as soon as the pointer
        ' reaches the script.
        If _propertiesForm.SchemaChanged And editMode = 1 Then
            Try
                schema.Compile(New ValidationEventHandler(AddressOf ReportSchemaValidation))

                writer = New System.IO.StringWriter
                schema.Write(writer)

                rchTextBox.Text = InDeclaredEncoding(writer.ToString)
                rchTextBox.Refresh()
            Catch ex As Exception
            End Try

            _propertiesForm.SchemaChanged = False
            EventHandlerOFF(True)
            ValidateXML(False)
            EventHandlerOFF(False)
        End If
        ' Highlighting also needs ScriptFollowsTree to be set and the schema tree to be shown.
        If editMode = 1 And AppDefaults.ScriptFollowsTree And _schemaTreeFocused And Not AppDefaults.HideSchemaTree Then
            Try
                Dim schemaObject As System.Xml.Schema.XmlSchemaObject
                Dim objectText As XmlSchemaObjectAsString
                Try
                    ' With no selected node this throws, and nothing is highlighted.
                    schemaObject = tvSchema.SelectedNode.Tag
                Catch
                    Exit Sub
                End Try
                ' A failure inside XmlSchemaObjectAsString or Highlight is swallowed by the outer
                ' Catch.
                objectText = New XmlSchemaObjectAsString(schemaObject, rchTextBox)
                objectText.Highlight(True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Any change of Modified, in either direction, sets DocumentChanged.
    ''' </summary>
    Private Sub OnScriptModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.ModifiedChanged
        AppDefaults.DocumentChanged = True
    End Sub

    ''' <summary>
    ''' SyncTreeToCursorLine reads this flag; moving the pointer onto the tree does not take focus,
    ''' so the flag still reflects the script.
    ''' </summary>
    Private Sub OnScriptGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.GotFocus
        _scriptFocused = True
    End Sub

    Private Sub OnScriptLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.LostFocus
        _scriptFocused = False
    End Sub

    Private Sub SyncTreeToCursorLine(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.MouseEnter
        ' Pending script edits go through RefreshValidation(True) before the tree is walked.
        If rchTextBox.Modified And editMode = 1 Then
            RefreshValidation(True)
        End If
        If editMode = 1 And AppDefaults.TreeFollowsScript And _scriptFocused Then
            Dim caretLine As Integer
            Dim lastPassedLine As Integer
            Dim startNode As System.Windows.Forms.TreeNode
            Dim textBeforeCaret As String
            Try
                lastPassedLine = 0
                startNode = tvSchema.SelectedNode
                ' The walk starts at the first root node, but that node is never compared, since
                ' each pass first moves to the next visible node.
                tvSchema.SelectedNode = tvSchema.Nodes.Item(0)
                caretLine = 1
                ' The count of LF characters before the caret gives a 1-based line: for "a", LF,
                ' "b", LF, "c" with the caret before "c", SelectionStart is 4, the text before it
                ' holds two LFs, and caretLine is 3.
                textBeforeCaret = Mid(rchTextBox.Text, 1, rchTextBox.SelectionStart)
                Do While True
                    If InStr(textBeforeCaret, vbLf) > 0 Then
                        textBeforeCaret = Mid(textBeforeCaret, InStr(textBeforeCaret, vbLf) + 1)
                        caretLine = caretLine + 1
                    Else
                        Exit Do
                    End If
                Loop
                ' Walks the visible nodes downward until one starts on the caret's line. If it
                ' passes that line, it steps back one node, so the item that starts before the
                ' caret stays selected. lastPassedLine holds the line of the last node passed.
                Do While True
                    Try
                        Dim nextNode As System.Windows.Forms.TreeNode
                        Dim schemaObj As System.Xml.Schema.XmlSchemaObject
                        ' Only visible nodes are visited, so an element under a collapsed node is
                        ' never matched.
                        nextNode = tvSchema.SelectedNode.NextVisibleNode()
                        tvSchema.SelectedNode = nextNode
                        Try
                            schemaObj = CType(nextNode.Tag, System.Xml.Schema.XmlSchemaObject)
                        Catch ex2 As Exception
                        End Try
                        If schemaObj.LineNumber = caretLine Then
                            Exit Do
                        ElseIf schemaObj.LineNumber > caretLine And lastPassedLine < caretLine Then
                            nextNode = tvSchema.SelectedNode.PrevVisibleNode
                            tvSchema.SelectedNode = nextNode
                            Exit Do
                        Else
                            lastPassedLine = schemaObj.LineNumber
                        End If
                    Catch ex1 As Exception
                        ' After the last visible node, SelectedNode becomes Nothing and the next
                        ' NextVisibleNode call throws; the node selected on entry is then
                        ' restored.
                        tvSchema.SelectedNode = startNode
                        Exit Do
                    End Try
                Loop
                ' Focusing the tree sets _schemaTreeFocused and clears _scriptFocused through the
                ' focus handlers, so entering the script next highlights the selected node.
                tvSchema.Focus()
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
End Namespace
