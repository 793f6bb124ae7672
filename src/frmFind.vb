Namespace FenlaRen
Public Class frmFind
    Private Shared efFindList As New ArrayList()
    Dim imageResources As New ImagingVariables
    Public Result As Boolean
    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles MyBase.Load
        Try
            ' Passing an empty string only rebuilds both drop-down lists from the stored history;
            ' nothing is added.
            UpdateFindList("")
            UpdateReplList("")

            cbxFind.Text = AppDefaults.ExportFolder
            cbxReplace.Text = AppDefaults.BackupFolder
            chbMatch.Checked = AppDefaults.ShowStatusBar
            chbUp.Checked = AppDefaults.AutoSave

            Me.Top = AppDefaults.MinWidth
            Me.Left = AppDefaults.MinHeight

            ' In "Find" mode the replace row is hidden and the dialog is sized to end 7 pixels
            ' below the last visible button, plus the caption and both 3D borders. btnReplace gets
            ' an image and serves to expand the dialog.
            If Text = "Find" Then
                Height = btnReplaceAll.Top + btnReplaceAll.Height + 7 + SystemInformation.CaptionHeight + SystemInformation.Border3DSize.Height * 2
                Label2.Visible = False
                cbxReplace.Visible = False
                btnReplace.Image = imageResources.StringImage(imageResources.ReplGif)
                btnReplaceAll.Visible = False
                btnClose.Top = btnReplace.Top + btnReplace.Height + 7
            Else
                Height = btnClose.Top + btnClose.Height + 7 + SystemInformation.CaptionHeight + SystemInformation.Border3DSize.Height * 2
            End If
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                 Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' In "Find" mode this only switches the dialog to "Replace" mode and grows it by one button
    ''' row; in "Replace" mode it performs the replace.
    ''' </summary>
    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnReplace.Click
        Try
            If Text = "Find" Then
                Text = "Replace"
                Height = btnClose.Top + (btnClose.Height + 7) * 2 + SystemInformation.CaptionHeight _
                       + SystemInformation.Border3DSize.Height * 2
                Label2.Visible = True
                btnReplace.Image = Nothing
                cbxReplace.Visible = True
                btnReplaceAll.Visible = True
                btnReplaceAll.Top = btnReplace.Top + btnReplace.Height + 7
                btnClose.Top = btnReplace.Top + (btnReplace.Height + 7) * 2
            Else
                ' RecentFileCount records the chosen action: 0 for find, 1 for replace, 2 for
                ' replace all.
                AppDefaults.RecentFileCount = 1
                ' The previous term goes into the history only when the user changed it, and
                ' ConfirmExit is reset only then.
                If AppDefaults.ExportFolder <> cbxFind.Text Then
                    UpdateFindList(AppDefaults.ExportFolder)
                    AppDefaults.ConfirmExit = False
                End If
                AppDefaults.ExportFolder = cbxFind.Text
                If AppDefaults.BackupFolder <> cbxReplace.Text Then UpdateReplList(AppDefaults.BackupFolder)
                AppDefaults.BackupFolder = cbxReplace.Text
                ' Top is stored in MinWidth and Left in MinHeight; frmFind_Load reads them back
                ' the same way, so the two must stay paired.
                AppDefaults.MinWidth = Me.Top
                AppDefaults.MinHeight = Me.Left
                Result = False
                ' An empty find term leaves the dialog open with Result False; the caller should
                ' act only when Result is True.
                If AppDefaults.ExportFolder <> String.Empty Then
                    Result = True
                    Me.Close()
                End If
                ' This runs whether or not the dialog closed.
                AppDefaults.ShowToolbar = True
            End If
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnReplaceAll.Click
        Try
            AppDefaults.RecentFileCount = 2
            If AppDefaults.ExportFolder <> cbxFind.Text Then
                UpdateFindList(AppDefaults.ExportFolder)
                AppDefaults.ConfirmExit = False
            End If
            AppDefaults.ExportFolder = cbxFind.Text
            If AppDefaults.BackupFolder <> cbxReplace.Text Then UpdateReplList(AppDefaults.BackupFolder)
            AppDefaults.BackupFolder = cbxReplace.Text
            AppDefaults.MinWidth = Me.Top
            AppDefaults.MinHeight = Me.Left
            Result = False
            If AppDefaults.ExportFolder <> String.Empty Then
                Result = True
                Me.Close()
            End If
            AppDefaults.ShowToolbar = True
        Catch e1 As Exception
        End Try
    End Sub
    Public Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles btnFind.Click
        Try
            AppDefaults.RecentFileCount = 0
            If AppDefaults.ExportFolder <> cbxFind.Text Then
                UpdateFindList(AppDefaults.ExportFolder)
                AppDefaults.ConfirmExit = False
            End If
            AppDefaults.ExportFolder = cbxFind.Text
            AppDefaults.MinWidth = Me.Top
            AppDefaults.MinHeight = Me.Left
            Result = False
            If AppDefaults.ExportFolder <> String.Empty Then
                Result = True
                Me.Close()
            End If
            AppDefaults.ShowToolbar = True
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub cbxFind_KeyDown(ByVal sender As Object, ByVal e As _
                KeyEventArgs) Handles cbxFind.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then btnFind.PerformClick()
            If e.KeyCode = Keys.Escape Then btnClose.PerformClick()
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub cbxReplace_KeyDown(ByVal sender As Object, ByVal e As _
               KeyEventArgs) Handles cbxReplace.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then btnReplace.PerformClick()
            If e.KeyCode = Keys.Escape Then btnClose.PerformClick()
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub chbMatch_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbMatch.CheckStateChanged
        AppDefaults.ShowStatusBar = chbMatch.Checked
    End Sub
    Private Sub chbUp_CheckStateChanged(ByVal sender As Object, _
               ByVal e As System.EventArgs) Handles chbUp.CheckStateChanged
        AppDefaults.AutoSave = chbUp.Checked
    End Sub
    ''' <summary>
    ''' The history is one string in which every entry is followed by the three-character separator
    ''' " ^" &amp; Chr(28). A new term is prepended only if it is not already present.
    ''' </summary>
    Private Function UpdateFindList(Optional ByVal Text As String = "") As Object
        Try
            Dim Exist As Boolean = False
            Dim IndexExist As Integer
            Dim c As Integer
            If Text <> String.Empty Then
                Exist = InStr(" ^" & Chr(28) & AppDefaults.LastFilePath, " ^" & Chr(28) & Text & " ^" & Chr(28)) > 0
                If Not Exist Then
                    AppDefaults.LastFilePath = Text & " ^" & Chr(28) & AppDefaults.LastFilePath
                    IndexExist = -2
                    c = 1
                    ' Walks the separators, stopping after fifteen; if that many exist, the string
                    ' is cut there so the oldest terms drop off.
                    Do While True
                        IndexExist = InStr(IndexExist + 3, AppDefaults.LastFilePath, " ^" & Chr(28))
                        c += 1
                        If IndexExist = 0 Or c > 15 Then Exit Do
                    Loop
                    If IndexExist > 0 And c = 16 Then AppDefaults.LastFilePath = Mid(AppDefaults.LastFilePath, 1, IndexExist + 2)
                End If
            End If
            cbxFind.Items.Clear()
            cbxFind.BeginUpdate()
            ' Starting at -2 makes the first search begin at 1. Each item is the text before the
            ' next separator, and the next search skips its three characters. For "abc ^" &
            ' Chr(28) & "de ^" & Chr(28), items are "abc" (1 to 3) and "de" (7 to 8); the search
            ' from 12 finds nothing.
            IndexExist = -2
            Do While True
                c = IndexExist + 3
                IndexExist = InStr(c, AppDefaults.LastFilePath, " ^" & Chr(28))
                If IndexExist = 0 Then Exit Do
                cbxFind.Items.Add(Mid(AppDefaults.LastFilePath, c, IndexExist - c))
            Loop
            cbxFind.EndUpdate()
        Catch e1 As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same scheme as UpdateFindList, applied to LastFolder and cbxReplace.
    ''' </summary>
    Private Function UpdateReplList(Optional ByVal Text As String = "") As Object
        Try
            Dim Exist As Boolean = False
            Dim IndexExist As Integer
            Dim c As Integer
            If Text <> String.Empty Then
                Exist = InStr(" ^" & Chr(28) & AppDefaults.LastFolder, " ^" & Chr(28) & Text & " ^" & Chr(28)) > 0
                If Not Exist Then
                    AppDefaults.LastFolder = Text & " ^" & Chr(28) & AppDefaults.LastFolder
                    IndexExist = -2
                    c = 1
                    Do While True
                        IndexExist = InStr(IndexExist + 3, AppDefaults.LastFolder, " ^" & Chr(28))
                        c += 1
                        If IndexExist = 0 Or c > 15 Then Exit Do
                    Loop
                    If IndexExist > 0 And c = 16 Then AppDefaults.LastFolder = Mid(AppDefaults.LastFolder, 1, IndexExist + 2)
                End If
            End If
            cbxReplace.Items.Clear()
            cbxReplace.BeginUpdate()
            IndexExist = -2
            Do While True
                c = IndexExist + 3
                IndexExist = InStr(c, AppDefaults.LastFolder, " ^" & Chr(28))
                If IndexExist = 0 Then Exit Do
                cbxReplace.Items.Add(Mid(AppDefaults.LastFolder, c, IndexExist - c))
            Loop
            cbxReplace.EndUpdate()
        Catch e1 As Exception
        End Try
    End Function
End Class
End Namespace
