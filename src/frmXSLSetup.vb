' Shows the current table-styling defaults from AppDefaults in the form and saves an XSLT
' stylesheet that renders the XML of DBDataSet as a styled HTML table. Load copies the defaults
' into color panels and text boxes. When the save dialog confirms a file, SaveFile calls XSLtext.
' XSLtext first has PopulateNames and GetLvlNames collect the header names for each root table. It
' then writes one for-each per root table and lets AppendChildTables nest a for-each for each
' child relation. ColumnNames, ColumnCounts and LeadingCells carry header widths and cell offsets
' between these methods, so PopulateNames must run before any row is written and LeadingCells is
' reset for each root table.
Imports System.Xml

Namespace FenlaRen
    Public Class frmXSLSetup

        ''' <summary>
        ''' Source of the tables and relations that PopulateNames and XSLtext walk. If it is Nothing
        ''' when saving, the build fails inside XSLtext and only the error message is shown.
        ''' </summary>
        Public DBDataSet As DataSet
        Public XMLfileName As String
        ''' <summary>
        ''' Set to the chosen path only after the stylesheet text has been written and the file
        ''' closed.
        ''' </summary>
        Public XSLfileName As String

        Private Shared Fonts As New ArrayList
        ''' <summary>
        ''' Supplies StringToColor, which the Load handler uses to turn the stored color strings
        ''' into panel colors.
        ''' </summary>
        Private GlobFunct As GlobFunctions
        ''' <summary>
        ''' Header names per root table: the first index is the table's order among root tables, and
        ''' the second is the header position, with root columns first and descendants' columns
        ''' after them.
        ''' </summary>
        Private ColumnNames(,) As String
        ''' <summary>
        ''' Header width per root table, as returned by GetLvlNames; XSLtext uses it to write header
        ''' cells and AppendChildTables to pad child rows to the same width.
        ''' </summary>
        Private ColumnCounts() As Integer
        ''' <summary>
        ''' Number of empty cells written before a child table's cells so they line up under their
        ''' own headers; XSLtext sets it per root table and AppendChildTables grows it as it goes
        ''' deeper.
        ''' </summary>
        Private LeadingCells As Integer

        ''' <summary>
        ''' The generated stylesheet element binds the xsl prefix to this URI, and a processor
        ''' treats xsl: elements as instructions only under it.
        ''' </summary>
        Private Const XslNamespace As String = "http://www.w3.org/1999/XSL/Transform"

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Each color conversion has its own Try, so a value that cannot be converted leaves only
        ''' that panel's color unchanged, while the other panels and all text boxes are still
        ''' filled.
        ''' </summary>
        Private Sub frmXSLSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                Me.pnlTitleFClr.BackColor = GlobFunct.StringToColor(AppDefaults.HeaderForeColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlTitleBClr.BackColor = GlobFunct.StringToColor(AppDefaults.HeaderRowBackColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlOddFClr.BackColor = GlobFunct.StringToColor(AppDefaults.OddRowForeColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlOddBClr.BackColor = GlobFunct.StringToColor(AppDefaults.OddRowBackColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlEvenFClr.BackColor = GlobFunct.StringToColor(CStr(AppDefaults.EvenRowForeColor), True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlEvenBClr.BackColor = GlobFunct.StringToColor(CStr(AppDefaults.EvenRowBackColor), True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlBorderClr.BackColor = GlobFunct.StringToColor(AppDefaults.TableBorderColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlBgClr.BackColor = GlobFunct.StringToColor(AppDefaults.TableBackColor, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlBorderClrLgt.BackColor = GlobFunct.StringToColor(AppDefaults.TableBorderColorLight, True)
            Catch ex As Exception

            End Try
            Try
                Me.pnlBorderClrDrk.BackColor = GlobFunct.StringToColor(AppDefaults.TableBorderColorDark, True)
            Catch ex As Exception

            End Try

            ' The text boxes get the raw strings, so a color whose conversion failed above still
            ' shows as stored.
            Me.txtbxTitleFont.Text = AppDefaults.HeaderFontFamily
            Me.txtbxTitleFClr.Text = AppDefaults.HeaderForeColor
            Me.txtbxTitleBClr.Text = AppDefaults.HeaderRowBackColor
            Me.txtbxTitleStyle.Text = AppDefaults.HeaderFontStyle
            Me.txtbxTitleSize.Text = AppDefaults.HeaderFontSize
            Me.txtbxOddFont.Text = AppDefaults.OddRowFontFamily
            Me.txtbxOddFClr.Text = AppDefaults.OddRowForeColor
            Me.txtbxOddBClr.Text = AppDefaults.OddRowBackColor
            Me.txtbxOddStyle.Text = AppDefaults.OddRowFontStyle
            Me.txtbxOddSize.Text = AppDefaults.OddRowFontSize

            Me.txtbxEvenFont.Text = AppDefaults.EvenRowFontFamily
            Me.txtbxEvenFClr.Text = CStr(AppDefaults.EvenRowForeColor)
            Me.txtbxEvenBClr.Text = CStr(AppDefaults.EvenRowBackColor)
            Me.txtbxEvenStyle.Text = AppDefaults.EvenRowFontStyle
            Me.txtbxEvenSize.Text = AppDefaults.EvenRowFontSize

            Me.txtbxBgClr.Text = AppDefaults.TableBackColor
            Me.txtbxBorderClr.Text = AppDefaults.TableBorderColor
            Me.txtbxBorderClrLgt.Text = AppDefaults.TableBorderColorLight
            Me.txtbxBorderClrDrk.Text = AppDefaults.TableBorderColorDark
            Me.txtbxBorder.Text = AppDefaults.TableBorderWidth
            Me.txtbxCellP.Text = AppDefaults.TableCellPadding
            Me.txtbxCellS.Text = AppDefaults.TableCellSpacing
            ' The check box mirrors TransformMnemonicCodes, which decides in XSLtext whether cell
            ' values can be routed through the ReplaceChrMnemCode template.
            Me.chbx.Checked = AppDefaults.TransformMnemonicCodes
        End Sub

        ''' <summary>
        ''' Runs when the save dialog's OK is accepted. The existing file is deleted before writing
        ''' because a file opened in binary mode is not truncated, so a shorter stylesheet would
        ''' otherwise leave the old file's tail after it.
        ''' </summary>
        Private Sub SaveFile(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
            Dim fileNum As Integer
            Try
                ' Built first, so a stylesheet that fails, and is shown, leaves the old file as it is.
                Dim text As String = Me.XSLtext
                ' An empty result means XSLtext has already shown its error, so nothing is deleted
                ' or written.
                If text = "" Then Exit Sub
                fileNum = FreeFile()
                Try
                    ' Errors here, such as a file that does not exist yet, are ignored so that the
                    ' write below still runs.
                    Kill(dlgSave.FileName)
                Catch ex As Exception

                End Try
                fileNum = FreeFile()
                ' In binary mode FilePut writes a variable-length string without a length prefix,
                ' so the file holds just the stylesheet text.
                FileOpen(fileNum, dlgSave.FileName, OpenMode.Binary)
                FilePut(fileNum, text)
                FileClose(fileNum)
                Me.XSLfileName = dlgSave.FileName
            Catch ex As System.Exception
                ' Closes the handle in case the failure came after opening it, then reports the
                ' failure; XSLfileName keeps its previous value.
                FileClose(fileNum)
                MessageBox.Show(ex.Message & vbLf & "File cannot be saved!", "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Builds the whole stylesheet as one string. Any exception is shown and makes it return an
        ''' empty string, which SaveFile does not write.
        ''' </summary>
        Private Function XSLtext() As String
            Try
                Dim column As System.Data.DataColumn

                Dim x As Integer
                Dim i, id, m As Integer
                Dim Outp As String

                Dim table As DataTable
                Dim strColumn As String

                ' Must run before any row is written: the header loop reads ColumnCounts and
                ' ColumnNames, and AppendChildTables pads child rows to ColumnCounts.
                Call PopulateNames()

                Outp = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""" & XslNamespace & """>" & Environment.NewLine
                ' The result is declared as indented XML, so the HTML tags written by the template
                ' come out as XML elements laid out over several lines.
                Outp = Outp & "<xsl:output method=""xml"" version=""1.0"" encoding=""UTF-8"" indent=""yes""/>" & Environment.NewLine
                Outp = Outp & "<xsl:template match=""/"">" & Environment.NewLine
                Outp = Outp & "<center>" & Environment.NewLine
                ' These table attributes read the same AppDefaults entries that the Load handler
                ' shows in the border and spacing boxes: TableBorderWidth is border width, TableCellPadding is
                ' padding and TableCellSpacing is spacing. The two mappings must change together.
                Outp = Outp & "<table " & " bgcolor=""" & AppDefaults.TableBackColor & """" & " border=""" & AppDefaults.TableBorderWidth & """" & " bordercolor=""" & AppDefaults.TableBorderColor & """" & " bordercolorlight=""" & AppDefaults.TableBorderColorLight & """" & " bordercolordark=""" & AppDefaults.TableBorderColorDark & """" & " cellpadding=""" & AppDefaults.TableCellPadding & """" & " cellspacing=""" & AppDefaults.TableCellSpacing & """" & ">" & Environment.NewLine

                id = 0
                ' Only tables without parent relations start a top-level for-each; each child
                ' table is written inside its parent's row by AppendChildTables.
                For Each table In Me.DBDataSet.Tables
                    If table.ParentRelations.Count = 0 Then
                        ' Only when id is 0 is the select path prefixed with RootElementName plus a
                        ' slash. For example, "Root" and table "Item" give "Root/Item". id counts
                        ' the root tables only, as PopulateNames does for ColumnCounts and
                        ' ColumnNames.
                        Outp = Outp & "<xsl:for-each select=""" & IIf(id = 0 And table.TableName <> AppDefaults.RootElementName, AppDefaults.RootElementName & "/", "") & table.TableName & """>" & Environment.NewLine
                        Outp = Outp & "	<tr>" & Environment.NewLine
                        ' RowPos is 1 at odd positions and 0 at even ones; for example, position 3
                        ' gives 1, which picks the odd-row styles in the second choose below.
                        Outp = Outp & "	<xsl:variable name=""RowPos"" select=""position() mod 2""/>" & Environment.NewLine
                        Outp = Outp & "	<xsl:choose>" & Environment.NewLine
                        ' The header row is written only inside the element whose position equals
                        ' id + 1, so for the first root table it appears once, with its first
                        ' element.
                        Outp = Outp & "		<xsl:when test=""position() = " & id + 1 & """>" & Environment.NewLine
                        Outp = Outp & "	<tr>" & Environment.NewLine
                        ' Writes ColumnCounts(id) header cells, covering the root's visible
                        ' columns and all descendants' columns collected by PopulateNames.
                        For x = 0 To ColumnCounts(id) - 1
                            Outp = Outp & "		<td vAlign=""top"" align=""left"" STYLE=""font-family: " & AppDefaults.HeaderFontFamily & "; font-size: " & AppDefaults.HeaderFontSize & "pt; background-color: " & AppDefaults.HeaderRowBackColor & "; color: " & AppDefaults.HeaderForeColor & """>" & Environment.NewLine
                            ' Style words are matched case-insensitively anywhere in the string,
                            ' so "Bold, Italic" gives <B><I>name</I></B>; the closing tags come in
                            ' reverse order so the tags nest.
                            Outp = Outp & _
                            IIf(InStr(UCase(AppDefaults.HeaderFontStyle), "BOLD") > 0, "<B>", "") & _
                            IIf(InStr(UCase(AppDefaults.HeaderFontStyle), "ITALIC") > 0, "<I>", "") & _
                                ColumnNames(id, x) & _
                            IIf(InStr(UCase(AppDefaults.HeaderFontStyle), "ITALIC") > 0, "</I>", "") & _
                            IIf(InStr(UCase(AppDefaults.HeaderFontStyle), "BOLD") > 0, "</B>", "")
                            Outp = Outp & "		</td>" & Environment.NewLine
                        Next
                        Outp = Outp & "	</tr>" & Environment.NewLine
                        Outp = Outp & "	</xsl:when>" & Environment.NewLine
                        Outp = Outp & "	</xsl:choose>" & Environment.NewLine
                        ' Reset for each root table because the second pass below recounts this
                        ' table's visible columns and AppendChildTables grows the count from
                        ' there.
                        Me.LeadingCells = 0
                        Outp = Outp & "	<xsl:choose>" & Environment.NewLine
                        ' m = 1 writes the cells for odd rows and m = 2 those for even rows; both
                        ' passes write the same columns and differ only in font, color and style
                        ' tags.
                        For m = 1 To 2
                            Outp = Outp & "	<xsl:when test=""$RowPos = " & IIf(m = 1, "1", "0") & """>" & Environment.NewLine

                            For Each column In table.Columns
                                ' Hidden columns are skipped, as in PopulateNames, so data cells
                                ' and header cells stay in step.
                                If column.ColumnMapping <> MappingType.Hidden Then
                                    ' Attribute-mapped columns are read with @ and the others as
                                    ' child elements. EncodeName makes the path match the names a
                                    ' DataSet writes; for example, column "Order Date" becomes
                                    ' Order_x0020_Date.
                                    strColumn = IIf(column.ColumnMapping = MappingType.Attribute, "@", "") & XmlConvert.EncodeName(column.ColumnName)
                                    Outp = Outp & "		<td vAlign=""top"" align=""left"" STYLE=""font-family: " & IIf(m = 1, AppDefaults.OddRowFontFamily, AppDefaults.EvenRowFontFamily) & "; font-size: " & IIf(m = 1, AppDefaults.OddRowFontSize, AppDefaults.EvenRowFontSize) & "pt; background-color: " & IIf(m = 1, AppDefaults.OddRowBackColor & "; color: " & AppDefaults.OddRowForeColor, AppDefaults.EvenRowBackColor + "; color: " + AppDefaults.EvenRowForeColor) & """>" & Environment.NewLine
                                    ' Data cells open italic before bold and close in the reverse
                                    ' order further down, so the tags nest.
                                    Outp = Outp & _
                                    IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "<I>", "") & _
                                    IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "<B>", "")

                                    ' With the option on, a value containing _x0 goes to
                                    ' ReplaceChrMnemCode and any other value falls to the plain
                                    ' value-of below, inside an otherwise that is closed right
                                    ' after it.
                                    If AppDefaults.TransformMnemonicCodes Then
                                        Outp = Outp & _
                                        "		<xsl:choose>" & Environment.NewLine & _
                                        "		<xsl:when test=""contains(" & strColumn & ",'_x0')"">" & Environment.NewLine & _
                                        "		<xsl:call-template name=""ReplaceChrMnemCode"">" & Environment.NewLine & _
                                        "		<xsl:with-param name=""String"" select=""" & strColumn & """/>" & Environment.NewLine & _
                                        "		<xsl:with-param name=""Str-1"" select=""''""/>" & Environment.NewLine & _
                                        "		</xsl:call-template>" & Environment.NewLine & _
                                        "		</xsl:when>" & Environment.NewLine & _
                                        "		<xsl:otherwise>" & Environment.NewLine
                                    End If

                                    ' Written in both cases: on its own when the option is off, or
                                    ' as the otherwise branch when it is on.
                                    Outp = Outp & _
                                    "		<xsl:value-of select=""" & strColumn & """/>" & Environment.NewLine

                                    If AppDefaults.TransformMnemonicCodes Then
                                        Outp = Outp & _
                                        "		</xsl:otherwise>" & Environment.NewLine & _
                                        "		</xsl:choose>" & Environment.NewLine
                                    End If

                                    Outp = Outp & _
                                    IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "</B>", "") & _
                                    IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "</I>", "")
                                    Outp = Outp & "		</td>" & Environment.NewLine
                                    ' Only the second pass (m = 2) adds to LeadingCells, so after
                                    ' both passes it equals the root table's visible column count.
                                    ' For example, 3 visible columns add 0+0+0 on the first pass
                                    ' and 1+1+1 on the second, giving 3. AppendChildTables writes
                                    ' that many empty cells before each child row.
                                    Me.LeadingCells = Me.LeadingCells + (m - 1)
                                End If
                            Next column
                            Outp = Outp & "	</xsl:when>" & Environment.NewLine
                        Next m
                        Outp = Outp & "	</xsl:choose>" & Environment.NewLine
                        ' Child rows are appended inside this root element's row, after its own
                        ' cells and before the closing tr, so each child for-each runs in the
                        ' context of its parent element.
                        Outp = AppendChildTables(table, Outp, id)
                        Outp = Outp & "</tr>" & Environment.NewLine
                        Outp = Outp & "</xsl:for-each>" & Environment.NewLine
                        ' Counts root tables only, matching the row index that PopulateNames used
                        ' for ColumnNames and ColumnCounts.
                        id = id + 1
                    End If
                Next table
                Outp = Outp & "</table>" & Environment.NewLine
                Outp = Outp & "</center>" & Environment.NewLine
                Outp = Outp & "</xsl:template>" & Environment.NewLine & Environment.NewLine
                ' The named template is added only when cells can call it, since both call sites
                ' depend on the same setting.
                If AppDefaults.TransformMnemonicCodes Then
                    ' The template holds each character back in Str-1 and writes it on the next
                    ' call. At a string that starts with _x0, the first 7 characters, prefix
                    ' included, are taken as one code and replaced by a character reference, and
                    ' the rest is processed with Str-1 empty. Once no _x0 remains, the remainder
                    ' is written as it is. For example, "ab" followed by a code writes a, then b,
                    ' then the replacement.
                    Outp = Outp & _
                    "<xsl:template name=""ReplaceChrMnemCode"">" & _
                    "<xsl:param name=""String""/>" & _
                    "<xsl:param name=""Str-1""/>" & _
                    "<xsl:choose>" & _
                    "<xsl:when test=""contains($String, '_x0')"">" & _
                            "<xsl:choose>" & _
                            "<xsl:when test=""starts-with($String, '_x0')"">" & _
                                    "<xsl:variable name=""MnemCode"" select=""substring($String, 1, 7)""/>" & _
                                    "<xsl:value-of select=""$Str-1""/>" & _
                                    "<xsl:value-of select=""substring-before($String, $MnemCode)""/>" & _
                                    "<xsl:choose>"
                    ' Each branch tests for a 4-digit zero-padded number and writes the character
                    ' reference i + 12. For example, i = 1 tests '0001' and writes &#13;. The
                    ' first matching branch wins.
                    For i = 1 To 243
                        ' The branches test with contains rather than equality against the
                        ' 7-character code, so the four digits match wherever they sit inside it.
                        Outp = Outp & "<xsl:when test=""contains($MnemCode, '" & CStr(i).PadLeft(4, "0".Chars(0)) & "')"">" & _
                        "&#" & Trim(CStr(i + 12)) & ";" & _
                        "</xsl:when>"
                    Next
                    ' If no branch matched, this choose writes nothing, so the code is left out of
                    ' the output.
                    Outp = Outp & "</xsl:choose>" & _
                    "<xsl:call-template name=""ReplaceChrMnemCode"">" & _
                        "<xsl:with-param name=""String"" select=""substring-after($String, $MnemCode)""/>" & _
                        "</xsl:call-template>" & _
                    "</xsl:when>" & _
                    "<xsl:otherwise>" & _
                        "<xsl:value-of select=""$Str-1""/>" & _
                        "<xsl:call-template name=""ReplaceChrMnemCode"">" & _
                            "<xsl:with-param name=""String"" select=""substring($String, 2)""/>" & _
                            "<xsl:with-param name=""Str-1"" select=""substring($String,1, 1)""/>" & _
                        "</xsl:call-template>" & _
                    "</xsl:otherwise>" & _
                            "</xsl:choose>" & _
                    "</xsl:when>" & _
                    "<xsl:otherwise>" & _
                        "<xsl:value-of select=""$String""/>" & _
                    "</xsl:otherwise>" & _
                "</xsl:choose>" & _
            "</xsl:template>"
                End If

                Outp = Outp & "</xsl:stylesheet>"

                Return Outp
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbLf & "File cannot be saved!", "Error")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Writes one nested for-each per child relation, recursing into grandchildren. rootIndex is
        ''' the root table's index in ColumnCounts. An exception goes on to XSLtext, which shows it. A
        ''' table nested in itself is written once, as the header holds its columns once.
        ''' </summary>
        Private Function AppendChildTables(ByVal parent As DataTable, ByVal Outp As String, ByVal rootIndex As Integer) As String
            Try
                Dim childRel As DataRelation
                Dim column As DataColumn
                Dim strColumn As String
                Dim j, m, n As Integer
                ' Each child relation gets its own for-each, selected relative to the parent
                ' element, so child elements are looked up nested inside their parent elements.
                For Each childRel In parent.ChildRelations
                    If childRel.ChildTable Is parent Then Continue For
                    Outp = Outp & Environment.NewLine & _
                    "	<xsl:for-each select=""" & childRel.ChildTable.TableName & """>" & Environment.NewLine
                    Outp = Outp & _
                    "	<tr>" & Environment.NewLine
                    Outp = Outp & _
                    "	<xsl:variable name=""RowPos" & childRel.RelationName & """ select=""position() mod 2""/>" & Environment.NewLine
                    Outp = Outp & _
                    "	<xsl:choose>" & Environment.NewLine
                    For m = 1 To 2
                        Outp = Outp & _
                        "	<xsl:when test=""$RowPos" & childRel.RelationName & " = " & IIf(m = 1, "1", "0") & """>" & Environment.NewLine

                        ' Empty leading cells, styled like the row but without content, fill the
                        ' columns that belong to ancestor tables.
                        For n = 1 To Me.LeadingCells
                            Outp = Outp & "		<td vAlign=""top"" align=""left"" STYLE=""font-family: " & IIf(m = 1, AppDefaults.OddRowFontFamily, AppDefaults.EvenRowFontFamily) & "; font-size: " & IIf(m = 1, AppDefaults.OddRowFontSize, AppDefaults.EvenRowFontSize) & "pt; background-color: " & IIf(m = 1, AppDefaults.OddRowBackColor & "; color: " & AppDefaults.OddRowForeColor, AppDefaults.EvenRowBackColor + "; color: " + AppDefaults.EvenRowForeColor) & """>" & Environment.NewLine
                            Outp = Outp & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "<I>", "") & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "<B>", "")
                            Outp = Outp & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "</B>", "") & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "</I>", "")
                            Outp = Outp & "		</td>" & Environment.NewLine
                        Next n

                        ' j counts this child's visible columns, for the trailing padding and for
                        ' the growth of LeadingCells below.
                        j = 0
                        For Each column In childRel.ChildTable.Columns
                            If column.ColumnMapping <> MappingType.Hidden Then
                                strColumn = IIf(column.ColumnMapping = MappingType.Attribute, "@", "") & XmlConvert.EncodeName(column.ColumnName)
                                Outp = Outp & "		<td vAlign=""top"" align=""left"" STYLE=""font-family: " & IIf(m = 1, AppDefaults.OddRowFontFamily, AppDefaults.EvenRowFontFamily) & "; font-size: " & IIf(m = 1, AppDefaults.OddRowFontSize, AppDefaults.EvenRowFontSize) & "pt; background-color: " & IIf(m = 1, AppDefaults.OddRowBackColor & "; color: " & AppDefaults.OddRowForeColor, AppDefaults.EvenRowBackColor + "; color: " + AppDefaults.EvenRowForeColor) & """>" & Environment.NewLine
                                Outp = Outp & _
                                IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "<I>", "") & _
                                IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "<B>", "")

                                If AppDefaults.TransformMnemonicCodes Then
                                    Outp = Outp & _
                                    "		<xsl:choose>" & Environment.NewLine & _
                                    "		<xsl:when test=""contains(" & strColumn & ",'_x0')"">" & Environment.NewLine & _
                                    "		<xsl:call-template name=""ReplaceChrMnemCode"">" & Environment.NewLine & _
                                    "		<xsl:with-param name=""String"" select=""" & strColumn & """/>" & Environment.NewLine & _
                                    "		<xsl:with-param name=""Str-1"" select=""''""/>" & Environment.NewLine & _
                                    "		</xsl:call-template>" & Environment.NewLine & _
                                    "		</xsl:when>" & Environment.NewLine & _
                                    "		<xsl:otherwise>" & Environment.NewLine
                                End If

                                Outp = Outp & _
                                "		<xsl:value-of select=""" & strColumn & """/>" & Environment.NewLine

                                If AppDefaults.TransformMnemonicCodes Then
                                    Outp = Outp & _
                                    "		</xsl:otherwise>" & Environment.NewLine & _
                                    "		</xsl:choose>" & Environment.NewLine
                                End If

                                Outp = Outp & _
                                IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "</B>", "") & _
                                IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "</I>", "")
                                Outp = Outp & "		</td>" & Environment.NewLine
                                j = j + 1
                            End If
                        Next column
                        ' Trailing empty cells pad the row to the root's header width. With a root
                        ' of 3 columns, a child of 2 and a grandchild of 1 (width 6), child rows
                        ' get 3 leading, 2 data and 6 - 3 - 2 = 1 trailing cell. A zero or
                        ' negative count writes nothing.
                        For n = 1 To ColumnCounts(rootIndex) - Me.LeadingCells - j
                            Outp = Outp & "		<td vAlign=""top"" align=""left"" STYLE=""font-family: " & IIf(m = 1, AppDefaults.OddRowFontFamily, AppDefaults.EvenRowFontFamily) & "; font-size: " & IIf(m = 1, AppDefaults.OddRowFontSize, AppDefaults.EvenRowFontSize) & "pt; background-color: " & IIf(m = 1, AppDefaults.OddRowBackColor & "; color: " & AppDefaults.OddRowForeColor, AppDefaults.EvenRowBackColor + "; color: " + AppDefaults.EvenRowForeColor) & """>" & Environment.NewLine
                            Outp = Outp & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "<I>", "") & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "<B>", "") & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "BOLD") > 0, "</B>", "") & _
                            IIf(InStr(UCase(IIf(m = 1, AppDefaults.OddRowFontStyle, AppDefaults.EvenRowFontStyle)), "ITALIC") > 0, "</I>", "")
                            Outp = Outp & "		</td>" & Environment.NewLine
                        Next n
                        Outp = Outp & "	</xsl:when>" & Environment.NewLine
                    Next m
                    ' Adding j before recursing shifts grandchild rows past this child's cells; in
                    ' the example above, grandchildren get 3 + 2 = 5 leading cells and 6 - 5 - 1 =
                    ' 0 trailing cells.
                    Me.LeadingCells = Me.LeadingCells + j
                    Outp = Outp & "</xsl:choose>" & Environment.NewLine
                    ' Recursing before the closing tr nests grandchild for-each blocks inside this
                    ' child's row, following the relation tree.
                    Outp = AppendChildTables(childRel.ChildTable, Outp, rootIndex)
                    Outp = Outp & "</tr>" & Environment.NewLine
                    Outp = Outp & "</xsl:for-each>" & Environment.NewLine
                Next childRel
                Return Outp
            Catch ex As Exception
                ' Rethrown unchanged so the whole build fails in XSLtext instead of saving a
                ' stylesheet with a part missing.
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Builds one header row per root table: its visible columns followed by all descendants'
        ''' columns. Hidden columns are skipped here just as in XSLtext and AppendChildTables, so
        ''' header and cell counts agree. ColumnNames and ColumnCounts are sized here: a row per
        ''' table at most, each as wide as all the set's columns.
        ''' </summary>
        Private Sub PopulateNames()
            ' Any exception is swallowed here, so XSLtext goes on with whatever names and counts
            ' were filled in before it.
            Try
                Dim column As System.Data.DataColumn
                Dim x As Integer
                Dim table As DataTable
                Dim strColumn As String
                x = 0
                ' The first pass sums the columns of all tables, which gives an upper bound for
                ' any header width.
                For Each table In Me.DBDataSet.Tables
                    x = x + table.Columns.Count
                Next table
                ' ReDim takes upper bounds, so the arrays get Tables.Count + 1 rows and total + 1
                ' columns; for example, 3 tables with 4, 2 and 1 columns give ColumnNames(0 To 3,
                ' 0 To 7).
                ReDim ColumnNames(Me.DBDataSet.Tables.Count, x), ColumnCounts(Me.DBDataSet.Tables.Count)
                x = 0
                ' x now counts root tables in the same order as XSLtext's loop, so row x here
                ' matches id there.
                For Each table In Me.DBDataSet.Tables
                    If table.ParentRelations.Count = 0 Then
                        ' c ends as the number of visible root columns, which is the index where
                        ' descendants' names start.
                        Dim c As Integer = 0
                        For Each column In table.Columns
                            If column.ColumnMapping <> MappingType.Hidden Then
                                strColumn = column.ColumnName
                                ColumnNames(x, c) = strColumn
                                c = c + 1
                            End If
                        Next column
                        ' GetLvlNames continues from c and returns the total width stored for this
                        ' root.
                        ColumnCounts(x) = GetLvlNames(table, c, x)
                        x = x + 1
                    End If
                Next table
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Appends the visible column names of every descendant table, depth-first, starting at
        ''' nextIndex. It returns the next free index, which is the total header width. For example, a
        ''' root with 3 columns, a child with 2 and a grandchild with 1 gives 6. An exception makes
        ''' it return 0.
        ''' </summary>
        Private Function GetLvlNames(ByVal Parent As DataTable, ByVal nextIndex As Integer, ByVal rootIndex As Integer) As Integer
            Try
                Dim column As System.Data.DataColumn
                Dim strColumn As String
                Dim childRel As DataRelation
                ' Names are appended in the same depth-first order in which AppendChildTables
                ' writes cells: a child's columns, then its descendants' columns, then the next
                ' child.
                For Each childRel In Parent.ChildRelations
                    If childRel.ChildTable Is Parent Then Continue For
                    For Each column In childRel.ChildTable.Columns
                        If column.ColumnMapping <> MappingType.Hidden Then
                            strColumn = column.ColumnName
                            ColumnNames(rootIndex, nextIndex) = strColumn
                            nextIndex = nextIndex + 1
                        End If
                    Next column
                    ' The recursion returns the advanced index, which carries on to the next
                    ' sibling relation.
                    nextIndex = GetLvlNames(childRel.ChildTable, nextIndex, rootIndex)
                Next childRel
                Return nextIndex
            Catch ex As Exception

            End Try
        End Function
    End Class
End Namespace
