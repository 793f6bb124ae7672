Imports System.Xml.Schema
Imports System.Xml.Serialization

Namespace FenlaRen
Public Class PropertyView
	Inherits System.Windows.Forms.PropertyGrid

#Region "Fields"

	Private Shared ObjArray As New ArrayList
	Dim helpControl As Control
	Dim updating As Boolean
	Dim lastAllowedItem As Object
#End Region

	''' <summary>
	''' helpText is the control beside the grid that shows the messages below.
	''' </summary>
	Public Sub New(ByVal helpText As Control)
		MyBase.New()
		helpControl = helpText
	End Sub

	'Handle PropertyGrid selected grid item changed event to display help text
#Region "Event Handlers"

	Private Sub PropertyView_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles Me.SelectedGridItemChanged
		Try
			Dim s As String = e.NewSelection.Label
			If s = "Includes" Or s = "Items" Or s = "UnhandledAttributes" _
			   Or s = "Attributes" Or s = "Constraints" Or s = "Facets" _
				 Or s = "BaseTypes" Or s = "MemberTypes" Or s = "Markup" Or s = "Fields" Then
				' Collection properties cannot be selected; selection returns to the last allowed
				' item, or to the previous one if none is stored.
				helpControl.Text = "You do not have an access to the """ & s & """ Property"
				' Reset so the reselection this triggers keeps the warning instead of clearing it.
				updating = False
				Try
					lastAllowedItem.Select()
				Catch ex As Exception
					e.OldSelection.Select()
				End Try
			ElseIf s = "Value" And InStr(SelectedObject.GetType.ToString, "XmlSchemaWhiteSpaceFacet") > 0 Then
				' The 'Value' property of the Whitespace facet is an enumerator so simulate a combo here.
				SelectedObject.value = IIf(SelectedObject.value = "preserve", "collapse", IIf(SelectedObject.value = "collapse", "replace", "preserve"))
				' Reported as a value change, so the form marks the schema changed.
				OnPropertyValueChanged(New PropertyValueChangedEventArgs(e.NewSelection, Nothing))
				' Moving selection away lets each click on Value cycle again: preserve, collapse,
				' replace, preserve.
				e.OldSelection.Select()
				AppDefaults.DocumentChanged = True
				helpControl.Text = "By clicking on the ""Value"" property you can change the value. Acceptable values are:" & vbLf & " preserve, replace, collapse"
			Else
				lastAllowedItem = e.NewSelection
				If updating Then helpControl.Text = ""
				updating = True
			End If
		Catch ex As Exception

		End Try
	End Sub
#End Region
End Class
End Namespace
