''' <summary>
''' Checks that the document view picks its mode from the file extension and its text encoding from
''' the XML declaration, and that saving writes the text back in that encoding. Load writes a temp
''' file and loads it into a bare XMLView on a shown Form. The other tests start a MainForm through
''' StartTests.Start and drive its buttons, menus and dialogs through TestUi.
''' AppDefaults.DocumentEncoding is shared by every view, and a wide document changes it. xUnit
''' creates one instance of the class per test and disposes it afterwards, so Dispose resets the
''' encoding after each test.
''' </summary>
Public Class FileKindTests
    Implements IDisposable

    ' A later document without a declaration would keep the encoding a test leaves.
    Public Sub Dispose() Implements IDisposable.Dispose
        AppDefaults.DocumentEncoding = "UTF-8"
    End Sub

    ''' <summary>
    ''' Writes content in the given encoding, or UTF-8 when none is given, and opens it in an
    ''' XMLView hosted on a plain Form rather than a MainForm.
    ''' </summary>
    Private Shared Function Load(ByVal name As String, ByVal content As String, Optional ByVal encoding As System.Text.Encoding = Nothing) As XMLView
        ' Every test file goes into the same subfolder of the temp path, so a name used twice
        ' overwrites the earlier file.
        Dim file As String = Path.Combine(Path.GetTempPath(), "FenlaRenTests", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, content, If(encoding, System.Text.Encoding.UTF8))
        ' Both folders are created before the view loads anything; CreateDirectory does nothing
        ' when the folder already exists.
        Directory.CreateDirectory(AppDefaults.UserDataFolder)
        Dim host As New Form
        Dim view As New XMLView
        host.Controls.Add(view)
        ' The host is shown before loading, and each test closes it again through FindForm.
        host.Show()
        ' XMLfileName is set before PopulateTabs because its extension is what
        ' ExtensionChoosesTheMode varies.
        view.XMLfileName = name
        view.PopulateTabs(file)
        Return view
    End Function

    <Fact>
    Public Sub ExtensionChoosesTheMode()
        ' The extension is in upper case, and the test expects the full XML mode anyway: the Grid
        ' tab (Tab4), the Assign To button, the status labels and the row count.
        Dim xml As XMLView = Load("kind.XML", "<?xml version=""1.0""?>" & vbLf & "<a><b>1</b></a>")
        Assert.True(xml.TabXML.TabPages.Contains(xml.Tab4))
        Assert.True(xml.btnAssignTo.Visible)
        Assert.Equal({"Ln", "Col", "ASCII"}, {xml.lblLineNumber.Text, xml.lblColNumber.Text, xml.lblAscii.Text})
        Assert.StartsWith("Rows: ", xml.lblRowsCount.Text)
        xml.FindForm.Close()

        ' An .xsd file gives schema mode: no Grid tab, no Assign To button, and a schema tree
        ' whose first node's first child is the declared element name.
        Dim xsd As XMLView = Load("kind.xsd", "<?xml version=""1.0""?>" & vbLf & "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""a""/></xs:schema>")
        Assert.False(xsd.TabXML.TabPages.Contains(xsd.Tab4))
        Assert.False(xsd.btnAssignTo.Visible)
        Assert.Equal("a", xsd.tvSchema.Nodes(0).Nodes(0).Text)
        xsd.FindForm.Close()

        ' Any other extension is plain text: Tab1 is removed, Validate is disabled, and the raw
        ' text is shown unchanged.
        Dim other As XMLView = Load("kind.txt", "plain text")
        Assert.False(other.TabXML.TabPages.Contains(other.Tab1))
        Assert.False(other.btnValidate.Enabled)
        Assert.Equal("plain text", other.rchTextBox.Text)
        other.FindForm.Close()
    End Sub

    <Fact>
    Public Sub EncodingComesFromTheDeclaration()
        ' WriteAllText with Encoding.Unicode writes little-endian UTF-16 with a byte-order mark,
        ' matching the declaration. Loading must copy "UTF-16" into the shared DocumentEncoding
        ' and show the decoded text with é intact.
        Dim view As XMLView = Load("wide.xml", "<?xml version=""1.0"" encoding=""UTF-16""?>" & vbLf & "<a>é</a>", System.Text.Encoding.Unicode)
        Assert.Equal("UTF-16", AppDefaults.DocumentEncoding)
        Assert.StartsWith("<?xml", view.rchTextBox.Text)
        Assert.Contains("<a>é</a>", view.rchTextBox.Text)
        view.FindForm.Close()
    End Sub

    ''' <summary>
    ''' Each row holds one non-ASCII name, so a wrong decoding shows up in both the grid and the
    ''' text.
    ''' </summary>
    Private Const Cities As String = "<cities><city><name>Zürich</name><pop>400</pop></city><city><name>Genève</name><pop>200</pop></city></cities>"

    ''' <summary>
    ''' Encodes a declaration naming encoding, followed by text and a trailing line feed, all in
    ''' that encoding. Only the exact string "UTF-16" gets U+FEFF prefixed, which
    ''' GetEncoding("UTF-16") writes as the bytes FF FE. The other encodings get no mark.
    ''' </summary>
    Private Shared Function Declared(ByVal encoding As String, ByVal text As String) As Byte()
        Return System.Text.Encoding.GetEncoding(encoding).GetBytes(If(encoding = "UTF-16", ChrW(&HFEFF), "") & "<?xml version=""1.0"" encoding=""" & encoding & """?>" & vbLf & text & vbLf)
    End Function

    <Fact>
    Public Sub EditedScriptKeepsItsTextInTheTreeTab()
        ' Covers a multi-byte, a wide and a single-byte encoding.
        For Each encoding As String In {"UTF-8", "UTF-16", "ISO-8859-1"}
            ' Only the returned path is used here; the bytes written next replace the empty
            ' content.
            Dim file As String = TestFiles.Write("edited.xml", "")
            System.IO.File.WriteAllBytes(file, Declared(encoding, Cities))
            Using form As MainForm = StartTests.Start(file)
                form.View.TabXML.SelectedTab = form.View.Tab2
                ' Appending a space and setting Modified makes the script count as edited.
                ' Switching to the tree tab then has to rebuild the data from that text.
                form.View.rchTextBox.AppendText(" ")
                form.View.rchTextBox.Modified = True
                form.View.TabXML.SelectedTab = form.View.Tab3
                ' Row 1 is the second city, so both non-ASCII names must survive the rebuild.
                Assert.Equal("Genève", form.View.ds.Tables("city").Rows(1)("name"))
                Assert.Contains("<name>Zürich</name>", form.View.rchTextBox.Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub UndeclaredDocumentAfterAWideOneIsUtf8()
        ' A UTF-16 document is opened first, so the shared encoding is wide before the undeclared
        ' file is chosen.
        Dim wide As String = TestFiles.Write("wide16.xml", "")
        System.IO.File.WriteAllBytes(wide, Declared("UTF-16", Cities))
        ' The same undeclared content is tried under an XML and a text extension.
        For Each name As String In {"plain.xml", "plain.txt"}
            Dim file As String = TestFiles.Write(name, Cities)
            Using form As MainForm = StartTests.Start(wide)
                ' The file is chosen before the Open click that asks for it.
                TestUi.ChooseFile(file)
                TestUi.Raise(form.View.btnOpen, "Click")
                Assert.StartsWith("<cities>", form.View.rchTextBox.Text)
                Assert.Contains("Zürich", form.View.rchTextBox.Text)
                ' Save runs while the form is still open, inside the Using block.
                TestUi.Raise(form.View.btnSave, "Click")
            End Using
            ' Read back as UTF-8, the file must equal the original text exactly: no wide encoding
            ' and no added declaration were carried over from the first document.
            Assert.Equal(Cities, System.IO.File.ReadAllText(file, System.Text.Encoding.UTF8))
        Next
    End Sub

    ''' <summary>
    ''' Non-ASCII text appears both in the documentation and in the enumeration values.
    ''' </summary>
    Private Const NameSchema As String = "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""name""><xs:annotation><xs:documentation>Zürich Genève</xs:documentation></xs:annotation>" _
        & "<xs:simpleType><xs:restriction base=""xs:string""><xs:enumeration value=""Zürich""/><xs:enumeration value=""Genève""/></xs:restriction></xs:simpleType></xs:element></xs:schema>"

    <Fact>
    Public Sub SingleByteSchemaShowsItsTextAndSavesTheSameBytes()
        Dim file As String = TestFiles.Write("latin.xsd", "")
        ' In ISO-8859-1 each of these accented letters is a single byte.
        System.IO.File.WriteAllBytes(file, Declared("ISO-8859-1", NameSchema))
        Using form As MainForm = StartTests.Start(file)
            Assert.Contains("Zürich Genève", form.View.rchTextBox.Text)
            TestUi.Raise(form.View.btnSave, "Click")
        End Using
        ' Reading the file as ISO-8859-1 and finding the text shows it was written in that
        ' encoding; UTF-8 bytes would decode to two characters per accented letter.
        Assert.Contains("Zürich Genève", System.IO.File.ReadAllText(file, System.Text.Encoding.GetEncoding("ISO-8859-1")))
    End Sub

    <Fact>
    Public Sub SampleIsCreatedFromANonAsciiSchema()
        Dim file As String = TestFiles.Write("names.xsd", "")
        System.IO.File.WriteAllBytes(file, Declared("UTF-8", NameSchema))
        Using form As MainForm = StartTests.Start(file)
            ' The message box shown during the Open To click is closed without an answer, and the
            ' Timer returned here is disposed once the click returns.
            Dim refused As Timer = TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.Close())
            TestUi.Raise(form.View.btnOpenTo, "Click")
            refused.Dispose()
            ' The window title must name a new numbered XML document, showing that a sample was
            ' built from the schema despite its non-ASCII values.
            Assert.Matches("^New[0-9]+\.xml - FenlaRen$", form.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The conversion dialog's answer (target encoding, then OK) is arranged before PerformClick,
    ''' because the dialog opens during that click.
    ''' </summary>
    Private Shared Sub Convert(ByVal view As XMLView, ByVal encoding As String)
        TestUi.AnswerDialog("frmUTFConvert", Sub(f)
                                                 CType(f, frmUTFConvert).ComboBox1.Text = encoding
                                                 TestUi.Raise(CType(f, frmUTFConvert).btnOk, "Click")
                                             End Sub)
        view.MenuGridConvert.PerformClick()
    End Sub

    <Fact>
    Public Sub SingleByteDocumentShowsItsTextAndSavesTheSameBytes()
        ' The declaration and content are both in ISO-8859-1 with no mark, and the saved file must
        ' be byte-for-byte the same.
        Dim bytes() As Byte = System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & vbLf & "<city><name>Zürich</name><name>Genève</name></city>" & vbLf)
        Dim file As String = TestFiles.Write("latin.xml", "")
        System.IO.File.WriteAllBytes(file, bytes)
        Using form As MainForm = StartTests.Start(file)
            Assert.Contains("<name>Zürich</name><name>Genève</name>", form.View.rchTextBox.Text)
            TestUi.Raise(form.View.btnSave, "Click")
        End Using
        Assert.Equal(bytes, System.IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub ConvertedDocumentIsSavedInTheNewEncoding()
        ' Starts as UTF-8 with accented letters that all exist in ISO-8859-1, so conversion loses
        ' nothing.
        Dim file As String = TestFiles.Write("menu.xml", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<menu><dish>Crème brûlée</dish><dish>Smørrebrød</dish></menu>")
        Using form As MainForm = StartTests.Start(file)
            Convert(form.View, "ISO-8859-1")
            TestUi.Raise(form.View.btnSave, "Click")
        End Using
        ' Reading the file as ISO-8859-1 must give both the new declaration and the original dish
        ' names.
        Dim saved As String = System.IO.File.ReadAllText(file, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1""?>", saved)
        Assert.Contains("<dish>Crème brûlée</dish><dish>Smørrebrød</dish>", saved)
    End Sub

    <Fact>
    Public Sub ConvertChangesTheDeclarationOfANewDocument()
        ' An empty path starts the form with no document.
        Using form As MainForm = StartTests.Start("")
            ' The new document's text is expected to contain a root element, which the edit below
            ' relies on.
            TestUi.Raise(form.View.NewXmlButton, "Click")
            Convert(form.View, "ISO-8859-1")
            Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1""?>", form.View.rchTextBox.Text)
            ' A new document given up for a cancelled save keeps the encoding it is saved in.
            form.View.rchTextBox.Text = form.View.rchTextBox.Text.Replace("<root>", "<root>Zürich")
            form.View.rchTextBox.Modified = True
            ' Clicking New again on the modified document: the message box is answered Yes and the
            ' file dialog is cancelled.
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
            TestUi.AnswerDialog("DialogForm", Sub(f) f.CancelButton.PerformClick())
            TestUi.Raise(form.View.NewXmlButton, "Click")
            ' Writing and then deleting gives the path of a file that does not exist, so Save must
            ' create it under the chosen name.
            Dim saved As String = TestFiles.Write("latin1.xml", "")
            System.IO.File.Delete(saved)
            TestUi.ChooseFile(saved)
            TestUi.Raise(form.View.btnSave, "Click")
            ' The bytes are decoded as ISO-8859-1, so the check fails if the text was saved as
            ' UTF-8.
            Assert.Contains("<root>Zürich", System.Text.Encoding.GetEncoding("ISO-8859-1").GetString(System.IO.File.ReadAllBytes(saved)))
        End Using
    End Sub

    <Fact>
    Public Sub SavedSchemaIsInTheEncodingItDeclares()
        Dim file As String = TestFiles.Write("s.xsd", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""shop""/></xs:schema>")
        Using form As MainForm = StartTests.Start(file)
            TestUi.Raise(form.View.btnSave, "Click")
        End Using
        Assert.StartsWith("<?xml version=""1.0"" encoding=""utf-8""?>", System.IO.File.ReadAllText(file, System.Text.Encoding.UTF8))
        Dim doc As New XmlDocument
        ' XmlDocument.Load throws on a file it cannot parse, and that is the test's last check.
        doc.Load(file)
    End Sub

    <Fact>
    Public Sub PrintAndConvertTakeTheGridEdits()
        Using form As MainForm = StartTests.Start(TestFiles.Write("tea.xml", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<shop><item><name>Tea</name></item><item><name>Milk</name></item></shop>"))
            ' The DataSet is edited directly. Print and convert are each expected to write grid
            ' edits into the script text first.
            form.View.ds.Tables("item").Rows(0)("name") = "TeaZed"
            TestUi.AnswerDialog("PrintPreviewDialog", Sub(f) f.Close())
            TestUi.Raise(form.View.btnPrint, "Click")
            Assert.Contains("<name>TeaZed</name>", form.View.rchTextBox.Text)
            form.View.ds.Tables("item").Rows(1)("name") = "MilkZed"
            ' Converting to the encoding the file already has must still pick up the second edit.
            Convert(form.View, "UTF-8")
            Assert.Contains("<name>MilkZed</name>", form.View.rchTextBox.Text)
        End Using
    End Sub

End Class
