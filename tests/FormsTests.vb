Public Class FormsTests

    <Fact>
    Public Sub EachFormOpensWithItsPlaceholderResources()
        Dim advance As New frmAdFenlaRenAdvance
        For Each f As Form In New Form() {New frmAd, advance, New frmDGVOptions, New frmOptions, New frmRegister, New frmUTFConvert, New frmXSLSetup}
            f.Show()
            TestUi.Pump()
            Assert.True(f.Visible, f.Name)
            Assert.NotEqual(0, f.Controls.Count)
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
            Assert.Equal(-2894893, grid.btnAltBackColor.BackColor.ToArgb)
            Assert.Equal(Color.LightBlue.ToArgb, xsl.pnlTitleBClr.BackColor.ToArgb)
            Assert.Equal(&HFFE9E9E9, xsl.pnlOddBClr.BackColor.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub GridOptionsResetRestoresTheAlternateRowColour()
        AppDefaults.HeaderBackColor = CStr(Color.Red.ToArgb)
        AppDefaults.ShowGridLines = False
        Using grid As New frmDGVOptions
            grid.Show()
            TestUi.Pump()
            Assert.False(grid.chbAlter.Checked)
            TestUi.Raise(grid.btnReset, "Click")
            Assert.Equal(-2894893, grid.btnAltBackColor.BackColor.ToArgb)
            Assert.True(grid.chbAlter.Checked AndAlso grid.btnAltBackColor.Enabled)
            Assert.Equal("-2894893", AppDefaults.HeaderBackColor)
            Assert.True(AppDefaults.ShowGridLines)
        End Using
    End Sub

End Class
