Imports System.Reflection

''' <summary>
''' Drives the real controls from the tests: private handlers and protected event raisers by
''' reflection, the message loop, and answers to modal dialogs.
''' </summary>
Public Module TestUi

    ''' <summary>
    ''' Calls a method of any access level on obj, looking up its class chain.
    ''' </summary>
    Public Function Invoke(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim t As Type = obj.GetType
        While t IsNot Nothing
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If m.Name = name AndAlso m.GetParameters.Length = args.Length Then Return m.Invoke(obj, args)
            Next
            t = t.BaseType
        End While
        Throw New MissingMethodException(obj.GetType.Name, name)
    End Function

    ''' <summary>
    ''' Reads a field of any access level.
    ''' </summary>
    Public Function Field(ByVal obj As Object, ByVal name As String) As Object
        Dim t As Type = obj.GetType
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(obj)
            t = t.BaseType
        End While
        Throw New MissingFieldException(obj.GetType.Name, name)
    End Function

    ''' <summary>
    ''' Raises a control's event the way the control itself does, e.g. Raise(box, "DoubleClick").
    ''' </summary>
    Public Sub Raise(ByVal control As Control, ByVal eventName As String, Optional ByVal e As EventArgs = Nothing)
        Invoke(control, "On" & eventName, If(e, EventArgs.Empty))
    End Sub

    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Runs action on the next open form whose type name is typeName (for example "frmFind" or
    ''' "MessageBoxForm") once it shows, so a modal dialog opened by the code under test can be
    ''' answered. Disposing the timer returned stops waiting for it.
    ''' </summary>
    Public Function AnswerDialog(ByVal typeName As String, ByVal action As Action(Of Form)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = typeName AndAlso f.Visible Then
                                           timer.Stop()
                                           timer.Dispose()
                                           action(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Answers the next open or save file dialog with a path: types it into the dialog's file
    ''' name box and presses its Open/Save button.
    ''' </summary>
    Public Sub ChooseFile(ByVal file As String)
        AnswerDialog("DialogForm", Sub(f)
                                       For Each c As Control In f.Controls
                                           If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = file
                                       Next
                                       f.AcceptButton.PerformClick()
                                   End Sub)
    End Sub

End Module
