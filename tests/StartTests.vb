<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    Friend Shared Function Start(ByVal commandLine As String) As MainForm
        AppDefaults.SearchText = commandLine
        ' A program starts with no changed document to ask about.
        AppDefaults.WordWrap = False
        Dim form As New MainForm
        form.Show()
        TestUi.Pump()
        AppDefaults.SearchText = ""
        Return form
    End Function

    <Fact>
    Public Sub MainWindowOpensTheCommandLineFile()
        Dim file As String = TestFiles.Write("start.xml", "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<shelf><book><title>Alpha</title></book><book><title>Beta</title></book></shelf>")
        ' The start leaves one trailing space after the path.
        Using form As MainForm = Start(file & " ")
            Assert.Equal("start.xml - FenlaRen", form.Text)
            Assert.Equal("Form1", form.Name)
            Assert.Contains("<title>Beta</title>", form.View.rchTextBox.Text)
            Assert.True(Directory.Exists(AppDefaults.UserDataFolder))
        End Using
    End Sub

    <Fact>
    Public Sub ViewButtonsReachTheHost()
        Using form As MainForm = Start("")
            Assert.Equal("FenlaRen", form.Text)
            TestUi.Raise(form.View.NewXsdButton, "Click")
            Assert.Equal("New1.xsd - FenlaRen", form.Text)
            Assert.Contains("xs:schema", form.View.rchTextBox.Text)
            TestUi.Raise(form.View.NewXmlButton, "Click")
            Assert.Equal("New1.xml - FenlaRen", form.Text)

            ' A new document asks where to save it; the script text is what gets written.
            Dim saved As String = Path.Combine(Path.GetTempPath(), "FenlaRenTests", "saved.xml")
            System.IO.File.Delete(saved)
            form.View.rchTextBox.Text = form.View.rchTextBox.Text.Replace("<root>", "<root><item/>")
            TestUi.ChooseFile(saved)
            TestUi.Raise(form.View.btnSave, "Click")
            Assert.Contains("<item/>", System.IO.File.ReadAllText(saved))
            Assert.Equal("saved.xml - FenlaRen", form.Text)

            Dim other As String = TestFiles.Write("other.xml", "<?xml version=""1.0""?>" & vbLf & "<other/>")
            TestUi.ChooseFile(other)
            TestUi.Raise(form.View.btnOpen, "Click")
            Assert.Equal("other.xml - FenlaRen", form.Text)
            Assert.Contains("<other/>", form.View.rchTextBox.Text)

            Dim previewed As Boolean = False
            TestUi.AnswerDialog("PrintPreviewDialog", Sub(f)
                                                          previewed = True
                                                          f.Close()
                                                      End Sub)
            TestUi.Raise(form.View.btnPrint, "Click")
            Assert.True(previewed)
        End Using
    End Sub

End Class
