''' <summary>
''' Checks the app's secondary forms: each opens with controls, the colour buttons show the colours
''' held in AppDefaults, the stylesheet setup writes a working XSL file or reports a failure and
''' keeps the old file, and reset restores the grid options. Each form is shown and TestUi.Pump runs
''' before the asserts. Some tests set AppDefaults values, and later tests see those values.
''' </summary>
Public Class FormsTests

    <Fact>
    Public Sub EachFormOpensWithItsPlaceholderResources()
        ' Kept in a variable so the loop can pick this form out by reference.
        Dim advance As New frmAdFenlaRenAdvance
        For Each f As Form In New Form() {New frmAd, advance, New frmDGVOptions, New frmOptions, New frmRegister, New frmUTFConvert, New frmXSLSetup}
            f.Show()
            TestUi.Pump()
            Assert.True(f.Visible, f.Name)
            Assert.NotEqual(0, f.Controls.Count)
            ' Only this form's text box content is checked.
            If f Is advance Then Assert.StartsWith("- It allows", advance.TextBox1.Text)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub OptionFormsShowTheColoursTheSettingsHold()
        Using grid As New frmDGVOptions, xsl As New frmXSLSetup
            grid.Show()
            xsl.Show()
            TestUi.Pump()
            ' Colours are compared as ARGB integers, since Color equality also compares names.
            Assert.Equal(-2894893, grid.btnAltBackColor.BackColor.ToArgb)
            Assert.Equal(Color.LightBlue.ToArgb, xsl.pnlTitleBClr.BackColor.ToArgb)
            ' VB reads this eight-digit hex literal as a negative Integer, the same form ToArgb
            ' returns.
            Assert.Equal(&HFFE9E9E9, xsl.pnlOddBClr.BackColor.ToArgb)
        End Using
    End Sub

    ''' <summary>
    ''' Saves the stylesheet for xml's data through the save dialog's OK, answering any message box,
    ''' and returns the message shown or Nothing.
    ''' </summary>
    Private Shared Function SaveStylesheet(ByVal xsl As frmXSLSetup, ByVal xml As String, ByVal file As String) As String
        ' Cleared first so that a call with xml Nothing carries no data from an earlier call; that
        ' is the failing case.
        xsl.DBDataSet = Nothing
        If xml IsNot Nothing Then
            xsl.DBDataSet = New DataSet
            xsl.DBDataSet.ReadXml(New StringReader(xml))
        End If
        ' The file name is put into the dialog directly, so the dialog is never shown.
        xsl.dlgSave.FileName = file
        Dim shown As String = Nothing
        Dim wait As Timer = TestUi.AnswerDialog("MessageBoxForm", Sub(f)
                                                                     shown = f.Text
                                                                     f.Close()
                                                                 End Sub)
        ' Calls the dialog's protected OnFileOk, which raises FileOk and runs the form's save
        ' handling as if OK had been pressed.
        TestUi.Invoke(xsl.dlgSave, "OnFileOk", New System.ComponentModel.CancelEventArgs)
        wait.Dispose()
        ' Stays Nothing when no message box appeared, which the tests treat as success.
        Return shown
    End Function

    <Fact>
    Public Sub XslSetupSavesTheStylesheetOfTheData()
        Dim file As String = TestFiles.Write("grid.xsl", "old stylesheet")
        ' Matches the root element of the first data set saved below.
        AppDefaults.RootElementName = "shop"
        Using xsl As New frmXSLSetup
            ' A second root table after a child table heads its rows with its own columns.
            Assert.Null(SaveStylesheet(xsl, "<shop><order><line><q>1</q></line></order><customer><name>Ann</name></customer></shop>", file))
            Dim text As String = IO.File.ReadAllText(file)
            ' The pattern allows whitespace between tags, so only the structure of the header row
            ' is checked.
            Assert.Matches("position\(\) = 2"">\s*<tr>\s*<td[^>]*>\s*name\s*</td>", text)
            Dim page As New StringWriter
            Dim transform As New System.Xml.Xsl.XslCompiledTransform
            ' Compiling and running the stylesheet on data with only the first table, and finding
            ' 7 in a cell, shows that it is valid XSL and reaches the nested value.
            transform.Load(file)
            transform.Transform(New XmlTextReader(New StringReader("<shop><order><line><q>7</q></line></order></shop>")), Nothing, page)
            Assert.Matches("<td[^>]*>\s*7\s*</td>", page.ToString)
            Assert.Equal(file, xsl.XSLfileName)
            ' An element nested in itself is written once, not without end.
            Assert.Null(SaveStylesheet(xsl, "<r><a><n>1</n><a><n>3</n></a></a><z>1</z></r>", file))
            ' The nested element's column appears as a plain select of n.
            Assert.Contains("select=""n""", IO.File.ReadAllText(file))
            ' A failing stylesheet or file is told, and the old file stays.
            Assert.NotNull(SaveStylesheet(xsl, Nothing, file))
            Assert.Contains("select=""n""", IO.File.ReadAllText(file))
            ' A path beneath an existing file cannot be created, so the save fails and XSLfileName
            ' keeps the last good name.
            Assert.NotNull(SaveStylesheet(xsl, "<shop><name>Ann</name></shop>", Path.Combine(file, "grid.xsl")))
            Assert.Equal(file, xsl.XSLfileName)
        End Using
    End Sub

    <Fact>
    Public Sub GridOptionsResetRestoresTheAlternateRowColour()
        ' Non-default values, so that reset has something to restore.
        AppDefaults.GridAlternatingBackColor = CStr(Color.Red.ToArgb)
        AppDefaults.UseAlternatingRowColor = False
        Using grid As New frmDGVOptions
            grid.Show()
            TestUi.Pump()
            Assert.False(grid.chbAlter.Checked)
            TestUi.Raise(grid.btnReset, "Click")
            Assert.Equal(-2894893, grid.btnAltBackColor.BackColor.ToArgb)
            Assert.True(grid.chbAlter.Checked AndAlso grid.btnAltBackColor.Enabled)
            Assert.Equal("-2894893", AppDefaults.GridAlternatingBackColor)
            Assert.True(AppDefaults.UseAlternatingRowColor)
        End Using
    End Sub

End Class
