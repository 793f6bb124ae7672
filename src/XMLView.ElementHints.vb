' Gives the rich-text editor a pop-up list of markup snippets that can be dropped in at the caret.
' A click on the list-members button takes the partial tag typed before the caret and hands it to
' ShowHints. ShowHints places lstbxHints under the caret and sizes it. PopulateHints fills the
' list with fixed snippets and preselects the one matching that prefix. Enter or a double-click
' lets InsertSelectedHint splice the chosen snippet into the text, and Escape closes the list. The
' typed prefix travels from ShowHints to InsertSelectedHint in lstbxHints.Tag, and btnListMbrs.Tag
' = "1" decides whether the list may appear and whether the button shows its hover image.
Namespace FenlaRen
Partial Public Class XMLView
  Inherits System.Windows.Forms.UserControl

#Region "element tip"

  ''' <summary>
  ''' Rebuilds the whole snippet list on every call and preselects the first item that begins with
  ''' ipt, so the prefix typed in the editor picks the starting row. It then hands keyboard focus to
  ''' the list, so Enter and Escape reach OnHintsKeyDown.
  ''' </summary>
  Private Sub PopulateHints(ByVal ipt As String)
    With lstbxHints
      ' Items are cleared before BeginUpdate, so only the additions below are batched into a
      ' single repaint by the BeginUpdate/EndUpdate pair.
      .Items.Clear()
      .BeginUpdate()
      .Items.Add("<!-- comments -->")
      ' VB strings have no escape sequences, so "\n" in these items is a backslash and an n,
      ' which keeps each item on one row of the list; it is inserted into the text as a line
      ' break.
      .Items.Add("<![CDATA[\nany characters (including markup)\n]]>")
      .Items.Add("<![IGNORE[\nmarkup declarations\n]]>")
      .Items.Add("<![INCLUDE[\nmarkup declarations\n]]>")
      .Items.Add("<!ATTLIST element_name attribute_name (choice_1|choice_2) #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name attribute_type default_value>")
      .Items.Add("<!ATTLIST element_name attribute_name CDATA #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name CDATA #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name CDATA #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name (choice_1|choice_2) #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name (choice_1|choice_2) #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITIES #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITIES #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITIES #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITY #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITY #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name ENTITY #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name ID #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name ID #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name IDREF #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name IDREF #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name IDREF #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name IDREFS #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name IDREFS #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name IDREFS #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKEN #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKEN #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKEN #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKENS #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKENS #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name NMTOKENS #REQUIRED>")
      .Items.Add("<!ATTLIST element_name attribute_name NOTATION (choice_1|choice_2) #FIXED ""default_value"">")
      .Items.Add("<!ATTLIST element_name attribute_name NOTATION (choice_1|choice_2) #IMPLIED>")
      .Items.Add("<!ATTLIST element_name attribute_name NOTATION (choice_1|choice_2) #REQUIRED>")
      .Items.Add("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01 Frameset//EN"" ""http://www.w3.org/TR/html4/frameset.dtd"">")
      .Items.Add("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN"" ""http://www.w3.org/TR/html4/loose.dtd"">")
      .Items.Add("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01//EN"" ""http://www.w3.org/TR/html4/strict.dtd"">")
      .Items.Add("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Frameset//EN"" ""DTD/xhtml1-frameset.dtd"">")
      .Items.Add("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Strict//EN"" ""DTD/xhtml1-strict.dtd"">")
      .Items.Add("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""DTD/xhtml1-transitional.dtd"">")
      .Items.Add("<!DOCTYPE root_element [\ninsert DTD here\n]>")
      .Items.Add("<!DOCTYPE root_element PUBLIC ""DTD_name"" ""DTD_location"">")
      .Items.Add("<!DOCTYPE root_element SYSTEM ""DTD_location"">")
      .Items.Add("<!ELEMENT name (#PCDATA)>")
      .Items.Add("<!ELEMENT name ANY>")
      .Items.Add("<!ELEMENT name EMPTY>")
      .Items.Add("<!ELEMENT parent_name (#PCDATA|child_name_1)*>")
      .Items.Add("<!ELEMENT parent_name (child_name)>")
      .Items.Add("<!ELEMENT parent_name (child_name*)>")
      .Items.Add("<!ELEMENT parent_name (child_name?)>")
      .Items.Add("<!ELEMENT parent_name (child_name_1,child_name_2,child_name_3)>")
      .Items.Add("<!ELEMENT parent_name (child_name_1|child_name_2)>")
      .Items.Add("<!ELEMENT parent_name (child_name+)>")
      .Items.Add("<!ENTITY % entity_name ""entity_value"">")
      .Items.Add("<!ENTITY % entity_name PUBLIC ""public_ID"" ""URI"">")
      .Items.Add("<!ENTITY % entity_name SYSTEM ""URI"">")
      .Items.Add("<!ENTITY entity_name ""replacement text"">")
      .Items.Add("<!ENTITY entity_name PUBLIC ""public_ID"" ""URI"" NDATA notation_type>")
      .Items.Add("<!ENTITY entity_name PUBLIC ""public_ID"" ""URI"">")
      .Items.Add("<!ENTITY entity_name SYSTEM ""URI"" NDATA notation_type>")
      .Items.Add("<!ENTITY entity_name SYSTEM ""URI"">")
      .Items.Add("<!NOTATION name PUBLIC ""public_ID"" ""URI"">")
      .Items.Add("<!NOTATION name SYSTEM ""URI"">")
      .Items.Add("<?PI-target ?>")
      .Items.Add("<?xml version="""" ?>")
      .Items.Add("<?xml version="""" encoding="""" standalone="""" ?>")
      .Items.Add("<a></a>")
      .Items.Add("<abbr></abbr>")
      .Items.Add("<acronym></acronym>")
      .Items.Add("<address></address>")
      .Items.Add("<all id="""" maxOccurs="""" minOccurs=""""></all>")
      .Items.Add("<all></all>")
      .Items.Add("<annotation id=""""></annotation>")
      .Items.Add("<annotation></annotation>")
      .Items.Add("<any id="""" maxOccurs="""" minOccurs="""" namespace="""" processContents=""""></any>")
      .Items.Add("<any></any>")
      .Items.Add("<anyAttribute id="""" namespace="""" processContents=""""></anyAttribute>")
      .Items.Add("<anyAttribute></anyAttribute>")
      .Items.Add("<appinfo source=""""></appinfo>")
      .Items.Add("<appinfo></appinfo>")
      .Items.Add("<area shape="""" alt="""" />")
      .Items.Add("<AREA SHAPE="""" ALT="""">")
      .Items.Add("<attribute default="""" fixed="""" form="""" id="""" name="""" ref="""" type="""" use=""""></attribute>")
      .Items.Add("<attribute></attribute>")
      .Items.Add("<attributeGroup id="""" name="""" ref=""""></attributeGroup>")
      .Items.Add("<attributeGroup ref=""""></attributeGroup>")
      .Items.Add("<b></b>")
      .Items.Add("<base href="""" />")
      .Items.Add("<BASE HREF="""">")
      .Items.Add("<bdo dir=""""></bdo>")
      .Items.Add("<big></big>")
      .Items.Add("<blockquote></blockquote>")
      .Items.Add("<body></body>")
      .Items.Add("<br />")
      .Items.Add("<BR>")
      .Items.Add("<button type=""""></button>")
      .Items.Add("<caption></caption>")
      .Items.Add("<choice id="""" maxOccurs="""" minOccurs=""""></choice>")
      .Items.Add("<choice></choice>")
      .Items.Add("<cite></cite>")
      .Items.Add("<code></code>")
      .Items.Add("<col span="""" />")
      .Items.Add("<COL SPAN="""">")
      .Items.Add("<COLGROUP SPAN=""""></COLGROUP>")
      .Items.Add("<colgroup span=""1""></colgroup>")
      .Items.Add("<complexContent id="""" mixed=""""></complexContent>")
      .Items.Add("<complexContent></complexContent>")
      .Items.Add("<complexType abstract="""" block="""" final="""" id="""" mixed="""" name=""""></complexType>")
      .Items.Add("<complexType></complexType>")
      .Items.Add("<dd></dd>")
      .Items.Add("<del></del>")
      .Items.Add("<dfn></dfn>")
      .Items.Add("<div></div>")
      .Items.Add("<dl></dl>")
      .Items.Add("<documentation source="""" xml:lang=""""></documentation>")
      .Items.Add("<documentation></documentation>")
      .Items.Add("<dt></dt>")
      .Items.Add("<duration id="""" value="""" fixed=""""></duration>")
      .Items.Add("<duration value=""""></duration>")
      .Items.Add("<element abstract="""" block="""" default="""" final="""" fixed="""" form="""" id="""" maxOccurs="""" minOccurs="""" name="""" nillable="""" ref="""" substitutionGroup="""" type=""""></element>")
      .Items.Add("<element></element>")
      .Items.Add("<em></em>")
      .Items.Add("<encoding id="""" value="""" fixed=""""></encoding>")
      .Items.Add("<encoding value=""""></encoding>")
      .Items.Add("<enumeration id="""" value="""" fixed=""""></enumeration>")
      .Items.Add("<enumeration value=""""></enumeration>")
      .Items.Add("<extension base="""" id=""""></extension>")
      .Items.Add("<extension base=""""></extension>")
      .Items.Add("<field id="""" xpath=""""></field>")
      .Items.Add("<field xpath=""""></field>")
      .Items.Add("<fieldset></fieldset>")
      .Items.Add("<form action="""" method=""""></form>")
      .Items.Add("<frame frameborder="""" scrolling="""" />")
      .Items.Add("<FRAME FRAMEBORDER="""" SCROLLING="""">")
      .Items.Add("<frameset></frameset>")
      .Items.Add("<group name=""""></group>")
      .Items.Add("<h1></h1>")
      .Items.Add("<h2></h2>")
      .Items.Add("<h3></h3>")
      .Items.Add("<h4></h4>")
      .Items.Add("<h5></h5>")
      .Items.Add("<h6></h6>")
      .Items.Add("<head></head>")
      .Items.Add("<hr />")
      .Items.Add("<HR>")
      .Items.Add("<html xmlns=""http://www.w3.org/1999/xhtml"" xml:lang=""en"" lang=""en""></html>")
      .Items.Add("<HTML></HTML>")
      .Items.Add("<i></i>")
      .Items.Add("<iframe frameborder="""" scrolling=""""></iframe>")
      .Items.Add("<img src="""" alt="""" />")
      .Items.Add("<IMG SRC="""" ALT="""">")
      .Items.Add("<import id="""" namespace="""" schemaLocation=""""></import>")
      .Items.Add("<import></import>")
      .Items.Add("<include id="""" schemaLocation=""""></include>")
      .Items.Add("<include schemaLocation=""""></include>")
      .Items.Add("<input type="""" />")
      .Items.Add("<INPUT TYPE="""">")
      .Items.Add("<ins></ins>")
      .Items.Add("<kbd></kbd>")
      .Items.Add("<key id="""" name=""""></key>")
      .Items.Add("<key name=""""></key>")
      .Items.Add("<keyref id="""" name="""" refer=""""></keyref>")
      .Items.Add("<keyref name="""" refer=""""></keyref>")
      .Items.Add("<label></label>")
      .Items.Add("<legend></legend>")
      .Items.Add("<length id="""" value="""" fixed=""""></length>")
      .Items.Add("<length value=""""></length>")
      .Items.Add("<li></li>")
      .Items.Add("<link></link>")
      .Items.Add("<list id="""" itemType=""""></list>")
      .Items.Add("<list></list>")
      .Items.Add("<map id="""" name=""""></map>")
      .Items.Add("<MAP NAME=""""></MAP>")
      .Items.Add("<maxExclusive id="""" value="""" fixed=""""></maxExclusive>")
      .Items.Add("<maxExclusive value=""""></maxExclusive>")
      .Items.Add("<maxInclusive id="""" value="""" fixed=""""></maxInclusive>")
      .Items.Add("<maxInclusive value=""""></maxInclusive>")
      .Items.Add("<maxLength id="""" value="""" fixed=""""></maxLength>")
      .Items.Add("<maxLength value=""""></maxLength>")
      .Items.Add("<meta content="""" />")
      .Items.Add("<META CONTENT="""">")
      .Items.Add("<minExclusive id="""" value="""" fixed=""""></minExclusive>")
      .Items.Add("<minExclusive value=""""></minExclusive>")
      .Items.Add("<minInclusive id="""" value="""" fixed=""""></minInclusive>")
      .Items.Add("<minInclusive value=""""></minInclusive>")
      .Items.Add("<minLength id="""" value="""" fixed=""""></minLength>")
      .Items.Add("<minLength value=""""></minLength>")
      .Items.Add("<noframes></noframes>")
      .Items.Add("<noscript></noscript>")
      .Items.Add("<notation id="""" name="""" public="""" system=""""></notation>")
      .Items.Add("<notation name="""" public=""""></notation>")
      .Items.Add("<object></object>")
      .Items.Add("<ol></ol>")
      .Items.Add("<optgroup></optgroup>")
      .Items.Add("<option></option>")
      .Items.Add("<p></p>")
      .Items.Add("<param id="""" name="""" valuetype="""" />")
      .Items.Add("<PARAM NAME="""" VALUETYPE="""">")
      .Items.Add("<pattern id="""" value="""" fixed=""""></pattern>")
      .Items.Add("<pattern value=""""></pattern>")
      .Items.Add("<period id="""" value="""" fixed=""""></period>")
      .Items.Add("<period value=""""></period>")
      .Items.Add("<pre></pre>")
      .Items.Add("<precision id="""" value="""" fixed=""""></precision>")
      .Items.Add("<precision value=""""></precision>")
      .Items.Add("<q></q>")
      .Items.Add("<redefine id="""" schemaLocation=""""></redefine>")
      .Items.Add("<redefine schemaLocation=""""></redefine>")
      .Items.Add("<restriction id="""" base=""""></restriction>")
      .Items.Add("<restriction></restriction>")
      .Items.Add("<samp></samp>")
      .Items.Add("<scale id="""" value="""" fixed=""""></scale>")
      .Items.Add("<scale value=""""></scale>")
      .Items.Add("<schema attributeFormDefault="""" blockDefault="""" elementFormDefault="""" finalDefault="""" id="""" targetNamespace="""" version="""" xml:lang=""""></schema>")
      .Items.Add("<schema></schema>")
      .Items.Add("<script type=""""></script>")
      .Items.Add("<select></select>")
      .Items.Add("<selector id="""" xpath=""""></selector>")
      .Items.Add("<selector xpath=""""></selector>")
      .Items.Add("<sequence id="""" maxOccurs="""" minOccurs=""""></sequence>")
      .Items.Add("<sequence></sequence>")
      .Items.Add("<simpleContent id=""""></simpleContent>")
      .Items.Add("<simpleContent></simpleContent>")
      .Items.Add("<simpleType final="""" id="""" name=""""></simpleType>")
      .Items.Add("<simpleType></simpleType>")
      .Items.Add("<small></small>")
      .Items.Add("<span></span>")
      .Items.Add("<strong></strong>")
      .Items.Add("<style type=""""></style>")
      .Items.Add("<sub></sub>")
      .Items.Add("<sup></sup>")
      .Items.Add("<table></table>")
      .Items.Add("<tbody></tbody>")
      .Items.Add("<td rowspan="""" colspan=""""></td>")
      .Items.Add("<textarea rows="""" cols=""""></textarea>")
      .Items.Add("<tfoot></tfoot>")
      .Items.Add("<th rowspan="""" colspan=""""></th>")
      .Items.Add("<thead></thead>")
      .Items.Add("<title></title>")
      .Items.Add("<tr></tr>")
      .Items.Add("<tt></tt>")
      .Items.Add("<ul></ul>")
      .Items.Add("<union memberTypes="""" id=""""></union>")
      .Items.Add("<union></union>")
      .Items.Add("<unique id="""" name=""""></unique>")
      .Items.Add("<unique name=""""></unique>")
      .Items.Add("<var></var>")
      .Items.Add("<whiteSpace id="""" value="""" fixed=""""></whiteSpace>")
      .Items.Add("<whiteSpace value=""""></whiteSpace>")
      .Items.Add("<xsl:apply-imports />")
      .Items.Add("<xsl:apply-templates select="""" mode=""""></xsl:apply-templates>")
      .Items.Add("<xsl:apply-templates></xsl:apply-templates>")
      .Items.Add("<xsl:attribute name="""" namespace=""""></xsl:attribute>")
      .Items.Add("<xsl:attribute name=""""></xsl:attribute>")
      .Items.Add("<xsl:attribute-set name="""" use-attribute-sets=""""></xsl:attribute-set>")
      .Items.Add("<xsl:attribute-set name=""""></xsl:attribute-set>")
      .Items.Add("<xsl:call-template name=""""></xsl:call-template>")
      .Items.Add("<xsl:choose></xsl:choose>")
      .Items.Add("<xsl:comment></xsl:comment>")
      .Items.Add("<xsl:copy use-attribute-sets=""""></xsl:copy>")
      .Items.Add("<xsl:copy></xsl:copy>")
      .Items.Add("<xsl:copy-of select="""" />")
      .Items.Add("<xsl:decimal-format />")
      .Items.Add("<xsl:decimal-format name="""" decimal-separator="""" grouping-separator="""" infinity="""" minus-sign="""" NaN="""" percent="""" per-mille="""" zero-digit="""" digit="""" pattern-separator="""" />")
      .Items.Add("<xsl:element name="""" namespace="""" use-attribute-sets=""""></xsl:element>")
      .Items.Add("<xsl:element name=""""></xsl:element>")
      .Items.Add("<xsl:fallback></xsl:fallback>")
      .Items.Add("<xsl:for-each select=""""></xsl:for-each>")
      .Items.Add("<xsl:if test=""""></xsl:if>")
      .Items.Add("<xsl:import href="""" />")
      .Items.Add("<xsl:include href="""" />")
      .Items.Add("<xsl:key name="""" match="""" use="""" />")
      .Items.Add("<xsl:message terminate=""""></xsl:message>")
      .Items.Add("<xsl:message></xsl:message>")
      .Items.Add("<xsl:namespace-alias stylesheet-prefix="""" result-prefix="""" />")
      .Items.Add("<xsl:number />")
      .Items.Add("<xsl:number level="""" count="""" from="""" value="""" format="""" lang="""" letter-value="""" grouping-separator="""" grouping-size="""" />")
      .Items.Add("<xsl:otherwise></xsl:otherwise>")
      .Items.Add("<xsl:output />")
      .Items.Add("<xsl:output method="""" version="""" encoding="""" omit-xml-declaration="""" standalone="""" doctype-public="""" doctype-system="""" cdata-section-elements="""" indent="""" media-type="""" />")
      .Items.Add("<xsl:param name="""" select=""""></xsl:param>")
      .Items.Add("<xsl:param name=""""></xsl:param>")
      .Items.Add("<xsl:preserve-space elements="""" />")
      .Items.Add("<xsl:processing-instruction name=""""></xsl:processing-instruction>")
      .Items.Add("<xsl:sort />")
      .Items.Add("<xsl:sort select="""" lang="""" data-type="""" order="""" case-order="""" />")
      .Items.Add("<xsl:strip-space elements="""" />")
      .Items.Add("<xsl:stylesheet id="""" extension-element-prefixes="""" exclude-result-prefixes="""" version=""""></xsl:stylesheet>")
      .Items.Add("<xsl:stylesheet version=""""></xsl:stylesheet>")
      .Items.Add("<xsl:template match="""" name="""" priority="""" mode=""""></xsl:template>")
      .Items.Add("<xsl:template></xsl:template>")
      .Items.Add("<xsl:text disable-output-escaping=""""></xsl:text>")
      .Items.Add("<xsl:text></xsl:text>")
      .Items.Add("<xsl:transform id="""" extension-element-prefixes="""" exclude-result-prefixes="""" version=""""></xsl:transform>")
      .Items.Add("<xsl:transform version=""""></xsl:transform>")
      .Items.Add("<xsl:value-of select="""" />")
      .Items.Add("<xsl:value-of select="""" disable-output-escaping="""" />")
      .Items.Add("<xsl:variable name="""" select=""""></xsl:variable>")
      .Items.Add("<xsl:variable name=""""></xsl:variable>")
      .Items.Add("<xsl:when test=""""></xsl:when>")
      .Items.Add("<xsl:with-param name="""" select=""""></xsl:with-param>")
      .Items.Add("<xsl:with-param name=""""></xsl:with-param>")
      .EndUpdate()
      ' The list is shown before SelectedIndex is set, so the chosen row is scrolled into view and
      ' highlighted in the visible control.
      .Visible = True
      .Show()
      ' An empty prefix selects the first row. Otherwise FindString returns the first item, in
      ' list order and ignoring case, whose text starts with ipt. For example "<br" finds "<br />"
      ' ahead of "<BR>", and "<!E" finds the first <!ELEMENT row. When nothing matches, FindString
      ' yields -1, which leaves no row selected, and InsertSelectedHint then does nothing.
      .SelectedIndex = IIf(ipt = "", 0, .FindString(ipt))
      ' Moving focus into the list means the arrow keys browse the snippets instead of moving the
      ' editor caret.
      .Select()
      .Focus()
    End With
  End Sub

  ''' <summary>
  ''' Works out the prefix to match: the text from the last "&lt;" on the caret's line up to the
  ''' caret. If there is no "&lt;" after the last line feed, the prefix stays empty and the whole
  ''' list is offered from the top.
  ''' </summary>
  Private Sub OnListMembersClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListMbrs.Click
    Dim ipt As String, start As Integer, ind As Integer
    With rchTextBox
      ipt = ""
      'parse for hint
      start = InStrRev(Mid(.Text, 1, .SelectionStart), "<") : ind = InStrRev(Mid(.Text, 1, .SelectionStart), vbLf)
      ' InStrRev gives 1-based positions, or 0 when the character is absent, so start > ind means
      ' the "<" sits on the caret's current line. For example, with text "ab" & vbLf & "<xs" and
      ' the caret at 6, start is 4 and ind is 3. Mid(.Text, 4, 3) then gives "<xs".
      If start > ind And start > 0 Then ipt = Mid(.Text, start, .SelectionStart - start + 1)
      ShowHints(ipt)
    End With
  End Sub

  ''' <summary>
  ''' Places and sizes the hint list just below the caret, stores the prefix for later replacement,
  ''' then fills and shows the list. It does nothing unless the editor has text and btnListMbrs.Tag
  ''' is "1".
  ''' </summary>
  Private Sub ShowHints(Optional ByVal ipt As String = "")
    Dim listHeight As Integer, loc As Point, w As Integer

    ' VB's And evaluates both sides. The Tag, an Object, is compared to the string "1" by value,
    ' so any other Tag value or an empty editor leaves the list untouched.
    If rchTextBox.Text.Length > 0 And btnListMbrs.Tag = "1" Then
      With lstbxHints
        ' GetPositionFromCharIndex gives the caret's pixel position inside the editor. The list
        ' then starts at that X, one font height plus 25 pixels below the caret's top.
        loc = rchTextBox.GetPositionFromCharIndex(rchTextBox.SelectionStart)
        .Left = loc.X
        .Top = loc.Y + rchTextBox.Font.Height + 25
        ' Width is whatever remains to the right of the caret, inside the vertical scroll bar.
        ' With a 500-pixel editor, the caret at X 300 and a 17-pixel scroll bar, w is 182.
        w = rchTextBox.Width - .Left - SystemInformation.VerticalScrollBarWidth - 1
        listHeight = 120
        ' With less than 40 pixels to the right of the caret, the list is hidden instead of drawn
        ' too narrow. This early exit also skips the button image reset at the end of the method.
        If w < 40 Then .Visible = False : Exit Sub
        ' Capped so a wide editor does not stretch the list past 600 pixels.
        If w > 600 Then w = 600
        ' Height is fixed at 120, held in listHeight. When fewer than 120 pixels remain below, less the
        ' horizontal scroll bar, the list moves up by 122. Caret Y 300 and font height 15 give Top
        ' 340; in a 400-pixel editor with a 17-pixel bar only 43 remain, so Top becomes 218.
        If rchTextBox.Height - .Top - SystemInformation.HorizontalScrollBarHeight < listHeight Then _
            .Top -= listHeight + 2
        ' The prefix is stored in the list's Tag before PopulateHints runs. InsertSelectedHint
        ' reads Tag's length to know how many characters before the caret to overwrite.
        .Width = w : .Height = listHeight : .Tag = ipt
        PopulateHints(ipt)
      End With
    End If
    ' Returns the button to its normal image once the list is shown, replacing the hover image set
    ' in OnListButtonMouseEnter.
    btnListMbrs.Image = _imageResources.StringImage(_imageResources.IconVariantOne)

  End Sub

  ''' <summary>
  ''' Swaps in the hover image only while the button is enabled through Tag "1". The editor regains
  ''' focus unless _scriptFocused is set.
  ''' </summary>
  Private Sub OnListButtonMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListMbrs.MouseEnter
    If btnListMbrs.Tag = "1" Then btnListMbrs.Image = _imageResources.StringImage(_imageResources.IconVariantOneA)
    If Not _scriptFocused Then rchTextBox.Focus()
  End Sub
  ''' <summary>
  ''' Restores the normal button image on leave, under the same Tag "1" condition as the enter
  ''' handler.
  ''' </summary>
  Private Sub OnListButtonMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListMbrs.MouseLeave
    If btnListMbrs.Tag = "1" Then btnListMbrs.Image = _imageResources.StringImage(_imageResources.IconVariantOne)
  End Sub

#End Region

#Region "listbox events"

  ''' <summary>
  ''' Enter commits the highlighted snippet. Escape closes the list without changing the text and
  ''' returns focus to the editor so typing can continue. Other keys keep their normal list
  ''' behaviour.
  ''' </summary>
  Private Sub OnHintsKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstbxHints.KeyDown
    With lstbxHints
      If e.KeyCode = Keys.Enter Then
        InsertSelectedHint()
      ElseIf e.KeyCode = Keys.Escape Then
        .Visible = False : rchTextBox.Focus()
      End If
    End With
  End Sub

  ''' <summary>
  ''' A double-click commits the highlighted snippet, the same as Enter.
  ''' </summary>
  Private Sub OnHintsDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstbxHints.DoubleClick
    InsertSelectedHint()
  End Sub

  ''' <summary>
  ''' Splices the selected snippet into the editor at the caret, first removing the prefix stored in
  ''' lstbxHints.Tag. Each literal "\n" in the item becomes a real line feed. Afterwards the caret
  ''' goes back to its old character index and the list is hidden.
  ''' </summary>
  Private Sub InsertSelectedHint()
    Dim ind As Integer
    ' No selection happens when FindString found no match; in that case the list stays open and
    ' the text is unchanged.
    If lstbxHints.SelectedItem Is Nothing Then Exit Sub
    With rchTextBox
      ind = .SelectionStart
      ' An empty Tag means no "<" prefix was typed, so the snippet is inserted at the caret
      ' without removing anything.
      If lstbxHints.Tag = "" Then
        ' Mid is 1-based, so Mid(.Text, 1, ind) is the text before the caret and Mid(.Text, ind +
        ' 1) is the text after it. Assigning .Text replaces the whole editor content, which is why
        ' the caret has to be restored afterwards.
        .Text = Mid(.Text, 1, ind) & Replace(lstbxHints.SelectedItem.ToString, "\n", vbLf) & _
              Mid(.Text, ind + 1)
      Else
        ' Overwrites the typed prefix with the snippet. With text "ab" & vbLf & "<xs", caret 6 and
        ' Tag "<xs", the kept head is Mid(.Text, 1, 3), the first three characters "ab" & vbLf.
        ' The snippet follows, then the empty tail.
        .Text = Mid(.Text, 1, ind - Len(lstbxHints.Tag)) & _
                Replace(lstbxHints.SelectedItem.ToString, "\n", vbLf) & Mid(.Text, ind + 1)
      End If
      .Refresh()
      ' The caret goes back to the old index. After a prefix replacement it lands Len(Tag)
      ' characters into the snippet. In the example above, caret 6 is three characters past the
      ' snippet's start at 3, just after the matched "<xs".
      .Select(ind, 0) : .SelectionStart = (ind)
      .Focus()
    End With
    ' Hidden last, after focus has gone back to the editor, so the list stays closed until the
    ' next ShowHints call.
    lstbxHints.Visible = False
  End Sub

#End Region

End Class
End Namespace
