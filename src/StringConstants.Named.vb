''' <summary>
''' The named texts that the views read by name. Each value is the one its readers need: labels,
''' file extensions, XML declaration property names, delimiters shared with DBTreeView, and the
''' RTF control words of RSRichTextBox.
''' </summary>
Partial Public Class StringConstants

    ''' <summary>
    ''' The type of Store. Nothing reads Store, so it has no members.
    ''' </summary>
    Public Class StringStore
    End Class

    ' Status bar labels of the script tab, as the designer first sets them.
    Public Shared strLineNumber As String = "Ln"
    Public Shared strColNumber As String = "Col"
    Public Shared strAscii As String = "ASCII"
    Public Shared strRowsCount As String = "Rows"
    Public Shared strRowsCountPrefix As String = "Rows: "

    ' Compared with the upper-cased last four characters of a file name.
    Public Shared strXmlExtn As String = ".XML"
    Public Shared strSchemaExtn As String = ".XSD"

    ' Temporary files in the user data folder.
    Public Shared strConvFile As String = "TempConv"
    Public Shared strTempXMLSchema As String = "TempXMLSchema.xsd"
    Public Shared strTempSchemaPrefix As String = "Temp"
    Public Shared strTempSchemaExtn As String = ".xsd"

    ' Tooltips of btnOpenTo in XML mode and in schema mode.
    Public Shared strOpenXsdTip As String = "Open XSD in separate window"
    Public Shared strCreateXmlTip As String = "Create XML from XSD"

    ' Tab pages enabled and shown before the browser preview of a document and of a schema; Tab1
    ' is the View tab.
    Public Shared strXmlEnabledTabKey As String = "Tab1"
    Public Shared strXmlShownTabKey As String = "Tab1"
    Public Shared strSchemaEnabledTabKey As String = "Tab1"
    Public Shared strSchemaShownTabKey As String = "Tab1"

    ' XmlDeclaration properties read by name, and the defaults when they are empty.
    Public Shared strDeclEncodingProperty As String = "Encoding"
    Public Shared strDeclVersionProperty As String = "Version"
    Public Shared strDefaultEncoding As String = "UTF-8"
    Public Shared strDefaultVersion As String = "1.0"
    Public Shared strUnicodeEncoding As String = "UTF-16"

    ' A prolog entry of DBTreeView.TopStrings is NodeType & strPrologNameMark & Name &
    ' strPrologValueMark & Value & strPrologEndMark, followed for a DOCTYPE by its external
    ' identifier: PUBLIC with both ids, else PUBLIC with the public id, else SYSTEM with the
    ' system id, each with an empty quoted id removed.
    Public Shared strPrologNameMark As String = "|N|"
    Public Shared strPrologValueMark As String = "|V|"
    Public Shared strPrologEndMark As String = "|E|"
    Public Shared strDocTypePublicKeyword As String = "PUBLIC "
    Public Shared strDocTypePublicAttribute As String = "PUBLIC"
    Public Shared strDocTypeIdSeparator As String = """ """
    Public Shared strDocTypeSystemAttribute As String = "SYSTEM"
    Public Shared strDocTypeEmptySystemId As String = " """""
    Public Shared strDocTypePublicOnlyKeyword As String = "PUBLIC "
    Public Shared strDocTypePublicOnlyAttribute As String = "PUBLIC"
    Public Shared strDocTypeEmptyPublicId As String = """"""
    Public Shared strDocTypeSystemOnlyKeyword As String = "SYSTEM "
    Public Shared strDocTypeSystemOnlyAttribute As String = "SYSTEM"
    Public Shared strDocTypeEmptySystemOnlyId As String = """"""

    ' An xml-stylesheet instruction's reference, found in its upper-cased value.
    Public Shared strStylesheetHref As String = "HREF"
    Public Shared strStylesheetExtn As String = ".XSL"

    ' A schema file holds the XSD namespace; the prefix is the text between "<" and the schema tag.
    Public Shared strSchemaMarker As String = "http://www.w3.org/2001/XMLSchema"
    Public Shared strSchemaTag As String = ":schema"
    ' Comments, which a schema rewrite would lose, become annotation documentation.
    Public Shared strCommentMarker As String = "<!--"
    Public Shared strOpenTag1 As String = "<!--"
    Public Shared strOpenTagMid1 As String = ":annotation><"
    Public Shared strOpenTagEnd1 As String = ":documentation>"
    Public Shared strCloseTag1 As String = "-->"
    Public Shared strCloseTagMid1 As String = ":documentation></"
    Public Shared strCloseTagEnd1 As String = ":annotation>"
    ' No second rewrite is called for: an empty search text leaves the schema text as it is.
    Public Shared strOpenTag2 As String = ""
    Public Shared strOpenTagMid2 As String = ""
    Public Shared strOpenTagEnd2 As String = ""
    Public Shared strCloseTag2 As String = ""
    Public Shared strCloseTagMid2 As String = ""
    Public Shared strCloseTagEnd2 As String = ""

    ' A DBTreeView field node's Tag: table & strTableTagMark & strRowTagMark & row &
    ' strColumnTagMark & column & strFieldTagMark & field.
    Public Shared strTableTagMark As String = "|t|"
    Public Shared strRowTagMark As String = "|r|"
    Public Shared strColumnTagMark As String = "|c|"
    Public Shared strFieldTagMark As String = "|f|"

    ' The late-bound walk to the host: the parent property, then the method that makes a new file
    ' holding the document's data with its schema inside it.
    Public Shared strParentProperty As String = "Parent"
    Public Shared strNewFileWithSchemaMethod As String = "createNewFileWithSchema"

    ' RTF control words for the highlight colour table.
    Public Shared strRtfColorTable As String = "\colortbl"
    Public Shared strRtfColorTableStart As String = "{\colortbl ;"
    Public Shared strRtfRed As String = "\red"
    Public Shared strRtfGreen As String = "\green"
    Public Shared strRtfBlue As String = "\blue"
    Public Shared strRtfHighlight As String = "\highlight"
    Public Shared strRtfOldHighlight As String = "\highlight"
    Public Shared strDigits As String = "0123456789"

    ' Image file suffixes, in the order the save dialog lists them.
    Public Shared strEmfExtn As String = ".emf"
    Public Shared strExifExtn As String = ".exif"
    Public Shared strGifExtn As String = ".gif"
    Public Shared strJpgExtn As String = ".jpg"
    Public Shared strJpegExtn As String = ".jpeg"
    Public Shared strPngExtn As String = ".png"
    Public Shared strTiffExtn As String = ".tiff"
    Public Shared strTifExtn As String = ".tif"
    Public Shared strWmfExtn As String = ".wmf"

End Class
