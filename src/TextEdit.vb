Namespace FenlaRen
Public Class TextEdit
    Inherits System.Windows.Forms.RichTextBox
    'Class TextEdit

    ' Misccsek
    Private Shared _TextEditList As New ArrayList
    ''' <summary>
    ''' Holds the WParam of the most recent key message that passed through ProcessKeyMessage, and
    ''' keeps it until the next key message arrives.
    ''' </summary>
    Public PreProcessKey As Integer

#Region "VISUAL DEVELOPER DATAS"
    ' Visual Developer Datas
    ' -----------------------
    ' Visible when edit is empty only
    Private _notEmptyOnly As Boolean
    Public Property notEmptyOnly() As Boolean
        Get
            Return _notEmptyOnly
        End Get
        Set(ByVal Value As Boolean)
            _notEmptyOnly = Value
        End Set
    End Property

    ' Job prob color of the client frame
    Private _problemColor As System.Drawing.Color
    Public Property ProblemColor() As System.Drawing.Color
        Get
            Return _problemColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _problemColor = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Records the key value first, then hands the message on unchanged, so the base RichTextBox's
    ''' own key handling and its return value are kept.
    ''' </summary>
    Protected Overrides Function ProcessKeyMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        ' For keyboard messages, WParam carries the virtual-key code.
        Me.PreProcessKey = m.WParam.ToInt32
        Return MyBase.ProcessKeyMessage(m)
    End Function


End Class


End Namespace
