Public Class FileKindTests
    Implements IDisposable

    ' A later document without a declaration would keep the encoding a test leaves.
    Public Sub Dispose() Implements IDisposable.Dispose
        AppDefaults.ErrorLogPath = "UTF-8"
    End Sub

    Private Shared Function Load(ByVal name As String, ByVal content As String, Optional ByVal encoding As System.Text.Encoding = Nothing) As XMLView
        Dim file As String = Path.Combine(Path.GetTempPath(), "FenlaRenTests", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, content, If(encoding, System.Text.Encoding.UTF8))
        Directory.CreateDirectory(AppDefaults.UserDataFolder)
        Dim host As New Form
        Dim view As New XMLView
        host.Controls.Add(view)
        host.Show()
        view.XMLfileName = name
        view.PopulateTabs(file)
        Return view
    End Function

    <Fact>
    Public Sub ExtensionChoosesTheMode()
        Dim xml As XMLView = Load("kind.XML", "<?xml version=""1.0""?>" & vbLf & "<a><b>1</b></a>")
        Assert.True(xml.TabXML.TabPages.Contains(xml.Tab4))
        Assert.True(xml.btnAssignTo.Visible)
        Assert.Equal({"Ln", "Col", "ASCII"}, {xml.lblLineNumber.Text, xml.lblColNumber.Text, xml.lblAscii.Text})
        Assert.StartsWith("Rows: ", xml.lblRowsCount.Text)
        xml.FindForm.Close()

        Dim xsd As XMLView = Load("kind.xsd", "<?xml version=""1.0""?>" & vbLf & "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""a""/></xs:schema>")
        Assert.False(xsd.TabXML.TabPages.Contains(xsd.Tab4))
        Assert.False(xsd.btnAssignTo.Visible)
        Assert.Equal("a", xsd.tvSchema.Nodes(0).Nodes(0).Text)
        xsd.FindForm.Close()

        Dim other As XMLView = Load("kind.txt", "plain text")
        Assert.False(other.TabXML.TabPages.Contains(other.Tab1))
        Assert.False(other.btnValidate.Enabled)
        Assert.Equal("plain text", other.rchTextBox.Text)
        other.FindForm.Close()
    End Sub

    <Fact>
    Public Sub EncodingComesFromTheDeclaration()
        Dim view As XMLView = Load("wide.xml", "<?xml version=""1.0"" encoding=""UTF-16""?>" & vbLf & "<a>é</a>", System.Text.Encoding.Unicode)
        Assert.Equal("UTF-16", AppDefaults.ErrorLogPath)
        Assert.StartsWith("<?xml", view.rchTextBox.Text)
        Assert.Contains("<a>é</a>", view.rchTextBox.Text)
        view.FindForm.Close()
    End Sub

    Private Shared Sub Convert(ByVal view As XMLView, ByVal encoding As String)
        TestUi.AnswerDialog("frmUTFConvert", Sub(f)
                                                 CType(f, frmUTFConvert).ComboBox1.Text = encoding
                                                 TestUi.Raise(CType(f, frmUTFConvert).btnOk, "Click")
                                             End Sub)
        view.MenuGridConvert.PerformClick()
    End Sub

    <Fact>
    Public Sub SingleByteDocumentShowsItsTextAndSavesTheSameBytes()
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
        Dim file As String = TestFiles.Write("menu.xml", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<menu><dish>Crème brûlée</dish><dish>Smørrebrød</dish></menu>")
        Using form As MainForm = StartTests.Start(file)
            Convert(form.View, "ISO-8859-1")
            TestUi.Raise(form.View.btnSave, "Click")
        End Using
        Dim saved As String = System.IO.File.ReadAllText(file, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1""?>", saved)
        Assert.Contains("<dish>Crème brûlée</dish><dish>Smørrebrød</dish>", saved)
    End Sub

    <Fact>
    Public Sub ConvertChangesTheDeclarationOfANewDocument()
        Using form As MainForm = StartTests.Start("")
            TestUi.Raise(form.View.NewXmlButton, "Click")
            Convert(form.View, "ISO-8859-1")
            Assert.StartsWith("<?xml version=""1.0"" encoding=""ISO-8859-1""?>", form.View.rchTextBox.Text)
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
        doc.Load(file)
    End Sub

    <Fact>
    Public Sub PrintAndConvertTakeTheGridEdits()
        Using form As MainForm = StartTests.Start(TestFiles.Write("tea.xml", "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<shop><item><name>Tea</name></item><item><name>Milk</name></item></shop>"))
            form.View.ds.Tables("item").Rows(0)("name") = "TeaZed"
            TestUi.AnswerDialog("PrintPreviewDialog", Sub(f) f.Close())
            TestUi.Raise(form.View.btnPrint, "Click")
            Assert.Contains("<name>TeaZed</name>", form.View.rchTextBox.Text)
            form.View.ds.Tables("item").Rows(1)("name") = "MilkZed"
            Convert(form.View, "UTF-8")
            Assert.Contains("<name>MilkZed</name>", form.View.rchTextBox.Text)
        End Using
    End Sub

End Class
