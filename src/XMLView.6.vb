Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    Private Sub RecompileSchemaOnMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rchTextBox.MouseDown
        lstbxHints.Visible = False
        If _propertiesForm.SchemaChanged And editMode = 1 Then
            Try
                ' Compile reports problems through ReportSchemaValidation. If compiling or writing
                ' throws, the exception is swallowed and the old text stays.
                schema.Compile(New ValidationEventHandler(AddressOf ReportSchemaValidation))

                Dim str As New System.IO.StringWriter
                schema.Write(str)

                ' The text is rebuilt from the schema object, so it shows the writer's layout
                ' rather than the typed text.
                rchTextBox.Text = InDeclaredEncoding(str.ToString)
                rchTextBox.Refresh()
            Catch ex As Exception
            End Try

            ' The flag is cleared even when the rewrite failed, so it is not tried again until the
            ' next property change.
            _propertiesForm.SchemaChanged = False
            EventHangerOFF(True)
            ValidateXML(False)
            EventHangerOFF(False)
        End If
    End Sub

    Private Sub HighlightSelectedNode(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.MouseEnter
        Dim str As System.IO.StringWriter

        If _propertiesForm.SchemaChanged And editMode = 1 Then
            Try
                schema.Compile(New ValidationEventHandler(AddressOf ReportSchemaValidation))

                str = New System.IO.StringWriter
                schema.Write(str)

                rchTextBox.Text = InDeclaredEncoding(str.ToString)
                rchTextBox.Refresh()
            Catch ex As Exception
            End Try

            _propertiesForm.SchemaChanged = False
            EventHangerOFF(True)
            ValidateXML(False)
            EventHangerOFF(False)
        End If
        If editMode = 1 And AppDefaults.ScriptFollowsTree And _focusSuppressed And Not AppDefaults.HideSchemaTree Then
            Try
                Dim obj As System.Xml.Schema.XmlSchemaObject
                Dim nList As XmlSchemaObjectAsString
                Try
                    ' With no selected node this throws, and nothing is highlighted.
                    obj = tvSchema.SelectedNode.Tag
                Catch
                    Exit Sub
                End Try
                nList = New XmlSchemaObjectAsString(obj, rchTextBox)
                nList.Highlight(True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub OnFormModified(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.ModifiedChanged
        AppDefaults.DocumentChanged = True
    End Sub

    Private Sub OnTreeEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.GotFocus
        _isReadOnly = True
    End Sub

    Private Sub OnTreeLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchTextBox.LostFocus
        _isReadOnly = False
    End Sub

    Private Sub SyncTreeToCursorLine(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSchema.MouseEnter
        If rchTextBox.Modified And editMode = 1 Then
            RefreshValidation(True)
        End If
        If editMode = 1 And AppDefaults.TreeFollowsScript And _isReadOnly Then
            Dim x As System.Windows.Forms.TreeView
            Dim xRow As Integer
            Dim StopAtRow As Integer
            Dim e1 As System.Windows.Forms.TreeNode
            Dim line As String
            Try
                x = tvSchema
                StopAtRow = 0
                e1 = x.SelectedNode
                x.SelectedNode = x.Nodes.Item(0)
                xRow = 1
                line = Mid(rchTextBox.Text, 1, rchTextBox.SelectionStart)
                Do While True
                    If InStr(line, vbLf) > 0 Then
                        line = Mid(line, InStr(line, vbLf) + 1)
                        xRow = xRow + 1
                    Else
                        Exit Do
                    End If
                Loop
                ' Walks the visible nodes downward until one starts on the caret's line. If it
                ' passes that line, it steps back one node, so the item that starts before the
                ' caret stays selected. StopAtRow holds the line of the last node passed.
                Do While True
                    Try
                        Dim nextNode As System.Windows.Forms.TreeNode
                        Dim schemaObj As System.Xml.Schema.XmlSchemaObject
                        nextNode = x.SelectedNode.NextVisibleNode()
                        x.SelectedNode = nextNode
                        Try
                            schemaObj = CType(nextNode.Tag, System.Xml.Schema.XmlSchemaObject)
                        Catch ex2 As Exception
                        End Try
                        If schemaObj.LineNumber = xRow Then
                            Exit Do
                        ElseIf schemaObj.LineNumber > xRow And StopAtRow < xRow Then
                            nextNode = x.SelectedNode.PrevVisibleNode
                            x.SelectedNode = nextNode
                            Exit Do
                        Else
                            StopAtRow = schemaObj.LineNumber
                        End If
                    Catch ex1 As Exception
                        x.SelectedNode = e1
                        Exit Do
                    End Try
                Loop
                x.Focus()
                x = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
End Namespace
