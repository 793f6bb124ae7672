<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensTheCommandLineFile()
        Dim path As String = TestFiles.Write("start.xml", "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<shelf><book><title>Alpha</title></book><book><title>Beta</title></book></shelf>")
        AppDefaults.SearchText = path & " "
        Using form As New MainForm
            form.Show()
            Application.DoEvents()
            Assert.Equal("start.xml - FenlaRen", form.Text)
            Assert.Equal("Form1", form.Name)
            Assert.Contains("<title>Beta</title>", form.View.rchTextBox.Text)
            Assert.True(Directory.Exists(AppDefaults.UserDataFolder))
        End Using
        AppDefaults.SearchText = ""
    End Sub

End Class
