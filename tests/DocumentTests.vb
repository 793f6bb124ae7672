Imports System.Xml.Schema

''' <summary>
''' Each test opens a file in a MainForm and checks what its views show: the schema tree, the script
''' text, the error list and the caret after jumping to an error.
''' </summary>
Public Class DocumentTests

    ''' <summary>
    ''' Holds one each of an annotation, a facet-restricted simple type, a named group and its
    ''' reference, a choice and an attribute, so the tree test can find every node kind. The
    ''' declaration stays at the top, and the document ends with a line feed.
    ''' </summary>
    Private Const Schema As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
        "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"">" & vbLf &
        "  <xs:annotation><xs:documentation>Shelf</xs:documentation></xs:annotation>" & vbLf &
        "  <xs:simpleType name=""yearType""><xs:restriction base=""xs:integer""><xs:minInclusive value=""1900""/></xs:restriction></xs:simpleType>" & vbLf &
        "  <xs:group name=""titled""><xs:sequence><xs:element name=""title"" type=""xs:string""/></xs:sequence></xs:group>" & vbLf &
        "  <xs:complexType name=""bookType""><xs:sequence><xs:group ref=""titled""/><xs:element name=""year"" type=""yearType""/>" &
        "<xs:choice><xs:element name=""isbn"" type=""xs:string""/><xs:element name=""issn"" type=""xs:string""/></xs:choice></xs:sequence>" &
        "<xs:attribute name=""id"" type=""xs:string""/></xs:complexType>" & vbLf &
        "  <xs:element name=""shelf""><xs:complexType><xs:sequence><xs:element name=""book"" type=""bookType"" maxOccurs=""unbounded""/></xs:sequence></xs:complexType></xs:element>" & vbLf &
        "</xs:schema>" & vbLf

    ''' <summary>
    ''' Writes the content to a file with the given name and starts the main form on that file;
    ''' callers dispose the form with Using.
    ''' </summary>
    Private Shared Function Open(ByVal name As String, ByVal content As String) As MainForm
        Return StartTests.Start(TestFiles.Write(name, content))
    End Function

    ''' <summary>
    ''' Flattens the tree depth-first, with each parent's text before its children's texts.
    ''' Assert.Contains then finds a node at any depth.
    ''' </summary>
    Private Shared Function NodeTexts(ByVal nodes As TreeNodeCollection) As List(Of String)
        Dim texts As New List(Of String)
        For Each n As TreeNode In nodes
            texts.Add(n.Text)
            texts.AddRange(NodeTexts(n.Nodes))
        Next
        Return texts
    End Function

    <Fact>
    Public Sub SchemaOpensAsTreeOfEveryKind()
        Using form As MainForm = Open("kinds.xsd", Schema)
            Dim texts As List(Of String) = NodeTexts(form.View.tvSchema.Nodes)
            ' The group reference is expected as "GroupRef titled", kind and referenced name in
            ' one text; the other entries are node kinds or declared names.
            For Each expected As String In {"Schema:", "Annotation", "Documentation", "yearType", "Restriction", "MinInclusiveFacet", "titled", "Sequence", "GroupRef titled", "Choice", "isbn", "id", "shelf", "book"}
                Assert.Contains(expected, texts)
            Next
            Assert.Contains("<xs:complexType name=""bookType"">", form.View.rchTextBox.Text)
            Assert.Equal(0, form.View.ErrorListBox.Items.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Puts the schema inline under a doc root ahead of the shelf. Substring from "&lt;xs:schema"
    ''' drops the schema's own XML declaration, which XML does not allow anywhere but the start of a
    ''' document. The two years go into the two books.
    ''' </summary>
    Private Shared Function ShelfWithSchema(ByVal firstYear As String, ByVal secondYear As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<doc>" & vbLf & Schema.Substring(Schema.IndexOf("<xs:schema")) &
            "<shelf>" & vbLf & "<book><title>A</title><year>" & firstYear & "</year><isbn>1</isbn></book>" & vbLf &
            "<book><title>B</title><year>" & secondYear & "</year><isbn>2</isbn></book>" & vbLf & "</shelf>" & vbLf & "</doc>" & vbLf
    End Function

    <Fact>
    Public Sub ValidDocumentValidatesClean()
        Using form As MainForm = Open("valid.xml", ShelfWithSchema("2001", "2002"))
            form.View.ValidateXML(False)
            Assert.Equal(0, form.View.ErrorListBox.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EveryErrorIsListedAndLeadsToItsPlace()
        ' "abc" is no xs:integer and 1800 is below yearType's minInclusive of 1900, so two errors
        ' are expected.
        Using form As MainForm = Open("invalid.xml", ShelfWithSchema("abc", "1800"))
            ' Closes the message box that a MessageBoxForm shows while the validation runs.
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.Close())
            TestUi.Raise(form.View.btnValidate, "Click")
            Dim box As ListBox = form.View.ErrorListBox
            Assert.Equal(2, box.Items.Count)
            Assert.True(form.View.BottomPanel.Height > 0)
            ' Index 1 is the second error, the one for 1800 in the second book.
            box.SelectedIndex = 1
            TestUi.Raise(box, "DoubleClick")
            Dim text As String = form.View.rchTextBox.Text
            Dim caret As Integer = form.View.rchTextBox.SelectionStart
            ' This finds the start of the caret's line: it is one past the last line feed before
            ' the caret, or 0 if there is none, since -1 + 1 = 0. The line's end is the next line
            ' feed, which always exists because the document ends with one.
            Dim lineStart As Integer = text.LastIndexOf(vbLf, caret - 1) + 1
            Assert.Contains("<year>1800</year>", text.Substring(lineStart, text.IndexOf(vbLf, caret) - lineStart))
        End Using
    End Sub

    <Fact>
    Public Sub MalformedDocumentIsReportedAndTheViewStays()
        ' The book element is never closed, which gives exactly one parse error and no tree.
        Using form As MainForm = Open("broken.xml", "<?xml version=""1.0""?>" & vbLf & "<shelf><book></shelf>")
            Dim box As ListBox = form.View.ErrorListBox
            Assert.Equal(1, box.Items.Count)
            box.SelectedIndex = 0
            TestUi.Raise(box, "DoubleClick")
            ' The jump puts the caret two characters into the closing tag, just after "</". So 8
            ' characters read from SelectionStart - 2 are exactly "</shelf>".
            Assert.Equal("</shelf>", form.View.rchTextBox.Text.Substring(form.View.rchTextBox.SelectionStart - 2, 8))
            ' The Tree tab reads the changed script again.
            form.View.rchTextBox.Modified = True
            ' Moving to the Tree tab with Modified set parses the script again. The error count
            ' stays at one, and validating again keeps it at one.
            form.View.TabXML.SelectedTab = form.View.Tab3
            Assert.Equal(1, box.Items.Count)
            form.View.ValidateXML(False)
            Assert.Equal(1, form.View.ErrorListBox.Items.Count)
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub MalformedSchemaIsShownAndItsMendSaved()
        ' The first content has an unquoted version in its declaration. The second leaves
        ' xs:element unclosed.
        Const Root As String = "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"">"
        ' A broken declaration, then a broken element.
        For Each content As String In {"<?xml version=1.0?>" & vbLf & Root & "</xs:schema>", "<?xml version=""1.0""?>" & vbLf & Root & "<xs:element name=""a""></xs:schema>"}
            Using form As MainForm = Open("broken.xsd", content)
                Assert.Equal(content, form.View.rchTextBox.Text)
                ' The failed read holds the file no longer, so the mended text is saved.
                form.View.rchTextBox.Text = "<?xml version=""1.0""?>" & vbLf & Root & "</xs:schema>"
                ' The timer is disposed right after Save so that it cannot close a dialog in a
                ' later test.
                Dim refused As Timer = TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.Close())
                TestUi.Raise(form.View.btnSave, "Click")
                refused.Dispose()
                ' TestFiles writes under FenlaRenTests in the temp folder, so this reads back what
                ' Save wrote.
                Assert.Equal(form.View.rchTextBox.Text, System.IO.File.ReadAllText(Path.Combine(Path.GetTempPath(), "FenlaRenTests", "broken.xsd")))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A document with no schema of its own, used by the assign tests.
    ''' </summary>
    Private Const Shelf As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<shelf>" & vbLf &
        "  <book><title>A</title><year>2001</year><isbn>1</isbn></book>" & vbLf & "</shelf>" & vbLf

    <Fact>
    Public Sub AssignXsdFromFilePutsTheSchemaIntoTheDocument()
        Dim xsd As String = TestFiles.Write("assign.xsd", Schema)
        Using form As MainForm = Open("assign.xml", Shelf)
            TestUi.ChooseFile(xsd)
            TestUi.Raise(form.View.btnAssignFrom, "Click")
            Dim text As String = form.View.rchTextBox.Text
            ' After the assign, the document's own file name is the wrapper element around the
            ' schema and the data.
            Assert.Contains("<assign.xml>", text)
            Assert.Contains("<xs:complexType name=""bookType"">", text)
            Assert.Contains("<title>A</title>", text)
            Assert.Same(form.View.Tab2, form.View.TabXML.SelectedTab)
            form.View.ValidateXML(False)
            Assert.Equal(0, form.View.ErrorListBox.Items.Count)
        End Using
        ' A document whose name is no element name is wrapped all the same.
        Using form As MainForm = Open("2 shelf.xml", Shelf)
            TestUi.ChooseFile(xsd)
            TestUi.Raise(form.View.btnAssignFrom, "Click")
            ' The name is encoded as for an XML element: the leading digit 2 becomes _x0032_ and
            ' the space becomes _x0020_.
            Assert.Contains("<_x0032__x0020_shelf.xml>", form.View.rchTextBox.Text)
            form.View.ValidateXML(False)
            Assert.Equal(0, form.View.ErrorListBox.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AssignXsdToXmlPutsTheDocumentsSchemaIntoANewDocument()
        Using form As MainForm = Open("assignto.xml", Shelf)
            TestUi.Raise(form.View.btnAssignTo, "Click")
            ' Assign To leaves the opened file alone and shows the result as a new, unsaved
            ' document.
            Assert.Equal("New1.xml - FenlaRen", form.Text)
            Dim text As String = form.View.rchTextBox.Text
            ' \s* accepts any line break or indentation between the wrapper and the schema. The
            ' schema's id is expected to be the document's root name, shelf.
            Assert.Matches("<assignto.xml>\s*<xs:schema id=""shelf""", text)
            Assert.Contains("<title>A</title>", text)
            form.View.ValidateXML(False)
            Assert.Equal(0, form.View.ErrorListBox.Items.Count)
        End Using
        Using form As MainForm = Open("2 shelf.xml", Shelf)
            TestUi.Raise(form.View.btnAssignTo, "Click")
            Assert.Matches("<_x0032__x0020_shelf.xml>\s*<xs:schema id=""shelf""", form.View.rchTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub XmlIsCreatedFromTheSchema()
        Using form As MainForm = Open("fromxsd.xsd", Schema)
            TestUi.Raise(form.View.btnOpenTo, "Click")
            ' The number after New is not fixed, so the pattern accepts any digits.
            Assert.Matches("^New[0-9]+\.xml - FenlaRen$", form.Text)
            Dim text As String = form.View.rchTextBox.Text
            Assert.Contains("<shelf", text)
            ' The sample writes year as an empty element rather than filling in a value.
            Assert.Contains("<year />", text)
            Assert.Same(form.View.Tab2, form.View.TabXML.SelectedTab)

            ' The sample is a new document: Save asks where, and the schema stays as it was.
            Dim askedWhere As Boolean = False
            ' Cancelling the save dialog writes nothing, so the schema file on disk must still
            ' equal Schema byte for byte.
            Dim answer As Timer = TestUi.AnswerDialog("DialogForm", Sub(f)
                                                                       askedWhere = True
                                                                       f.CancelButton.PerformClick()
                                                                   End Sub)
            TestUi.Raise(form.View.btnSave, "Click")
            answer.Dispose()
            Assert.True(askedWhere)
            Assert.Equal(Schema, System.IO.File.ReadAllText(Path.Combine(Path.GetTempPath(), "FenlaRenTests", "fromxsd.xsd")))
        End Using
    End Sub

End Class
