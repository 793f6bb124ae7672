' Small dialog with two text boxes and a list of data mapping type names, where the public Result
' field tells the caller how it was dismissed. Enter in any input, or Button1, closes it and
' leaves Result unchanged. Escape, or Button11, sets Result to False first.
Namespace FenlaRen
    Public Class frmColumns
        ''' <summary>
        ''' The constructor does not set it, so it starts False unless the caller assigns it, and no
        ''' handler here sets it True.
        ''' </summary>
        Public Result As Boolean

        ''' <summary>
        ''' The mapping type list holds the names of System.Data.MappingType.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeComponent()
            ' Fills the list with the enum's member names as strings, so a selection yields a name
            ' rather than a MappingType value.
            ComboBox1.Items.AddRange([Enum].GetNames(GetType(MappingType)))
        End Sub

        Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Me.Close()
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
                ' Set before Close so the value is already in place when control returns to the
                ' caller.
                Result = False
                Me.Close()
            End If
        End Sub

        Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Me.Close()
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
                Result = False
                Me.Close()
            End If
        End Sub

        Private Sub txbxValue_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txbxValue.KeyDown
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Me.Close()
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
                Result = False
                Me.Close()
            End If
        End Sub

        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
            Me.Close()
        End Sub

        Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
            Result = False
            Me.Close()
        End Sub
    End Class
End Namespace
