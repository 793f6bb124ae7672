' Loads one file into the editor control and sets up its tab pages, choosing one of three paths by
' the upper-cased last four characters of the trimmed path. A document is parsed twice, once whole
' for its declaration and once streamed for its prolog. It is then loaded as text, bound as a
' DataSet to the tree and grid, and reduced to a schema that is written to a temp file and read
' back into schema. A schema file is read, possibly rewritten to a temp copy, compiled and
' validated. Any other file is shown as text only. IsWithinFolder guards the stylesheet copy.
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' filename is a path, or the file's text when FileExtn is set. Except = 0 resets the view
    ''' first: the grid and panel are hidden, the default tab is selected, tree nodes and TopStrings
    ''' are cleared and fonts are reapplied; any other value keeps them. Except = 2 also leaves
    ''' XMLTrVw.DataSet as it was. Errors are shown through BottomPanelActivate rather than raised
    ''' to the caller.
    ''' </summary>
    Public Sub PopulateTabs(ByVal filename As String, Optional ByVal Except As Integer = 0, Optional ByVal FileExtn As String = "")

        ' The schema reader opened in either branch below is closed when the load ends, however it
        ' ends.
        Dim schemaReader As StreamReader = Nothing
        Try


            ' Stops any running circular indicator before the linear bar takes over; each way out
            ' of the method calls it again.
            EndCircularProgress()


            OpenProgressActivate()
            OpenProgress.Width = BottomPanel.Width


            OpenProgress.Value = 10
            ' Refresh repaints at once, so the bar moves while the load runs on the UI thread;
            ' most progress steps below are followed by one.
            Refresh()


            Dim convertedFile As String
            ' With FileExtn given, filename carries the text itself. It is written to a conversion
            ' file in the user data folder, in the encoding the document declares, and that path
            ' replaces it for the rest of the load. If the write fails, filename is left unchanged.
            If FileExtn <> "" Then
                ' The branch test below reads the end of this path, so FileExtn picks the branch.
                ' If the write fails, the test reads the end of the text instead.
                convertedFile = AppDefaults.UserDataFolder & StringConstants.strConvFile & FileExtn
                Try
                    System.IO.File.WriteAllText(convertedFile, filename, RSRichTextBox.DeclaredEncoding)
                    filename = convertedFile
                Catch exFile As Exception
                    BottomPanelActivate(exFile.Message, 0, 0)
                End Try

            End If

            OpenProgress.Value = 20
            Refresh()


            XMLTrVw.Visible = False

            If Except = 0 Then
                DGXML.Visible = False
                Panel1.Visible = False
                TabXML.SelectedTab = TabXML.TabPages(AppDefaults.DefaultTabName)

                XMLTrVw.DBtrVw.Nodes.Clear()
                ' Both arrays are reset to a single row: TopStrings holds one Nothing entry and
                ' TopStringsEdit is 1 by 4.
                XMLTrVw.TopStrings = New String(0) {}

                XMLTrVw.TopStringsEdit = New String(0, 3) {}

                ' CInt rounds the stored size to a whole number of points with banker's rounding,
                ' so 10.5 becomes 10 and 11.5 becomes 12.
                Dim fnt As New Font(AppDefaults.DefaultFontFamily, CInt(AppDefaults.DefaultFontSize), XMLTrVw.FontValue(AppDefaults.DefaultFontStyle))
                rchTextBox.Font = fnt

                fnt = New Font(AppDefaults.TreeFontFamily, CInt(AppDefaults.TreeFontSize), XMLTrVw.FontValue(AppDefaults.TreeFontStyle))

                XMLTrVw.DBtrVw.Font = fnt

            End If
            ' These captions are reset on every load, whatever Except is.
            lblLineNumber.Text = StringConstants.strLineNumber
            lblColNumber.Text = StringConstants.strColNumber

            lblAscii.Text = StringConstants.strAscii

            lblRowsCount.Text = StringConstants.strRowsCount

            OpenProgress.Value = 30


            ' All three buttons start hidden. A document shows all three, a schema only btnOpenTo,
            ' and any other file none.
            btnOpenTo.Visible = False
            btnAssignTo.Visible = False
            btnAssignFrom.Visible = False
            Refresh()

            ' The trimmed path is upper-cased and its last four characters are compared with the
            ' constant, so " notes.abc " is tested as ".ABC". The same test picks the schema
            ' branch.
            If Strings.Right(UCase(Trim(filename)), 4) = StringConstants.strXmlExtn Then
                btnAssignTo.Visible = True
                btnOpenTo.Visible = True
                btnOpenTo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifOpenTo)
                BtnTips.SetToolTip(btnOpenTo, StringConstants.strOpenXsdTip)
                btnAssignFrom.Visible = True
                ' editMode records the branch taken: 0 here, 1 for a schema, 2 for other text.
                editMode = 0
                ' Each page is added or removed by its Hide setting in its own Try, so a failure
                ' on one page leaves the others handled and is not reported. Contains keeps a page
                ' from being added twice, and a page put back is appended after those already
                ' present.
                Try
                    If AppDefaults.HideViewPage Then
                        TabXML.Controls.Remove(Tab1)
                    Else
                        If Not TabXML.Controls.Contains(Tab1) Then
                            TabXML.Controls.Add(Tab1)
                        End If

                    End If
                Catch exEdit As Exception
                End Try
                Try
                    If AppDefaults.HideScriptPage Then
                        TabXML.Controls.Remove(Tab2)
                    Else
                        If Not TabXML.Controls.Contains(Tab2) Then
                            TabXML.Controls.Add(Tab2)
                        End If

                    End If
                Catch exXML As Exception
                End Try
                Try
                    If AppDefaults.HideTreePage Then
                        TabXML.Controls.Remove(Tab3)
                    Else
                        If Not TabXML.Controls.Contains(Tab3) Then
                            TabXML.Controls.Add(Tab3)
                        End If

                    End If
                Catch exDB As Exception
                End Try
                Try
                    If AppDefaults.HideGridPage Then
                        TabXML.Controls.Remove(Tab4)
                    Else
                        If Not TabXML.Controls.Contains(Tab4) Then
                            TabXML.Controls.Add(Tab4)
                        End If

                    End If
                Catch exDB As Exception
                End Try

                Try
                    If Not AppDefaults.HideViewPage Then
                        Try
                            ' The pages are found by key. An unknown key gives Nothing, the
                            ' property set then raises, and the message is shown without
                            ' navigating.
                            TabXML.Controls(StringConstants.strXmlEnabledTabKey).Enabled = True
                            TabXML.Controls(StringConstants.strXmlShownTabKey).Visible = True
                            IEXMLBrowser.Navigate(filename)
                        Catch ex1 As Exception
                            BottomPanelActivate(ex1.Message, 0, 0)
                        End Try
                    End If
                    btnValidate.Enabled = True
                    ' isDirty is True after a document or schema load and False after plain text.
                    isDirty = True
                    Panel1.Visible = True
                    Panel1.Controls.Add(XMLTrVw)
                    XMLTrVw.cSize = Panel1.Size
                    If Not AppDefaults.HideSchemaTree Then tvSchema.Visible = True
                Catch ex As Exception
                    BottomPanelActivate(ex.Message, 0, 0)
                End Try

                OpenProgress.Value = 40
                Refresh()

                ' prologEntries starts with one slot, so a file with nothing before the root element
                ' still yields a one-entry TopStrings whose entry is Nothing.
                Dim prologEntries(0) As Object
                ' Declared outside the Try so it can be closed after it, whether or not parsing
                ' failed.
                Dim xmlReadr As XmlTextReader = Nothing
                Try
                    Dim xmlDom As XmlDocument
                    xmlDom = New XmlDocument
                    ' A malformed document raises here and is reported with its line and column.
                    ' The prolog scan then never runs, so TopStrings is not refilled and isUtf16
                    ' and DocumentEncoding keep their earlier values.
                    xmlDom.Load(filename)
                    Dim decl As Object
                    If xmlDom.FirstChild.NodeType = XmlNodeType.XmlDeclaration Then
                        decl = CType(xmlDom.FirstChild, XmlDeclaration)

                        ' The declaration's properties are read late-bound through CallByName,
                        ' with names held in constants. A declaration without an encoding gives an
                        ' empty string, which is replaced by the default.
                        AppDefaults.DocumentEncoding = CallByName(decl, StringConstants.strDeclEncodingProperty, CallType.Get).ToString
                        If AppDefaults.DocumentEncoding = String.Empty Then AppDefaults.DocumentEncoding = StringConstants.strDefaultEncoding

                        AppDefaults.DocumentVersion = CallByName(decl, StringConstants.strDeclVersionProperty, CallType.Get).ToString
                        If AppDefaults.DocumentVersion = String.Empty Then AppDefaults.DocumentVersion = StringConstants.strDefaultVersion
                    Else
                        AppDefaults.DocumentEncoding = StringConstants.strDefaultEncoding
                    End If

                    ' isUtf16 selects Unicode loading and byte-order-mark stripping below. With
                    ' no XML declaration the document is UTF-8, and DocumentVersion keeps the value
                    ' from the previous file.
                    isUtf16 = UCase(AppDefaults.DocumentEncoding) = StringConstants.strUnicodeEncoding


                    ' A second pass streams the file from its start, node by node.
                    xmlReadr = New XmlTextReader(filename)


                    Dim intCounter As Integer = 0
                    While xmlReadr.Read()
                        ' Only the prolog is walked. The first element ends the scan and its local
                        ' name goes to RootElementName. Every non-whitespace node before it adds
                        ' one entry to prologEntries.
                        Select Case xmlReadr.NodeType
                            Case XmlNodeType.Element, XmlNodeType.Attribute, XmlNodeType.Entity
                                AppDefaults.RootElementName = xmlReadr.LocalName
                                Exit While

                            Case XmlNodeType.Whitespace
                            Case Else
                                ' The array grows one slot per kept node, so a declaration and a
                                ' comment before the root leave two entries, at indices 0 and 1.
                                ReDim Preserve prologEntries(intCounter)
                                ' Each entry is the node type, name and value between three marks.
                                ' For the declaration, the type part is "XmlDeclaration" and the
                                ' name is "xml".
                                prologEntries(intCounter) = xmlReadr.NodeType.ToString & StringConstants.strPrologNameMark _
                                        & xmlReadr.Name & StringConstants.strPrologValueMark _
                                        & xmlReadr.Value & StringConstants.strPrologEndMark
                                ' The DOCTYPE ids are tried as a PUBLIC and SYSTEM pair, then
                                ' PUBLIC alone, then SYSTEM alone. GetAttribute returns Nothing
                                ' for a missing id, ToString on it raises, and that raise moves on
                                ' to the next form. Each Replace then strips a constant pattern
                                ' from the quoted ids.
                                If xmlReadr.NodeType = XmlNodeType.DocumentType And xmlReadr.HasAttributes Then
                                    Try

                                        prologEntries(intCounter) += StringConstants.strDocTypePublicKeyword _
                                                & Replace("""" & xmlReadr.GetAttribute(StringConstants.strDocTypePublicAttribute).ToString & StringConstants.strDocTypeIdSeparator _
                                                            & xmlReadr.GetAttribute(StringConstants.strDocTypeSystemAttribute).ToString & """", StringConstants.strDocTypeEmptySystemId, "")
                                    Catch exEntity As Exception
                                        Try

                                            prologEntries(intCounter) += StringConstants.strDocTypePublicOnlyKeyword _
                                    & Replace("""" & xmlReadr.GetAttribute(StringConstants.strDocTypePublicOnlyAttribute).ToString & """", StringConstants.strDocTypeEmptyPublicId, "")
                                        Catch exPublic As Exception
                                            ' If this id is missing too, the raise leaves the scan
                                            ' for the outer handler, so TopStrings is not
                                            ' refilled.
                                            prologEntries(intCounter) += StringConstants.strDocTypeSystemOnlyKeyword _
                                    & Replace("""" & xmlReadr.GetAttribute(StringConstants.strDocTypeSystemOnlyAttribute).ToString & """", StringConstants.strDocTypeEmptySystemOnlyId, "")
                                        End Try
                                    End Try
                                ElseIf xmlReadr.NodeType = XmlNodeType.ProcessingInstruction Then
                                    Dim hrefPos, xslPos As Integer
                                    Dim stylesheetName As String

                                    ' hrefPos and xslPos are 1-based positions in the upper-cased
                                    ' value, 0 when absent. Mid starts four characters after hrefPos
                                    ' and takes xslPos - hrefPos characters: with hrefPos = 7 and
                                    ' xslPos = 20 it reads 13 characters
                                    ' from position 11. Quotes, apostrophes, spaces and "=" are
                                    ' then stripped.
                                    hrefPos = InStr(UCase(xmlReadr.Value), StringConstants.strStylesheetHref)
                                    If hrefPos > 0 Then
                                        xslPos = InStr(UCase(xmlReadr.Value), StringConstants.strStylesheetExtn)
                                        If xslPos > 0 Then
                                            stylesheetName = Replace(Replace(Replace(Replace(Mid(xmlReadr.Value, hrefPos + 4, xslPos - hrefPos), "=", ""), """", ""), " ", ""), "'", "")
                                            ' Dir gives the document's own file name, and
                                            ' replacing it in the path yields a sibling path: for
                                            ' C:\d\a.xml and stylesheet s.xsl the source is
                                            ' C:\d\s.xsl. The copy runs only when source and
                                            ' target differ, the source lies inside the document's
                                            ' folder and the target lies inside the user data
                                            ' folder.
                                            If Replace(filename, Dir(filename), stylesheetName) <> AppDefaults.UserDataFolder & stylesheetName _
                                                    AndAlso IsWithinFolder(Replace(filename, Dir(filename), ""), Replace(filename, Dir(filename), stylesheetName)) _
                                                    AndAlso IsWithinFolder(AppDefaults.UserDataFolder, AppDefaults.UserDataFolder & stylesheetName) Then
                                                Try
                                                    ' A failed copy is reported and the prolog scan
                                                    ' carries on.
                                                    FileCopy(Replace(filename, Dir(filename), stylesheetName), AppDefaults.UserDataFolder & stylesheetName)
                                                Catch exTransform As Exception
                                                    BottomPanelActivate(exTransform.Message, 0, 0)
                                                End Try
                                            End If
                                        End If
                                    End If


                                End If
                                ' Counts only kept nodes; whitespace and the root element never
                                ' advance it.
                                intCounter = intCounter + 1
                        End Select

                    End While
                    ' TopStrings is replaced by a copy sized to the count, which is always at
                    ' least one entry.
                    ReDim XMLTrVw.TopStrings(prologEntries.Length - 1)
                    prologEntries.CopyTo(XMLTrVw.TopStrings, 0)

                Catch ex As XmlException
                    BottomPanelActivate(ex.Message, ex.LineNumber, ex.LinePosition)
                Catch ex As Exception
                    BottomPanelActivate(ex.Message, 0, 0)
                End Try


                If xmlReadr IsNot Nothing Then xmlReadr.Close()


                OpenProgress.Value = 50
                Refresh()


                ' The Unicode read's first character is kept in ByteOrderMark and cut from the
                ' editor text, so the text shown starts at the document itself. The same steps
                ' recur in the other two branches.
                If Not isUtf16 Then
                    rchTextBox.LoadFile(filename, RichTextBoxStreamType.PlainText)
                Else
                    rchTextBox.LoadFile(filename, RichTextBoxStreamType.UnicodePlainText)
                    AppDefaults.ByteOrderMark = Mid(rchTextBox.Text, 1, 1)
                    rchTextBox.Text = Mid(rchTextBox.Text, 2)
                End If

                ' Cleared so that the load itself does not count as an unsaved edit.
                rchTextBox.Modified = False

                ' A fresh DataSet is made on each load, named from XMLfileName.
                ds = New DataSet

                ds.DataSetName = XMLfileName

                OpenProgress.Value = 60
                Refresh()
                ' The stream is tried first. If ReadXml fails on it, the path overload reads the
                ' file again from its first byte. Other errors are shown, and the stream is closed
                ' afterwards either way.
                Dim fsIn As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Try
                    Try
                        ds.ReadXml(fsIn)
                    Catch exUni As Exception
                        ds.ReadXml(filename)
                    End Try

                    ' With Except = 2 the tree keeps its current DataSet, while the grid below
                    ' still binds the new one.
                    If Not Except = 2 Then
                        XMLTrVw.DataSet = ds
                    End If
                Catch exRead As XmlException
                    ' A malformed document, listed already by the XmlDocument read.
                Catch exRead As Exception

                    BottomPanelActivate(exRead.Message, 0, 0)

                End Try
                fsIn.Close()


                OpenProgress.Value = 70
                Refresh()

                ' When the grid page is hidden, neither grid nor toolbar is touched, and they keep
                ' the previous load's settings.
                If Not AppDefaults.HideGridPage Then

                    ' DGXM_ gets the same colours and font as DGXML but stays hidden and unbound.
                    With DGXM_
                        .Visible = False
                        .BackgroundColor = Color.Lavender
                        .CaptionBackColor = Color.SlateBlue
                        .CaptionForeColor = Color.LemonChiffon

                        .ParentRowsBackColor = Color.Lavender
                        .ParentRowsForeColor = Color.SlateBlue

                        ' DGXM_ and DGXML must be kept in step by hand.
                        .BackColor = globalFunctions.StringToColor(AppDefaults.GridBackColor, False)
                        .ForeColor = globalFunctions.StringToColor(AppDefaults.GridForeColor, False)
                        .GridLineColor = Color.MediumSlateBlue

                        .HeaderBackColor = globalFunctions.StringToColor(AppDefaults.GridHeaderBackColor, False)
                        .HeaderForeColor = globalFunctions.StringToColor(AppDefaults.GridHeaderForeColor, False)

                        ' With UseAlternatingRowColor off, alternating rows take the normal back colour, so
                        ' no banding shows.
                        If AppDefaults.UseAlternatingRowColor Then
                            .AlternatingBackColor = globalFunctions.StringToColor(AppDefaults.GridAlternatingBackColor, False)
                        Else
                            .AlternatingBackColor = .BackColor
                        End If

                        .Font = New Font(AppDefaults.TooltipFontFamily, CInt(AppDefaults.TooltipFontSize), XMLTrVw.FontValue(AppDefaults.TooltipFontStyle))

                    End With


                    With DGXML
                        .Visible = True
                        ' Cleared first so the grid drops the old binding before taking the new
                        ' DataSet.
                        .DataSource = Nothing
                        .DataSource = ds
                        .BackgroundColor = Color.Lavender
                        .CaptionBackColor = Color.SlateBlue
                        .CaptionForeColor = Color.LemonChiffon

                        .ParentRowsBackColor = Color.Lavender
                        .ParentRowsForeColor = Color.SlateBlue

                        .BackColor = globalFunctions.StringToColor(AppDefaults.GridBackColor, False)
                        .ForeColor = globalFunctions.StringToColor(AppDefaults.GridForeColor, False)
                        .GridLineColor = Color.MediumSlateBlue

                        .HeaderBackColor = globalFunctions.StringToColor(AppDefaults.GridHeaderBackColor, False)
                        .HeaderForeColor = globalFunctions.StringToColor(AppDefaults.GridHeaderForeColor, False)

                        If AppDefaults.UseAlternatingRowColor Then
                            .AlternatingBackColor = globalFunctions.StringToColor(AppDefaults.GridAlternatingBackColor, False)
                        Else
                            .AlternatingBackColor = .BackColor
                        End If

                        .Font = New Font(AppDefaults.TooltipFontFamily, CInt(AppDefaults.TooltipFontSize), XMLTrVw.FontValue(AppDefaults.TooltipFontStyle))
                        ' Expands row 0 only, collapsed first: Mono keeps it as tall as the last names needed.
                        .Collapse(0) : .Expand(0)
                        AppDefaults.CellEditMode = 0

                    End With


                    With pnlToolBar
                        .Top = SystemInformation.Border3DSize.Height

                        ' The toolbar sits at the top right of the grid, 50 pixels in from its
                        ' right edge. With a 2 pixel border, a 600 pixel grid and a 120 pixel
                        ' toolbar, Left is 2 + 600 - 120 - 50 = 432. It starts hidden, while
                        ' pcbToolBar is shown.
                        .Left = SystemInformation.Border3DSize.Width + DGXML.Width - .Width - 50
                        .Visible = False
                    End With


                    pcbToolBar.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDTOtool2)
                    pcbToolBar.Visible = True

                End If

                OpenProgress.Value = 80
                Refresh()

                ' A second DataSet holds only what DataSet.ReadXmlSchema builds from the file.
                ' That schema is written to a fixed temp path in the user data folder and read
                ' back as an XmlSchema.
                Dim dsForSchema As New DataSet
                Dim schemaFile As String


                schemaFile = AppDefaults.UserDataFolder & StringConstants.strTempXMLSchema
                Dim fsIn1 As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Try
                    ' The stream is tried first, with the path overload as fallback, as with
                    ' ReadXml above.
                    Try
                        dsForSchema.ReadXmlSchema(fsIn1)
                    Catch ExGenSchma As Exception
                        dsForSchema.ReadXmlSchema(filename)
                    End Try
                Catch ExSchma As XmlException
                    ' Listed already, as above.
                Catch ExSchma As Exception
                    BottomPanelActivate(ExSchma.Message, 0, 0)
                End Try
                fsIn1.Close()



                Try
                    ' The previous temp schema is deleted first; a missing file or a failed delete
                    ' is ignored.
                    Kill(schemaFile)
                Catch exTempKill As Exception
                End Try


                ' There is no local handler here: a write or read failure goes to the outer
                ' handler and skips the shared tail.
                dsForSchema.WriteXmlSchema(schemaFile)
                dsForSchema.Dispose()


                OpenProgress.Value = 90
                Refresh()
                schemaReader = New StreamReader(schemaFile, System.Text.Encoding.UTF8)


                ' ValidationCallbackOne receives the schema's errors and warnings while it is
                ' read.
                schema = XmlSchema.Read(schemaReader, New ValidationEventHandler(AddressOf ValidationCallbackOne))


                CompileSchemaToText(False)
            ElseIf Strings.Right(UCase(Trim(filename)), 4) = StringConstants.strSchemaExtn Then

                ' btnOpenTo is reused with another image and tooltip, while btnAssignTo and
                ' btnAssignFrom stay hidden.
                btnOpenTo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifxsdxml)
                BtnTips.SetToolTip(btnOpenTo, StringConstants.strCreateXmlTip)
                btnOpenTo.Visible = True
                editMode = 1
                Try
                    If AppDefaults.HideViewPage Then
                        TabXML.Controls.Remove(Tab1)
                    Else
                        If Not TabXML.Controls.Contains(Tab1) Then
                            TabXML.Controls.Add(Tab1)
                        End If

                    End If
                Catch exEdit As Exception
                End Try
                Try
                    If AppDefaults.HideScriptPage Then
                        TabXML.Controls.Remove(Tab2)
                    Else
                        If Not TabXML.Controls.Contains(Tab2) Then
                            TabXML.Controls.Add(Tab2)
                        End If

                    End If
                Catch exXML As Exception
                End Try

                ' The tree and grid pages are always removed for a schema, whatever the Hide
                ' settings.
                If TabXML.Controls.Contains(Tab3) Then TabXML.Controls.Remove(Tab3)
                If TabXML.Controls.Contains(Tab4) Then TabXML.Controls.Remove(Tab4)

                OpenProgress.Value = 50
                Refresh()


                If Not AppDefaults.HideViewPage Then

                    Try
                        TabXML.Controls(StringConstants.strSchemaEnabledTabKey).Enabled = True
                        TabXML.Controls(StringConstants.strSchemaShownTabKey).Visible = True
                        IEXMLBrowser.Navigate(filename)
                    Catch ex1 As Exception
                        BottomPanelActivate(ex1.Message, 0, 0)
                    End Try

                End If

                Try
                    btnValidate.Enabled = True
                    isDirty = True

                    ' A schema is kept in the encoding its declaration names, as a document is.
                    AppDefaults.DocumentEncoding = StringConstants.strDefaultEncoding
                    Using declReader As New XmlTextReader(filename)
                        ' Only a declaration read as the very first node sets the encoding.
                        ' GetAttribute returns Nothing when that declaration has no encoding
                        ' attribute.
                        If declReader.Read() AndAlso declReader.NodeType = XmlNodeType.XmlDeclaration Then AppDefaults.DocumentEncoding = declReader.GetAttribute("encoding")
                    End Using

                    If Not AppDefaults.HideSchemaTree Then tvSchema.Visible = True

                    Dim schemaFile As String


                    ' The temp name comes from the time of day with ":" and "." removed:
                    ' 14:03:27.1234567 gives 1403271234567 between the prefix and the extension.
                    schemaFile = AppDefaults.UserDataFolder & StringConstants.strTempSchemaPrefix _
                            & Replace(Replace(Now.TimeOfDay.ToString, ":", ""), ".", "") & StringConstants.strTempSchemaExtn
                    Try
                        ' Binary mode with a string of one space per byte makes FileGet read the
                        ' whole file into strContent.
                        Dim intFile As Integer = FreeFile()
                        FileOpen(intFile, filename, OpenMode.Binary)
                        Dim strContent As String = New String(" "c, CInt(FileLen(filename)))
                        FileGet(intFile, strContent)
                        FileClose(intFile)
                        If InStr(strContent, StringConstants.strSchemaMarker) > 0 Then
                            ' The prefix is the text between the last "<" and the tag: a tag at 12
                            ' and a "<" at 9 give Mid from 10 for 12 - 9 - 1 = 2 characters. With
                            ' no tag, Mid gets a negative length and raises, and the handler falls
                            ' back to the original file.
                            Dim intTagEnd As Integer = InStr(strContent, StringConstants.strSchemaTag)
                            Dim intTagStart As Integer = InStrRev(Mid(strContent, 1, intTagEnd), "<")
                            NameSpaceName = Mid(strContent, intTagStart + 1, intTagEnd - intTagStart - 1)
                            If InStr(strContent, StringConstants.strCommentMarker) > 0 Then
                                ' Rewritten tags go to the temp file only when a comment is
                                ' present; otherwise the original file is read unchanged.
                                strContent = Replace(Replace(strContent, StringConstants.strOpenTag1, _
                                        "<" & NameSpaceName & StringConstants.strOpenTagMid1 & NameSpaceName & StringConstants.strOpenTagEnd1), _
                                        StringConstants.strCloseTag1, _
                                        "</" & NameSpaceName & StringConstants.strCloseTagMid1 & NameSpaceName & StringConstants.strCloseTagEnd1)
                                strContent = Replace(Replace(strContent, StringConstants.strOpenTag2, _
                                        "<" & NameSpaceName & StringConstants.strOpenTagMid2 & NameSpaceName & StringConstants.strOpenTagEnd2), _
                                        StringConstants.strCloseTag2, _
                                        "</" & NameSpaceName & StringConstants.strCloseTagMid2 & NameSpaceName & StringConstants.strCloseTagEnd2)
                                ' The same file number is reused; it was closed after the read.
                                FileOpen(intFile, schemaFile, OpenMode.Binary)
                                FilePut(intFile, strContent)
                                FileClose(intFile)
                            Else
                                schemaFile = filename
                            End If
                        Else
                            schemaFile = filename
                        End If
                    Catch exSchemaFile As Exception
                        schemaFile = filename
                    End Try
                    ' schemaFile is now either the rewritten copy or the original, and it is read
                    ' in RSRichTextBox.DeclaredEncoding.
                    schemaReader = New StreamReader(schemaFile, RSRichTextBox.DeclaredEncoding)

                    OpenProgress.Value = 75
                    Refresh()



                    schema = XmlSchema.Read(schemaReader, New ValidationEventHandler(AddressOf ValidationCallbackOne))


                    CompileSchemaToText(True)
                    ' Schema file mode is switched on only around this validation pass.
                    SetSchemaFileMode(True)
                    ValidateXML(False)
                    SetSchemaFileMode(False)
                Catch ex As Exception
                    ' Any failure in this block ends the load. The schema tree is emptied, the raw
                    ' text is loaded, the message is shown, and the method returns before the
                    ' shared tail; the Finally still closes schemaReader. isUtf16 is not set in
                    ' this branch, so the text load uses the value left by the last document load.
                    EndCircularProgress()

                    If Not AppDefaults.HideSchemaTree Then
                        tvSchema.Nodes.Clear()
                        tvSchema.Refresh()
                    End If

                    If Not isUtf16 Then
                        rchTextBox.LoadFile(filename, RichTextBoxStreamType.PlainText)
                    Else
                        rchTextBox.LoadFile(filename, RichTextBoxStreamType.UnicodePlainText)
                        AppDefaults.ByteOrderMark = Mid(rchTextBox.Text, 1, 1)
                        rchTextBox.Text = Mid(rchTextBox.Text, 2)
                    End If

                    BottomPanelActivate(ex.Message, 0, 0)
                    Exit Sub

                End Try


            Else
                ' Any other extension opens as plain UTF-8 text only, with validation and the
                ' schema tree turned off.
                AppDefaults.DocumentEncoding = StringConstants.strDefaultEncoding
                isUtf16 = False
                btnAssignTo.Visible = False
                editMode = 2
                ' Only the script page stays: the view, tree and grid pages are removed whatever
                ' the Hide settings.
                If TabXML.Controls.Contains(Tab1) Then
                    TabXML.Controls.Remove(Tab1)
                End If
                If Not TabXML.Controls.Contains(Tab2) Then
                    TabXML.Controls.Add(Tab2)
                End If
                If TabXML.Controls.Contains(Tab3) Then
                    TabXML.Controls.Remove(Tab3)
                End If
                If TabXML.Controls.Contains(Tab4) Then
                    TabXML.Controls.Remove(Tab4)
                End If

                OpenProgress.Value = 50
                Refresh()

                btnValidate.Enabled = False
                tvSchema.Visible = False

                ' isUtf16 was just set to False, so only the plain-text load runs here.
                If Not isUtf16 Then
                    rchTextBox.LoadFile(filename, RichTextBoxStreamType.PlainText)
                Else
                    rchTextBox.LoadFile(filename, RichTextBoxStreamType.UnicodePlainText)
                    AppDefaults.ByteOrderMark = Mid(rchTextBox.Text, 1, 1)
                    rchTextBox.Text = Mid(rchTextBox.Text, 2)
                End If


                OpenProgress.Value = 75
                Refresh()

                isDirty = False
                pnlLWidth = 1
                ' Changing Width raises the control's resize events.
                Me.Width = Me.Width + 1
                EndCircularProgress()
                XMLTrVw.Visible = True

                ' Leaves before the shared tail, so the toolbars, schema tree and row count are
                ' not touched for plain text.
                Exit Sub
            End If


            ' The shared tail runs for documents and schemas only.
            OpenProgress.Value = 95
            Refresh()

            XMLTrVw.Visible = True



            lastNodePath = rchTextBox.Text
            lastTagName = rchTextBox.Text
            _bindingIndex = 1
            lineCount = 1
            LoadSchemaTree()

            OpenProgress.Value = 97
            If Not AppDefaults.HideSchemaTree Then
                ' tvSchema.Nodes(0) needs a root node after LoadSchemaTree. With none, the indexer
                ' raises and the outer handler reports it.
                BuildSchemaTreeSafely(schema, tvSchema.Nodes(0))
                tvSchema.ExpandAll()
            End If


            OpenProgress.Value = 100

            ' Each load resets the toolbars. The member, tag, indent, find, replace and font
            ' buttons get Tag "1". Cut, copy, paste and undo get an empty Tag and their 0 images.
            btnListMbrs.Image = EmbeddedImages.StringImage(EmbeddedImages.gif1)
            btnListMbrs.Tag = "1"
            btnComplTag.Image = EmbeddedImages.StringImage(EmbeddedImages.gif2)
            btnComplTag.Tag = "1"
            btnDecrIntd.Image = EmbeddedImages.StringImage(EmbeddedImages.gif3)
            btnDecrIntd.Tag = "1"
            btnIncrIntd.Image = EmbeddedImages.StringImage(EmbeddedImages.gif4)
            btnIncrIntd.Tag = "1"

            btnCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)
            btnCut.Tag = String.Empty
            btnCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)
            btnCopy.Tag = String.Empty
            btnPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)
            btnPaste.Tag = String.Empty
            btnSchmCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)
            btnSchmCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)
            btnSchmPaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)

            btnSchmPrprt.Image = EmbeddedImages.StringImage(EmbeddedImages.PrprtGif0)

            btnUndo.Image = EmbeddedImages.StringImage(EmbeddedImages.gifUndo0)
            btnUndo.Tag = String.Empty

            btnFind.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFind)
            btnFind.Tag = "1"

            btnReplace.Image = EmbeddedImages.StringImage(EmbeddedImages.gifReplace)
            btnReplace.Tag = "1"

            btnFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
            btnFont.Tag = "1"

            btnTreeCut.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCut0)

            btnTreeCopy.Image = EmbeddedImages.StringImage(EmbeddedImages.gifCopy0)

            btnTreePaste.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPaste0)

            btnTreeEdit.Image = EmbeddedImages.StringImage(EmbeddedImages.TreeEdit)

            btnTreeFind.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFind)

            btnNewTbl.Image = EmbeddedImages.StringImage(EmbeddedImages.gifNewTbl)

            btnTblDesign.Image = EmbeddedImages.StringImage(EmbeddedImages.gifTblDesign0)

            btnPrintGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifPrint0)

            btnFilter.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFilter0)
            ' The filter state goes back to off along with its image.
            bFiltered = False

            btnFontGrid.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont0)

            btnConvert.Image = EmbeddedImages.StringImage(EmbeddedImages.gifConvert0)

            btnDropdn.Image = EmbeddedImages.StringImage(EmbeddedImages.gifDropdn0)

            btnRship.Image = EmbeddedImages.StringImage(EmbeddedImages.gifRship)

            btnBetterView.Image = EmbeddedImages.StringImage(EmbeddedImages.gifEye0)

            btnTreeFind.Tag = "1"

            btnTreeReplace.Image = EmbeddedImages.StringImage(EmbeddedImages.gifReplace)
            btnTreeReplace.Tag = "1"

            btnTreeFont.Image = EmbeddedImages.StringImage(EmbeddedImages.gifFont)
            btnTreeFont.Tag = "1"

            ' The row count comes from XMLTrVw.DataSetRecordsCount(ds) and is copied to the tree's
            ' own label.
            lblRowsCount.Text = StringConstants.strRowsCountPrefix & XMLTrVw.DataSetRecordsCount(ds)

            XMLTrVw.lblRows.Text = lblRowsCount.Text


        Catch ex As Exception
            ' Any failure not handled inside the method ends here with its message, and
            ' EndCircularProgress still runs after.
            BottomPanelActivate(ex.Message, 0, 0)
        Finally
            If schemaReader IsNot Nothing Then schemaReader.Close()
        End Try
        EndCircularProgress()
    End Sub

    ''' <summary>
    ''' Returns True only when the candidate's full path starts with the base folder's path and is
    ''' longer than it. An empty baseFolder means the current directory.
    ''' </summary>
    Private Shared Function IsWithinFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        Try
            Dim basePath As String
            If baseFolder = "" Then
                basePath = Directory.GetCurrentDirectory()
            Else
                basePath = Path.GetFullPath(baseFolder)
            End If
            ' The current directory comes back without a trailing separator, so one is added.
            ' GetFullPath keeps a trailing separator the caller gave.
            If baseFolder = "" OrElse baseFolder.EndsWith(Path.DirectorySeparatorChar.ToString) _
                    OrElse baseFolder.EndsWith(Path.AltDirectorySeparatorChar.ToString) Then
                If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString) Then basePath &= Path.DirectorySeparatorChar
            End If
            ' GetFullPath resolves ".." first. With base C:\d\, the candidate C:\d\..\e\s.xsl
            ' becomes C:\e\s.xsl and fails the prefix test, while C:\d\s.xsl passes. The
            ' comparison ignores case.
            Dim fullPath As String = Path.GetFullPath(candidate)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) _
                    AndAlso fullPath.Length > basePath.Length
        Catch
            ' Any path error, such as an empty or malformed candidate, gives False.
            Return False
        End Try
    End Function

End Class
End Namespace
