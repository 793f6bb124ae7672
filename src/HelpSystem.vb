Imports System.Xml.Schema
Imports System.Xml.Serialization


Namespace FenlaRen
Public Class HelpSystem
	' The Windows help viewer and the help file beside the program.
	Private helpViewer As String = "hh.exe"
	Private sHelpFile As String = "FenlaRen.chm"

	Public Sub Activate(Optional ByVal htm As String = "")
		Try
			' Close open help windows first so only one viewer shows the topic.
			Close()
			System.Diagnostics.Process.Start(helpViewer, AppDefaults.ApplicationFolder + sHelpFile + IIf(htm = "", "", "::" + htm + ".htm"))
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Sub

	Public Sub Close()
		Try
			Dim ps() As Process = Process.GetProcessesByName("hh")
			Dim p As Process
			For Each p In ps
				p.CloseMainWindow()
				' A viewer that has not exited a second after the request is killed.
				If Not p.WaitForExit(1000) Then p.Kill()
				p.Close()
			Next
		Catch ex As Exception

		End Try
	End Sub
End Class
End Namespace
