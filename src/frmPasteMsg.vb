' Three-button message dialog that records which button closed it as a number in the public Result
' field. Load puts focus on the first button.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Drawing

#End Region

Namespace FenlaRen
Public Class frmPasteMsg

    ''' <summary>
    ''' Set to 1 by Button1, 2 by Button2 and 3 by Cancel; it stays 0 if the form is closed any
    ''' other way.
    ''' </summary>
    Public Result As Integer


#Region "Procedures"

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click

        Result = 1
        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click

        Result = 2
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        Result = 3
        Me.Close()
    End Sub

    Private Sub frmPasteMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Button1.Select()
    End Sub


#End Region

End Class
End Namespace
