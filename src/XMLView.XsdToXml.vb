' Turns the tree view's data schema or the XSD text into files that other tools or this view can
' open. OpenToClick branches on editMode. With 0 it writes the DataSet schema to a file and
' launches an external program found through the registry. With 1 it reads the text box as a
' schema, fills one placeholder row per table, writes and cleans an XML file, and loads it back.
' AssignSchemaFromFile merges a chosen XSD into the current XML, and ConvertEncoding re-saves the
' text in another encoding. All of these work through temporary files in
' AppDefaults.UserDataFolder and refresh the view through PopulateTabs and DecorateText. The hover
' handlers only swap button images.
Imports System.Data
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Does nothing while the text box is empty or when editMode is neither 0 nor 1.
    ''' </summary>
    Private Sub OpenToClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenTo.Click
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        If editMode = 0 Then
            ' Failures outside the inner handlers, such as writing the schema, end here silently.
            Try
                ' Restores the normal image, since the click happens while the hover image is
                ' shown.
                btnOpenTo.Image = _imageResources.StringImage(_imageResources.gifOpenTo)
                Dim msg As String = "You can create valid well-formed XML documents and/or XSD Schemas by using DrareRen FenlaRen editor." & vbLf & vbLf & "FenlaRen is an XML/XSD editing and validation tool." & vbLf & vbLf & "Sorry, you do not have FenlaRen installed on your computer. Click 'Ok' to open editor-tools.example web site for more information."
                Dim RegPath As String
                Try
                    Dim RegistryKeyPathLoc As RegistryKey
                    Dim RegistryKeyPathLoc0 As RegistryKey
                    Dim RegistryKeyPathLoc1 As RegistryKey
                    Dim RegistryKeyPathLoc2 As RegistryKey
                    ' Each OpenSubKey returns Nothing for a missing key, so the next call throws.
                    ' A missing key at any level therefore lands in the handler below, which
                    ' offers the web page and leaves.
                    RegistryKeyPathLoc = Registry.LocalMachine
                    RegistryKeyPathLoc0 = RegistryKeyPathLoc.OpenSubKey("SOFTWARE")
                    RegistryKeyPathLoc1 = RegistryKeyPathLoc0.OpenSubKey("DrareRen")
                    RegistryKeyPathLoc2 = RegistryKeyPathLoc1.OpenSubKey("FenlaRen")
                    RegPath = CType(RegistryKeyPathLoc2.GetValue("rootDir"), String)

                Catch ex As Exception
                    If MessageBox.Show(msg, "FenlaRen interface error", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        Try
                            Process.Start("http://www.editor-tools.example")
                        Catch exh As Exception
                            MessageBox.Show("Internet connection problem!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If
                    Exit Sub
                End Try

                ' Kill throws when the file does not exist yet, and that is ignored, so
                ' WriteXmlSchema always writes to the same fixed name.
                Dim FileName As String = AppDefaults.UserDataFolder & "New1.xsd"
                Try
                    Kill(FileName)
                Catch exk As Exception
                End Try
                XMLTrVw.DataSet.WriteXmlSchema(FileName)

                Try
                    ' Stores this control's Top and Left, then reads them back shifted 10 up and
                    ' 10 right, with the top clamped at 0. A Top of 5 is stored as 0, and a Left
                    ' of 100 as 110.
                    SaveSetting("FenlaRen", "Positions", "WindTop", Me.Top)
                    SaveSetting("FenlaRen", "Positions", "WindLeft", Me.Left)
                    Dim position As String = GetSetting("FenlaRen", "Positions", "WindTop", "")
                    If position <> "" Then
                        Dim newTop As Integer = CInt(position) - 10
                        If newTop < 0 Then newTop = 0
                        SaveSetting("FenlaRen", "Positions", "WindTop", newTop)
                    End If
                    position = GetSetting("FenlaRen", "Positions", "Windleft", "")
                    If position <> "" Then
                        Dim newLeft As Integer = CInt(position) + 10
                        SaveSetting("FenlaRen", "Positions", "Windleft", newLeft)
                    End If
                    ' Quotes both the program path and the file name so paths with spaces reach
                    ' the command line intact. A failure here, or in the settings calls above,
                    ' shows the same message.
                    Shell("""" & RegPath & """ """ & FileName & """", vbNormalFocus)
                Catch exsh As Exception
                    If MessageBox.Show(msg, "FenlaRen interface error", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        Try
                            Process.Start("http://www.editor-tools.example")
                        Catch exh As Exception
                            MessageBox.Show("Internet connection problem!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If
                End Try
            Catch exsh1 As Exception
            End Try

        ElseIf editMode = 1 Then
            Try
                ' Removes any earlier temporary schema copy. A missing file makes Kill throw,
                ' which is ignored.
                Dim MyTempFile As String = AppDefaults.UserDataFolder & "TempXSD.xsd"
                Try
                    Kill(MyTempFile)
                Catch ex As Exception
                End Try

                ' The number is reserved now but is only used later for the generated XML file.
                Dim tmpFileNum As Integer = FreeFile()
                ' Only the first 200 characters are searched, which is where the XML declaration
                ' sits, so the declaration stops claiming UTF-16. Later text passes through
                ' unchanged. For a 500-character text, characters 1–200 are rewritten and 201–500
                ' are appended as they are. The file is in the encoding the text then declares.
                Dim str As String = Replace(Replace(Mid(rchTextBox.Text, 1, IIf(Len(rchTextBox.Text) > 200, 200, Len(rchTextBox.Text))), " encoding=""utf-16""", " encoding=""utf-8"""), "UTF-16", "UTF-8") + IIf(Len(rchTextBox.Text) > 200, Mid(rchTextBox.Text, 201), "")
                File.WriteAllText(MyTempFile, str, IIf(RSRichTextBox.DeclaredEncoding.WebName = "utf-16", System.Text.Encoding.UTF8, RSRichTextBox.DeclaredEncoding))

                Dim dSet As DataSet = New DataSet()
                Dim fs As New FileStream(MyTempFile, FileMode.Open, FileAccess.Read)
                ' If parsing from the stream fails, the schema is read again by path. The stream
                ' is closed and the method leaves only when both attempts fail.
                Try
                    Try
                        dSet.ReadXmlSchema(fs)
                    Catch exr As Exception
                        dSet.ReadXmlSchema(MyTempFile)
                    End Try
                Catch ex As Exception
                    fs.Close()
                    MessageBox.Show("The schema is not correct. " & ex.Message, "XML file is not created", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                fs.Close()
                dSet.AcceptChanges()

                Dim dTable As DataTable
                ' Adds one row per table. Every column gets "0", except DateTime columns, which
                ' get "01/01/01". Every value written out later therefore comes from these
                ' placeholders, which the blanking step below matches as 0 and 2001-01-01 at
                ' midnight.
                For Each dTable In dSet.Tables
                    Dim dRow As DataRow = dTable.NewRow()
                    Dim col As DataColumn
                    For Each col In dTable.Columns
                        dRow.Item(col) = IIf(InStr(col.DataType.ToString, "DateTime") > 0, "01/01/01", "0")
                    Next
                    dTable.Rows.Add(dRow)
                Next
                dSet.AcceptChanges()


                Dim FileName1 As String

                FileName1 = AppDefaults.UserDataFolder & "New1.xml"

                ' Kill also throws when New1.xml does not exist, so a first run uses a time-based
                ' name. At 14:05:09.1234567 that name is New1405091234567.xml.
                Try
                    Kill(FileName1)
                Catch ex As Exception
                    FileName1 = AppDefaults.UserDataFolder & "New" & Replace(Replace(Now.TimeOfDay.ToString, ":", ""), ".", "") & ".xml"
                End Try

                ' Writes the data, reads the whole file back as one string, then deletes it. The
                ' reopened binary file starts empty, so the shorter cleaned text leaves no old
                ' bytes behind.
                dSet.WriteXml(FileName1)
                FileOpen(tmpFileNum, FileName1, OpenMode.Binary)
                str = Space(FileLen(FileName1))
                FileGet(tmpFileNum, str)
                FileClose(tmpFileNum)
                Try
                    Kill(FileName1)
                Catch ex As Exception
                End Try
                FileOpen(tmpFileNum, FileName1, OpenMode.Binary)
                ' Every value in this file comes from the single placeholder row, so each exact 0
                ' is a placeholder and is blanked into an empty element or attribute, and so is
                ' the placeholder date, with whatever time zone offset it is written in.
                str = Replace(Replace(str, ">0<", "><"), """0""", """""")
                str = System.Text.RegularExpressions.Regex.Replace(System.Text.RegularExpressions.Regex.Replace(str, ">2001-01-01T00:00:00(\.0+)?([+-]\d\d:\d\d|Z)?<", "><"), """2001-01-01T00:00:00(\.0+)?([+-]\d\d:\d\d|Z)?""", """""")
                FilePut(tmpFileNum, str)
                FileClose(tmpFileNum)

                Dim ancestor As Object = sender
                ' Walks up the parent chain to the control named "Form1", using late binding. If
                ' no such parent exists, ancestor becomes Nothing and the next access throws, which
                ' the outer handler reports.
                Do
                    ancestor = ancestor.parent
                    If ancestor.Name = "Form1" Then
                        ' If the form does not allow replacing the current file, the method stops.
                        ' The generated file stays on disk but is not loaded.
                        If Not ancestor.CheckFileModified() Then Exit Sub
                        currentFilePath = FileName1
                        ' Dir returns just the file name, used both as XMLfileName and in the
                        ' window title, for example "New1.xml - " before the fixed title text.
                        XMLfileName = Dir(currentFilePath, FileAttribute.Normal)
                        ancestor.Text = IIf(currentFilePath.Length > 0, Dir(currentFilePath, FileAttribute.Normal) & " - ", "") + "FenlaRen"
                        Exit Do
                    End If
                Loop While True
                ' Loads the generated file into the tabs, then rewrites it from the tree's DataSet
                ' without an inline schema before colouring the text and showing Tab2.
                PopulateTabs(FileName1, 0, "")
                AppDefaults.ShowScrollBars = False
                XMLTrVw.DataSet.WriteXml(FileName1, XmlWriteMode.IgnoreSchema)
                DecorateText(FileName1)
                TabXML.SelectedTab = Tab2
            Catch ex As Exception
                MessageBox.Show(ex.Message, "XML file is not created", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub OpenToMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenTo.MouseEnter
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        ' Any editMode other than 0 uses the XSD-to-XML hover image.
        btnOpenTo.Image = _imageResources.StringImage(IIf(editMode = 0, _imageResources.gifOpenTo1, _imageResources.gifxsdxml1))
    End Sub

    Private Sub OpenToMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenTo.MouseLeave
        ' Unlike the enter handler, this has no empty-text check, so the normal image always comes
        ' back.
        btnOpenTo.Image = _imageResources.StringImage(IIf(editMode = 0, _imageResources.gifOpenTo, _imageResources.gifxsdxml))
    End Sub

    Private Sub AssignToClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignTo.Click
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        ' Asks the ancestor chain of Tab2 to create a new file with a schema, then restores the
        ' normal button image.
        AssignXSD2XML("Tab2")
        btnAssignTo.Image = _imageResources.StringImage(_imageResources.gifAssignTo)
    End Sub


    ''' <summary>
    ''' If no tab page has the given key, the first CallByName fails and the outer handler ends the
    ''' method silently. Failures of the method call itself only move the search one level up.
    ''' </summary>
    Public Sub AssignXSD2XML(ByVal selectedTab As String)
        Try
            Dim ancestor As Object = TabXML.TabPages(selectedTab)
            Do
                ' Each pass reads the member named by StringConstants.strParentProperty from the current object
                ' and tries the method named by strNewFileWithSchemaMethod with argument 1. The first success ends the
                ' loop. A failed read ends it silently through the outer handler.
                ancestor = CallByName(ancestor, StringConstants.strParentProperty, CallType.Get)
                Try
                    CallByName(ancestor, StringConstants.strNewFileWithSchemaMethod, CallType.Method, 1)
                    Exit Do
                Catch ex As Exception
                End Try
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AssignToMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignTo.MouseEnter
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        btnAssignTo.Image = _imageResources.StringImage(_imageResources.gifAssignTo1)
    End Sub

    Private Sub AssignToMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignTo.MouseLeave
        btnAssignTo.Image = _imageResources.StringImage(_imageResources.gifAssignTo)
    End Sub

    Private Sub AssignFromClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignFrom.Click
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        btnAssignFrom.Image = _imageResources.StringImage(_imageResources.gifAssignFrom)
        ' Resets the image before opening the file dialog, which would otherwise leave the hover
        ' image showing.
        AssignSchemaFromFile()
    End Sub

    Private Sub AssignFromMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignFrom.MouseEnter
        If rchTextBox.Text = System.String.Empty Then Exit Sub
        btnAssignFrom.Image = _imageResources.StringImage(_imageResources.gifAssignFrom1)
    End Sub

    Private Sub AssignFromMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAssignFrom.MouseLeave
        btnAssignFrom.Image = _imageResources.StringImage(_imageResources.gifAssignFrom)
    End Sub

    ''' <summary>
    ''' Runs only when the dialog reports a result. In the first 200 characters, every occurrence of
    ''' AppDefaults.DocumentEncoding is replaced, ignoring case, with the chosen encoding name. For
    ''' example "utf-8" becomes "UTF-16" in the declaration. The text is then saved to a temporary
    ''' file and reloaded. Errors are swallowed.
    ''' </summary>
    Private Sub ConvertEncoding()
        Try
            Dim tempFile As String
            Dim newText As String
            Dim dialog As New frmUTFConvert
            dialog.ShowDialog()
            If dialog.Result Then
                ScriptFromData()
                tempFile = AppDefaults.UserDataFolder & "TempTemp2.xml"
                XMLTrVw.Modified = False
                Try
                    ' Kill throws when TempTemp2.xml is missing or locked, and then Temp.xml is
                    ' used instead.
                    Kill(tempFile)
                Catch ex As Exception
                    tempFile = AppDefaults.UserDataFolder & "Temp.xml"
                End Try
                newText = Replace(Mid(rchTextBox.Text, 1, IIf(Len(rchTextBox.Text) > 200, 200, Len(rchTextBox.Text))), AppDefaults.DocumentEncoding, dialog.newEncoding, 1, -1, CompareMethod.Text) + IIf(Len(rchTextBox.Text) > 200, Mid(rchTextBox.Text, 201), "")
                rchTextBox.Text = newText
                ' The byte order mark is added only for the UTF-16 save and is cut from the box
                ' text again afterwards.
                If Not isUtf16 And dialog.newEncoding = "UTF-16" Then
                    rchTextBox.Text = AppDefaults.ByteOrderMark & rchTextBox.Text
                    rchTextBox.SaveFile(tempFile, RichTextBoxStreamType.UnicodePlainText)
                    rchTextBox.Text = Mid(rchTextBox.Text, 2)
                Else
                    ' Covers every other case, writing the text with the encoding looked up by the
                    ' chosen name.
                    File.WriteAllText(tempFile, rchTextBox.Text, System.Text.Encoding.GetEncoding(dialog.newEncoding))
                End If
                PopulateTabs(tempFile, 0, "")
                ' Cleared after reloading, so the converted text does not count as a pending
                ' change.
                AppDefaults.DocumentChanged = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads a chosen XSD file and drops its first line if that line holds an XML declaration. It
    ''' dumps the current tree data to a temporary file and finds the line of its first element. The
    ''' schema text is inserted before that line and everything is wrapped in a new root. The result
    ''' is written back, coloured and reloaded into the tabs.
    ''' </summary>
    Private Sub AssignSchemaFromFile()
        Try
            Dim fileNum As Integer
            Dim rawData As String
            Dim XSDBegin As Integer
            Dim UserSelection As String
            Dim xmlText As String
            Dim tempFile As String
            Dim lineEnd As Integer
            Dim rootOffset As Integer
            openDialog.Title = "Assign XSD Schema From"
            openDialog.DefaultExt = "xsd"
            openDialog.CheckFileExists = True
            openDialog.Filter = "XSD Schema Files (*.xsd)|*.xsd"
            Dim result As DialogResult = openDialog.ShowDialog
            openDialog.Title = "Open"
            openDialog.Dispose()
            If result = DialogResult.OK Then
                UserSelection = openDialog.FileName
                fileNum = FreeFile()
                FileOpen(fileNum, UserSelection, OpenMode.Binary)
                rawData = Space(FileLen(UserSelection))
                FileGet(fileNum, rawData)
                FileClose(fileNum)
                ' A file with no line feed at all is ignored. Otherwise only a first line
                ' containing "<?xml " is removed, so "<?xml version=...?>" followed by "<xs:schema
                ' ...>" keeps just the part from "<xs:schema" on.
                XSDBegin = InStr(rawData, vbLf)
                If XSDBegin > 0 Then
                    AppDefaults.ShowScrollBars = True
                    If InStr(Mid(rawData, 1, XSDBegin), "<?xml ") > 0 Then rawData = Mid(rawData, XSDBegin + 1)
                    tempFile = AppDefaults.UserDataFolder & "TempTemp2.xml"
                    XMLTrVw.Modified = False

                    Try
                        Kill(tempFile)
                    Catch ex As Exception
                        ' A missing or locked TempTemp2.xml leads to a time-based name such as
                        ' Temp1405091234567.xml.
                        tempFile = AppDefaults.UserDataFolder & "Temp" & Replace(Replace(Now.TimeOfDay.ToString, ":", ""), ".", "") & ".xml"
                    End Try
                    XMLTrVw.DataSet.WriteXml(tempFile, XmlWriteMode.IgnoreSchema)

                    Dim LineNumber As Integer = 1
                    Dim xmlr As XmlTextReader = Nothing
                    Try
                        xmlr = New XmlTextReader(tempFile)
                        While xmlr.Read()
                            Select Case xmlr.NodeType
                                Case XmlNodeType.Element, XmlNodeType.Attribute, XmlNodeType.Entity
                                    LineNumber = xmlr.LineNumber - 1
                                    Exit While
                            End Select
                        End While
                    Catch
                    End Try
                    xmlr.Close()

                    FileOpen(fileNum, tempFile, OpenMode.Binary)
                    xmlText = Space(FileLen(tempFile))
                    FileGet(fileNum, xmlText)
                    FileClose(fileNum)

                    Dim remaining As String = xmlText
                    For L As Integer = 0 To LineNumber - 1
                        lineEnd = InStr(remaining, vbLf)
                        If lineEnd > 0 Then
                            remaining = Mid(remaining, lineEnd + 1)
                            rootOffset += lineEnd
                        End If
                    Next
                    ' Wraps the inserted schema and the existing root in a new element named after
                    ' XMLfileName, encoded as an element name, so the document still has a single
                    ' root. "2 shelf.xml" gives "_x0032__x0020_shelf.xml".
                    xmlText = Mid(xmlText, 1, rootOffset) & "<" & XmlConvert.EncodeLocalName(XMLfileName) & ">" & vbLf & rawData & Mid(xmlText, rootOffset + 1) & vbLf & "</" & XmlConvert.EncodeLocalName(XMLfileName) & ">"


                    ' Deletes the file so the binary write starts from an empty file. If that
                    ' fails, a fresh time-based name is used.
                    Try
                        Kill(tempFile)
                    Catch ex As Exception
                        tempFile = AppDefaults.UserDataFolder & "Temp" & Replace(Replace(Now.TimeOfDay.ToString, ":", ""), ".", "") & ".xml"
                    End Try
                    FileOpen(fileNum, tempFile, OpenMode.Binary)
                    FilePut(fileNum, xmlText)
                    FileClose(fileNum)
                    DecorateText(tempFile)
                    PopulateTabs(tempFile, 0, "")
                    TabXML.SelectedTab = Tab2
                    ' Set after reloading, so the merged document is treated as unsaved.
                    rchTextBox.Modified = True
                    btnAssignTo.Image = _imageResources.StringImage(_imageResources.gifAssignTo)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
