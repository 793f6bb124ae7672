Namespace FenlaRen
Public Class frmProperties

    ''' <summary>
    ''' Set when a property of the shown schema object changes; XMLView then rewrites the script
    ''' from the schema and clears it.
    ''' </summary>
    Public SchemaChanged As Boolean

    Private Sub prpView_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles prpView.PropertyValueChanged
        SchemaChanged = True
    End Sub

End Class
End Namespace
