' Options dialog that loads the schema-tree setting and four page-hiding settings from AppDefaults
' into check boxes and keeps at least one page visible while the user edits them. On OK it writes
' the boxes back to AppDefaults. The shared check handler enforces the one-visible-page rule by
' disabling the only box still unchecked. Load runs that handler once after filling the boxes.
#Region "Imports"

Imports System.Windows
Imports System.Drawing
Imports System.Windows.Forms

#End Region

Namespace FenlaRen
Public Class frmOptions

#Region "form declarations"

    ''' <summary>
    ''' Filled from AppDefaults.HideSchemaTree at load; nothing in this form writes it afterwards.
    ''' </summary>
    Public ShowSchemaTree As Boolean
    ''' <summary>
    ''' Stays False unless OK finds that at least one of the four page settings differs from its
    ''' stored value.
    ''' </summary>
    Public PagesChanged As Boolean

#End Region


#Region "Procedures"

    Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The schema tree box is stored in HideSchemaTree. The page boxes are stored in HideViewPage,
        ' HideScriptPage, HideTreePage and HideGridPage.
        Me.cbxNeverShow.Checked = AppDefaults.HideSchemaTree
        Me.ShowSchemaTree = AppDefaults.HideSchemaTree

        Me.cbxHideView.Checked = AppDefaults.HideViewPage
        Me.cbxHideScript.Checked = AppDefaults.HideScriptPage
        Me.cbxHideTree.Checked = AppDefaults.HideTreePage
        Me.cbxHideGrid.Checked = AppDefaults.HideGridPage

        ' Setting Checked raises CheckedChanged only when a value actually changes, so an explicit
        ' call is needed to apply the rule when the stored values match the designer defaults.
        Call cbxHide_CheckedChanged()

        ' When all four pages are stored as hidden, the handler disables nothing because the count
        ' is 4, not 3. This block instead forces the view page visible and locks its box.
        If AppDefaults.HideViewPage = True And AppDefaults.HideScriptPage = True And AppDefaults.HideTreePage = True And AppDefaults.HideGridPage = True Then
            AppDefaults.HideViewPage = False
            Me.cbxHideView.Checked = False
            Me.cbxHideView.Enabled = False
        End If
    End Sub

#Region "Buttons"

#Region "Cancel dialog"

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region


#Region "Confirm dialog"

    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click

        AppDefaults.HideSchemaTree = cbxNeverShow.Checked

        ' This comparison must run before the assignments below, which overwrite the stored values
        ' it reads.
        If AppDefaults.HideViewPage = cbxHideView.Checked And AppDefaults.HideScriptPage = cbxHideScript.Checked And _
        AppDefaults.HideTreePage = cbxHideTree.Checked And AppDefaults.HideGridPage = cbxHideGrid.Checked Then
        Else
            Me.PagesChanged = True
        End If

        AppDefaults.HideViewPage = cbxHideView.Checked
        AppDefaults.HideScriptPage = cbxHideScript.Checked
        AppDefaults.HideTreePage = cbxHideTree.Checked
        AppDefaults.HideGridPage = cbxHideGrid.Checked

        Me.Close()

    End Sub

#End Region


#Region "Open in HELP dialog"

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        Dim Help As New HelpSystem
        Help.Activate("")
    End Sub

#End Region

#End Region

#Region "Other procedures"

    ''' <summary>
    ''' Counts the checked page boxes and, when exactly three are checked, disables the remaining
    ''' unchecked one so the user cannot hide every page.
    ''' </summary>
    Private Sub cbxHide_CheckedChanged() Handles cbxHideView.CheckedChanged, cbxHideScript.CheckedChanged, cbxHideTree.CheckedChanged, cbxHideGrid.CheckedChanged
        Dim intAccum As Integer = 0

        Try
            ' All boxes are re-enabled first, so unchecking any box unlocks the one disabled
            ' earlier.
            Me.cbxHideView.Enabled = True
            Me.cbxHideScript.Enabled = True
            Me.cbxHideTree.Enabled = True
            Me.cbxHideGrid.Enabled = True

            intAccum = intAccum + IIf(Me.cbxHideView.Checked, 1, 0)
            intAccum = intAccum + IIf(Me.cbxHideScript.Checked, 1, 0)
            intAccum = intAccum + IIf(Me.cbxHideTree.Checked, 1, 0)
            intAccum = intAccum + IIf(Me.cbxHideGrid.Checked, 1, 0)

            ' Example: with View, Script and Tree checked, the count is 3, the first three tests
            ' fail, and the Grid box is disabled.
            If intAccum = 3 Then
                If Me.cbxHideView.Checked = False Then
                    Me.cbxHideView.Enabled = False
                    Exit Sub
                End If

                If Me.cbxHideScript.Checked = False Then
                    Me.cbxHideScript.Enabled = False
                    Exit Sub
                End If

                If Me.cbxHideTree.Checked = False Then
                    Me.cbxHideTree.Enabled = False
                    Exit Sub
                End If

                If Me.cbxHideGrid.Checked = False Then
                    Me.cbxHideGrid.Enabled = False
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
