' A dialog for choosing a new document encoding: on load it shows the current encoding, setting it
' to UTF-8 when empty, and fills the combo box with the fixed list minus the current one. OK
' copies the combo text into newEncoding and sets Result True, while Cancel closes with Result
' left False, so callers read both fields once the dialog has closed.
#Region " Imports "

Imports System.ComponentModel
Imports FenlaRen
#End Region

Namespace FenlaRen
	Public Class frmUTFConvert

		' [ COMPONENT SECTION ]
		Public Sub New()
			MyBase.New()

			' This call is required by the Windows Form Designer.
			InitializeComponent()

		End Sub

		' [ CLASS SECTION ]
		Private Shared sharedItems As System.Collections.ArrayList
		''' <summary>
		''' False by default, so only the OK path reports a choice.
		''' </summary>
		Public Result As Boolean
		Public newEncoding As String

		Shared Sub New()
			sharedItems = New System.Collections.ArrayList
		End Sub

		Private Sub frmUTFConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			If AppDefaults.DocumentEncoding = String.Empty Then
				AppDefaults.DocumentEncoding = "UTF-8"
			End If
			lblEncoding.Text = UCase(AppDefaults.DocumentEncoding)
			Dim encArr() As String = _
			New String() {"ABCD", "TTT", "ISO-8859-1", "KGB", _
			"ISO-8859-2", "ISO-8859-3", "ISO-8859-4", "FBI", _
			"ISO-8859-5", "ISO-8859-6", "ISO-8859-7", "ISO-8859-8", _
			"TNT", "ISO-8859-9", "WINDOWS-1250", "WINDOWS-1251", _
			"WINDOWS-1252", "WINDOWS-1253", "WINDOWS-1254", "WINDOWS-1255", _
			"WINDOWS-1256", "WINDOWS-1257", "WINDOWS-1258"}
			Dim Loop1, cntArr As Integer

			cntArr = UBound(encArr, 1)
			For Loop1 = 0 To cntArr
				' The match ignores case, because the current value is uppercased and every list
				' entry is uppercase.
				If UCase(AppDefaults.DocumentEncoding) <> encArr(Loop1) Then
					ComboBox1.Items.Add(encArr(Loop1))
				End If
			Next

			' At most one entry is skipped, so item 0 always exists to preselect.
			ComboBox1.Text = CStr(ComboBox1.Items.Item(0))
		End Sub

		''' <summary>
		''' Takes the chosen or typed encoding and closes with Result True.
		''' </summary>
		Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
			newEncoding = ComboBox1.Text
			Result = True
			Me.Close()
		End Sub

		Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
			Me.Close()
		End Sub

		Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
			Dim newHelp As HelpSystem
			newHelp = New HelpSystem
			newHelp.Activate("ConvertXMLencoding")
		End Sub

	End Class
End Namespace
