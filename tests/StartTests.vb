<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    Friend Shared Function Start(ByVal commandLine As String) As MainForm
        ' The command-line file is set before the form is built so that loading the form opens it,
        ' and it is cleared afterwards so later forms start empty.
        AppDefaults.CommandLineFile = commandLine
        ' A program starts with no changed document to ask about.
        AppDefaults.DocumentChanged = False
        Dim form As New MainForm
        form.Show()
        ' Pump lets the Load and Shown work run before the test reads the form.
        TestUi.Pump()
        AppDefaults.CommandLineFile = ""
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
            ' Starting the program must create the user data folder if it is missing.
            Assert.True(Directory.Exists(AppDefaults.UserDataFolder))
        End Using
    End Sub

    <Fact>
    Public Sub ViewButtonsReachTheHost()
        Using form As MainForm = Start("")
            Assert.Equal("FenlaRen", form.Text)
            TestUi.Raise(form.View.NewXsdButton, "Click")
            ' A new schema is named New1 with the .xsd extension and gets a schema skeleton as its
            ' script.
            Assert.Equal("New1.xsd - FenlaRen", form.Text)
            Assert.Contains("xs:schema", form.View.rchTextBox.Text)
            TestUi.Raise(form.View.NewXmlButton, "Click")
            Assert.Equal("New1.xml - FenlaRen", form.Text)

            ' A new document asks where to save it; the script text is what gets written.
            Dim saved As String = Path.Combine(Path.GetTempPath(), "FenlaRenTests", "saved.xml")
            ' The old file is deleted first so that the check reads what this save wrote.
            System.IO.File.Delete(saved)
            form.View.rchTextBox.Text = form.View.rchTextBox.Text.Replace("<root>", "<root><item/>")
            ' ChooseFile answers the next file dialog with this path; the save and the open each
            ' need their own answer.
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

    ''' <summary>
    ''' A new document with a typed edit, which counts as changed.
    ''' </summary>
    Private Shared Function StartWithChangedNewDocument() As MainForm
        Dim form As MainForm = Start("")
        TestUi.Raise(form.View.NewXmlButton, "Click")
        form.View.rchTextBox.Text = form.View.rchTextBox.Text.Replace("<root>", "<root><item>pen</item>")
        ' Modified is set by hand as a typed edit would be, so a later New or Open asks whether to
        ' save.
        form.View.rchTextBox.Modified = True
        Return form
    End Function

    <Fact>
    Public Sub CancelledSaveKeepsTheChangedDocument()
        Using form As MainForm = StartWithChangedNewDocument()
            ' Yes starts a save, and cancelling its file dialog must abandon the New and keep the
            ' edited document and its title.
            TestUi.AnswerDialog("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
            TestUi.AnswerDialog("DialogForm", Sub(f) f.CancelButton.PerformClick())
            TestUi.Raise(form.View.NewXsdButton, "Click")
            Assert.Equal("New1.xml - FenlaRen", form.Text)
            Assert.Contains("<item>pen</item>", form.View.rchTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelledOpenKeepsTheDocumentChanged()
        Using form As MainForm = StartWithChangedNewDocument()
            ' The question to save, answered No, has to come after the cancelled Open.
            Dim opened As Boolean = False, askedAfterOpen As Boolean = False
            TestUi.AnswerDialog("DialogForm", Sub(f) f.CancelButton.PerformClick())
            TestUi.AnswerDialog("MessageBoxForm", Sub(f)
                                                      askedAfterOpen = opened
                                                      f.DialogResult = DialogResult.No
                                                  End Sub)
            TestUi.Raise(form.View.btnOpen, "Click")
            ' opened becomes True only after the Open click returns, so askedAfterOpen is True
            ' only if the save question came from the New click and not during the cancelled Open.
            opened = True
            TestUi.Raise(form.View.NewXmlButton, "Click")
            Assert.True(askedAfterOpen)
        End Using
    End Sub

    <Fact>
    Public Sub StartRecordsTheProgramPathWhereNoneIsRecorded()
        ' The value already recorded is read and removed, so the startup handler sees a machine
        ' with no recorded path.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\DrareRen\FenlaRen")
        Dim recorded As Object = key.GetValue("rootDir")
        key.DeleteValue("rootDir", False)
        key.Close()
        ' The application class is created through reflection, using its non-public constructor,
        ' and its Startup handler is called with an empty argument list.
        Dim app As Object = Activator.CreateInstance(GetType(MainForm).Assembly.GetType("My.MyApplication"), True)
        TestUi.Invoke(app, "MyApplication_Startup", Nothing, New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {})))
        key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\DrareRen\FenlaRen")
        Assert.Equal(Application.ExecutablePath, key.GetValue("rootDir"))
        ' The machine keeps what it had recorded.
        If recorded Is Nothing Then key.DeleteValue("rootDir") Else key.SetValue("rootDir", recorded)
        key.Close()
    End Sub

End Class
