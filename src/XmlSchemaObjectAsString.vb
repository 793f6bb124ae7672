Namespace FenlaRen

''' <summary>
''' Locates one tag or comment in the rtbMain text by Start, Length and FirstStringLength, which
''' Delete, Copy and Paste read as 1-based Mid positions.
''' </summary>
Public Class XmlSchemaObjectAsString
    Public Start As Integer
    Public Length As Integer
    Public FirstStringLength As Integer
    Public TagName As String
    'Ìîæåò ïðèíèìàòü äâà çíà÷åííèÿ:
    '1 - êîììåíòàðèé
    '2 - Òåã
    Public TagType As Integer
    Dim UseAG As Boolean
    Dim rtbMain As RichTextBox


    Sub ValidationCO(ByVal sender As Object, ByVal args As System.Xml.Schema.ValidationEventArgs)

    End Sub

    Sub Highlight(Optional ByVal FirstOnly As Boolean = True)
        Try
            rtbMain.SelectionStart = Start
            rtbMain.SelectionLength = IIf(FirstOnly, FirstStringLength, Length)
            rtbMain.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Function Delete() As String
        Try

            ' Nothing is removed and an empty string comes back unless Length and Start are both
            ' positive.
            If Length > 0 And Start > 0 Then
                Dim ds As String
                ds = Mid(rtbMain.Text, Start, Length)
                rtbMain.SelectionStart = Start
                rtbMain.SelectionLength = Length
                ' With Start = 5 and Length = 3 this keeps characters 1 to 4 and everything from 8
                ' on.
                rtbMain.Text = Mid(rtbMain.Text, 1, Start - 1) & Mid(rtbMain.Text, Start + Length)
                rtbMain.Refresh()
                Delete = ds
            Else
                Delete = ""
            End If
        Catch ex As Exception
            Delete = ""
        End Try
    End Function

    Function Copy() As String
        If Length > 0 Then
            Copy = Mid(rtbMain.Text, Start, Length)
        Else
            Copy = ""
        End If
    End Function

    Function Paste(ByVal PasteStr As String, ByVal strtype As String) As Boolean
        Try
            ' An empty element or empty PasteStr returns False without touching the text.
            If Length > 0 And Len(PasteStr) > 0 Then
                'Ïðîâåðÿåì, ìîæíî ëè ïåðåäàòü äàííûé óçåë ñþäà!
                '0 - ñîõðàíèòü
                '1 - Ïîäñòàâèòü ïåðåä òåãîì êîíåö òåãà ê êîòîðîìó ïðèíàäëåæèò è
                'òåã
                '2 - Çàìåíèòü



                If TagType = 1 Then
                    'Ïîïûòàéñÿ ïîäîáðàòü!
                    Dim DlgMsg As frmPasteMsg
                    DlgMsg = New frmPasteMsg

                    With New frmPasteMsg
                        .Text = strtype & " Element"
                        .Label1.Text = "Select one:" & vbCrLf & strtype & " - Save the element without changes." & vbCrLf & "Insert in tag - Insert the element in the current element."
                        .Button1.Text = "&Insert in Tag"
                        .Button2.Text = "&Save"


                        .ShowDialog()
                        .Dispose()
                        If .Result = 1 Then
                            'Âñòàâëÿåì â ýëåìåíò!
                            rtbMain.Text = Mid(rtbMain.Text, 1, Start + FirstStringLength - 1) & PasteStr & Mid(rtbMain.Text, Start + FirstStringLength)
                        ElseIf .Result = 2 Then
                            'Âñòàâëÿåì êàê ïðîñòî òåêñò, ó÷èòûâàÿ òîëüêî êîììåíòàðèè>
                            Dim i% = InStrRev(Mid(rtbMain.Text, Start, Length), "</")
                            If i = 0 Then
                                Paste = False
                                Exit Function
                            End If
                            rtbMain.Text = Mid(rtbMain.Text, 1, Start + i - 2) & PasteStr & Mid(rtbMain.Text, Start + i - 1)
                        ' Result 3 leaves without setting Paste, so the function returns the
                        ' Boolean default, False, and the text is unchanged.
                        ElseIf .Result = 3 Then
                            'Îòìåíà...
                            Exit Function
                        End If
                    End With


                Else
                    Dim i% = InStrRev(Mid(rtbMain.Text, Start, FirstStringLength), "<")
                    If i = 0 Then
                        Paste = False
                        Exit Function
                    End If
                    rtbMain.Text = Mid(rtbMain.Text, 1, Start + i - 1) & ">" & PasteStr & "</" & TagName & ">" & Mid(rtbMain.Text, Start + FirstStringLength)
                End If
                Paste = True
            Else
                Paste = False
            End If
        Catch ex As Exception
            Paste = False
        End Try
    End Function

End Class

End Namespace
