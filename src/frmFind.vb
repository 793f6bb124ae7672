' A find-and-replace dialog whose caption chooses between a compact Find layout and a full Replace
' layout, and which keeps its state in AppDefaults rather than in the form. Loading restores the
' last terms, options, position and both history drop-downs. Each action button records
' FindAction, pushes a changed previous term into its history, saves the current terms and
' position, and closes with Result True only when the find text is non-empty. UpdateFindList and
' UpdateReplList share one string format: newest entry first, each entry followed by a
' three-character separator, at most fifteen entries.
Namespace FenlaRen
Public Class frmFind
    Private Shared efFindList As New ArrayList()
    Dim imageResources As New ImagingVariables
    ''' <summary>
    ''' Each action button sets this to False, then to True just before closing with a non-empty
    ''' find text; closing any other way leaves its earlier value.
    ''' </summary>
    Public Result As Boolean
    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles MyBase.Load
        Try
            ' Called with an empty string, these only rebuild the drop-down items from the stored
            ' histories and add nothing.
            UpdateFindList("")
            UpdateReplList("")

            cbxFind.Text = AppDefaults.FindText
            cbxReplace.Text = AppDefaults.ReplaceText
            chbMatch.Checked = AppDefaults.FindMatchCase
            chbUp.Checked = AppDefaults.FindUpward

            Me.Top = AppDefaults.FindDialogTop
            Me.Left = AppDefaults.FindDialogLeft

            ' The caption alone picks the layout: "Find" hides the replace row and Replace All,
            ' and any other caption keeps the full Replace layout.
            If Text = "Find" Then
                ' In Find mode the form ends where Replace All would sit, because Close is moved
                ' up into that slot; 7 pixels is the gap kept between rows and below the last
                ' button.
                Height = btnReplaceAll.Top + btnReplaceAll.Height + 7 + SystemInformation.CaptionHeight + SystemInformation.Border3DSize.Height * 2
                Label2.Visible = False
                cbxReplace.Visible = False
                ' In Find mode the Replace button shows an image and acts as the switch to Replace
                ' mode; btnReplace_Click clears the image again.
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
    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnReplace.Click
        Try
            ' The first click only widens a Find dialog into Replace mode; a later click performs
            ' the replace.
            If Text = "Find" Then
                Text = "Replace"
                ' Height is computed before btnClose moves, so it adds two rows to the Find-mode
                ' Close position. For example, with btnReplace at Top 40 and buttons 23 high, a
                ' row is 30, Close sits at 70 and the height is 130 plus the frame. That is the
                ' new Close top of 100, plus 23, plus 7, which matches frmFind_Load's Replace
                ' layout.
                Height = btnClose.Top + (btnClose.Height + 7) * 2 + SystemInformation.CaptionHeight _
                       + SystemInformation.Border3DSize.Height * 2
                Label2.Visible = True
                btnReplace.Image = Nothing
                cbxReplace.Visible = True
                btnReplaceAll.Visible = True
                btnReplaceAll.Top = btnReplace.Top + btnReplace.Height + 7
                btnClose.Top = btnReplace.Top + (btnReplace.Height + 7) * 2
            Else
                ' FindAction records the chosen action: 0 for find, 1 for replace, 2 for
                ' replace all.
                AppDefaults.FindAction = 1
                ' The previous term goes into the history only when the user changed it, and
                ' FindHighlighted is reset only then.
                If AppDefaults.FindText <> cbxFind.Text Then
                    ' The history receives the term being superseded, not the new one; the new
                    ' term waits in FindText until it is replaced in turn.
                    UpdateFindList(AppDefaults.FindText)
                    AppDefaults.FindHighlighted = False
                End If
                AppDefaults.FindText = cbxFind.Text
                If AppDefaults.ReplaceText <> cbxReplace.Text Then UpdateReplList(AppDefaults.ReplaceText)
                AppDefaults.ReplaceText = cbxReplace.Text
                ' Top is stored in FindDialogTop and Left in FindDialogLeft; frmFind_Load reads them back
                ' the same way, so the two must stay paired.
                AppDefaults.FindDialogTop = Me.Top
                AppDefaults.FindDialogLeft = Me.Left
                Result = False
                ' Close does not end this handler, so FindDialogUsed is still set afterwards; with
                ' an empty find text the dialog stays open with Result False.
                If AppDefaults.FindText <> String.Empty Then
                    Result = True
                    Me.Close()
                End If
                AppDefaults.FindDialogUsed = True
            End If
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnReplaceAll.Click
        Try
            ' Same sequence as the Replace branch of btnReplace_Click, with action 2.
            AppDefaults.FindAction = 2
            If AppDefaults.FindText <> cbxFind.Text Then
                UpdateFindList(AppDefaults.FindText)
                AppDefaults.FindHighlighted = False
            End If
            AppDefaults.FindText = cbxFind.Text
            If AppDefaults.ReplaceText <> cbxReplace.Text Then UpdateReplList(AppDefaults.ReplaceText)
            AppDefaults.ReplaceText = cbxReplace.Text
            AppDefaults.FindDialogTop = Me.Top
            AppDefaults.FindDialogLeft = Me.Left
            Result = False
            If AppDefaults.FindText <> String.Empty Then
                Result = True
                Me.Close()
            End If
            AppDefaults.FindDialogUsed = True
        Catch e1 As Exception
        End Try
    End Sub
    Public Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles btnFind.Click
        Try
            ' Find touches only the find term; the replace text and its history are left as they
            ' were.
            AppDefaults.FindAction = 0
            If AppDefaults.FindText <> cbxFind.Text Then
                UpdateFindList(AppDefaults.FindText)
                AppDefaults.FindHighlighted = False
            End If
            AppDefaults.FindText = cbxFind.Text
            AppDefaults.FindDialogTop = Me.Top
            AppDefaults.FindDialogLeft = Me.Left
            Result = False
            If AppDefaults.FindText <> String.Empty Then
                Result = True
                Me.Close()
            End If
            AppDefaults.FindDialogUsed = True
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
            ' Enter here goes through btnReplace_Click, so it performs the replace action.
            If e.KeyCode = Keys.Enter Then btnReplace.PerformClick()
            If e.KeyCode = Keys.Escape Then btnClose.PerformClick()
        Catch e1 As Exception
        End Try
    End Sub
    Private Sub chbMatch_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbMatch.CheckStateChanged
        ' Options are written to AppDefaults as soon as they change, unlike the text fields, which
        ' only the action buttons save. Setting them in frmFind_Load also fires this with the
        ' stored value.
        AppDefaults.FindMatchCase = chbMatch.Checked
    End Sub
    Private Sub chbUp_CheckStateChanged(ByVal sender As Object, _
               ByVal e As System.EventArgs) Handles chbUp.CheckStateChanged
        AppDefaults.FindUpward = chbUp.Checked
    End Sub
    ''' <summary>
    ''' Adds Text to the front of FindHistory unless it is empty or already an entry, trims the
    ''' history to fifteen entries, then rebuilds cbxFind's items from it.
    ''' </summary>
    Private Function UpdateFindList(Optional ByVal Text As String = "") As Object
        Try
            Dim Exist As Boolean = False
            Dim IndexExist As Integer
            Dim c As Integer
            If Text <> String.Empty Then
                ' Prefixing the separator makes the search match whole entries only, including the
                ' first; "ab" matches an entry "ab" but not the tail of "xab".
                Exist = InStr(" ^" & Chr(28) & AppDefaults.FindHistory, " ^" & Chr(28) & Text & " ^" & Chr(28)) > 0
                If Not Exist Then
                    AppDefaults.FindHistory = Text & " ^" & Chr(28) & AppDefaults.FindHistory
                    ' Starting at -2 makes the first search begin at position 1, since each search
                    ' resumes three characters past the previous separator.
                    IndexExist = -2
                    c = 1
                    Do While True
                        IndexExist = InStr(IndexExist + 3, AppDefaults.FindHistory, " ^" & Chr(28))
                        c += 1
                        ' c reaches 16 exactly when the fifteenth separator has been found, so the
                        ' cut below keeps fifteen entries.
                        If IndexExist = 0 Or c > 15 Then Exit Do
                    Loop
                    ' IndexExist + 2 is the last character of the fifteenth separator, so
                    ' everything after the fifteenth entry is dropped while that entry keeps its
                    ' separator.
                    If IndexExist > 0 And c = 16 Then AppDefaults.FindHistory = Mid(AppDefaults.FindHistory, 1, IndexExist + 2)
                End If
            End If
            cbxFind.Items.Clear()
            cbxFind.BeginUpdate()
            IndexExist = -2
            Do While True
                ' Each entry runs from c to the character before the next separator. For "ab",
                ' separator, "cd", separator: c=1 finds the separator at 3 and gives "ab", then
                ' c=6 finds it at 8 and gives "cd", and the search from 11 returns 0.
                c = IndexExist + 3
                IndexExist = InStr(c, AppDefaults.FindHistory, " ^" & Chr(28))
                ' Text after the last separator is never listed, so every entry must end with a
                ' separator.
                If IndexExist = 0 Then Exit Do
                cbxFind.Items.Add(Mid(AppDefaults.FindHistory, c, IndexExist - c))
            Loop
            cbxFind.EndUpdate()
        Catch e1 As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same scheme as UpdateFindList, applied to ReplaceHistory and cbxReplace.
    ''' </summary>
    Private Function UpdateReplList(Optional ByVal Text As String = "") As Object
        Try
            Dim Exist As Boolean = False
            Dim IndexExist As Integer
            Dim c As Integer
            If Text <> String.Empty Then
                Exist = InStr(" ^" & Chr(28) & AppDefaults.ReplaceHistory, " ^" & Chr(28) & Text & " ^" & Chr(28)) > 0
                If Not Exist Then
                    AppDefaults.ReplaceHistory = Text & " ^" & Chr(28) & AppDefaults.ReplaceHistory
                    IndexExist = -2
                    c = 1
                    Do While True
                        IndexExist = InStr(IndexExist + 3, AppDefaults.ReplaceHistory, " ^" & Chr(28))
                        c += 1
                        If IndexExist = 0 Or c > 15 Then Exit Do
                    Loop
                    If IndexExist > 0 And c = 16 Then AppDefaults.ReplaceHistory = Mid(AppDefaults.ReplaceHistory, 1, IndexExist + 2)
                End If
            End If
            cbxReplace.Items.Clear()
            cbxReplace.BeginUpdate()
            IndexExist = -2
            Do While True
                c = IndexExist + 3
                IndexExist = InStr(c, AppDefaults.ReplaceHistory, " ^" & Chr(28))
                If IndexExist = 0 Then Exit Do
                cbxReplace.Items.Add(Mid(AppDefaults.ReplaceHistory, c, IndexExist - c))
            Loop
            cbxReplace.EndUpdate()
        Catch e1 As Exception
        End Try
    End Function
End Class
End Namespace
