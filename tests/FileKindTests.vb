Public Class FileKindTests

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
        ' A later document without a declaration would keep this encoding.
        AppDefaults.ErrorLogPath = "UTF-8"
    End Sub

End Class
