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


    ''' <summary>
    ''' Finds the schema object's element in the box from its LineNumber and LinePosition; line 0
    ''' stands for the schema element itself. Start is the position of the line break before the
    ''' element when only indentation precedes it, else of the character before its "&lt;", so that
    ''' Delete and Copy take the element with its own line. FirstStringLength runs from Start
    ''' through the opening tag, Length through the end of the element. TagType is 1 for an element
    ''' with content and 2 for an empty element.
    ''' </summary>
    Sub New(ByVal obj As System.Xml.Schema.XmlSchemaObject, ByVal rtb As RichTextBox)
        rtbMain = rtb
        Dim text As String = rtb.Text
        Dim tagStart As Integer
        If obj.LineNumber < 1 Then
            tagStart = System.Text.RegularExpressions.Regex.Match(text, "<[^?!]").Index + 1
        Else
            Dim lineStart As Integer = 1
            For i As Integer = 2 To obj.LineNumber
                lineStart = InStr(lineStart, text, vbLf) + 1
                If lineStart = 1 Then Exit Sub
            Next
            tagStart = InStrRev(text, "<", lineStart + obj.LinePosition - 1)
        End If
        If tagStart < 1 Then Exit Sub
        Dim lineBreak As Integer = InStrRev(text, vbLf, tagStart)
        Start = CInt(IIf(Trim(Replace(Mid(text, lineBreak + 1, tagStart - lineBreak - 1), vbTab, "")) = "", lineBreak, tagStart - 1))
        TagName = System.Text.RegularExpressions.Regex.Match(Mid(text, tagStart + 1), "^[^\s/>]+").Value
        Dim openEnd As Integer = TagEnd(text, tagStart)
        If openEnd = 0 Then Exit Sub
        FirstStringLength = openEnd - Start + 1
        If Mid(text, openEnd - 1, 1) = "/" Then
            TagType = 2
            Length = FirstStringLength
            Exit Sub
        End If
        TagType = 1
        ' Walks the tags after the opening one, counting nested elements of the same name.
        Dim depth As Integer = 1
        Dim pos As Integer = openEnd
        Do
            Dim nested As Integer = InStr(pos + 1, text, "<" & TagName)
            Dim closing As Integer = InStr(pos + 1, text, "</" & TagName & ">")
            If closing = 0 Then Exit Sub
            If nested > 0 And nested < closing Then
                pos = TagEnd(text, nested)
                If Mid(text, pos - 1, 1) <> "/" Then depth += 1
            Else
                depth -= 1
                pos = closing + Len(TagName) + 2
            End If
        Loop Until depth = 0
        Length = pos - Start + 1
    End Sub

    ''' <summary>
    ''' The position of the "&gt;" that ends the tag opening at tagStart, skipping quoted values.
    ''' </summary>
    Private Function TagEnd(ByVal text As String, ByVal tagStart As Integer) As Integer
        Dim quote As String = ""
        For i As Integer = tagStart To Len(text)
            Dim c As String = Mid(text, i, 1)
            If quote <> "" Then
                If c = quote Then quote = ""
            ElseIf c = """" Or c = "'" Then
                quote = c
            ElseIf c = ">" Then
                Return i
            End If
        Next
        Return 0
    End Function

    Sub ValidationCO(ByVal sender As Object, ByVal args As System.Xml.Schema.ValidationEventArgs)

    End Sub

    Sub Highlight(Optional ByVal FirstOnly As Boolean = True)
        Try
            ' Start is the 1-based position just before the element (or its indentation), so as a
            ' 0-based index it starts the selection, which ends at the opening tag's last
            ' character, or the element's.
            rtbMain.SelectionStart = Start
            rtbMain.SelectionLength = IIf(FirstOnly, FirstStringLength, Length) - 1
            rtbMain.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Function Delete() As String
        Try

            ' Nothing is removed and an empty string comes back unless Length and Start are both
            ' positive.
            If Length > 0 And Start > 0 Then
                Dim removedText As String
                removedText = Mid(rtbMain.Text, Start, Length)
                rtbMain.SelectionStart = Start
                rtbMain.SelectionLength = Length
                ' With Start = 5 and Length = 3 this keeps characters 1 to 4 and everything from 8
                ' on.
                rtbMain.Text = Mid(rtbMain.Text, 1, Start - 1) & Mid(rtbMain.Text, Start + Length)
                rtbMain.Refresh()
                Delete = removedText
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
            ' A missing object (Length 0) or empty PasteStr returns False without touching the text.
            If Length > 0 And Len(PasteStr) > 0 Then
                'Ïðîâåðÿåì, ìîæíî ëè ïåðåäàòü äàííûé óçåë ñþäà!
                '0 - ñîõðàíèòü
                '1 - Ïîäñòàâèòü ïåðåä òåãîì êîíåö òåãà ê êîòîðîìó ïðèíàäëåæèò è
                'òåã
                '2 - Çàìåíèòü



                If TagType = 1 Then
                    'Ïîïûòàéñÿ ïîäîáðàòü!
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
                    Dim i% = InStrRev(Mid(rtbMain.Text, Start, FirstStringLength), "/")
                    If i = 0 Then
                        Paste = False
                        Exit Function
                    End If
                    rtbMain.Text = Mid(rtbMain.Text, 1, Start + i - 2) & ">" & PasteStr & "</" & TagName & ">" & Mid(rtbMain.Text, Start + FirstStringLength)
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
