' Orders forms for the window list by group, then by title, comparing each with String.Compare.
Imports System.Windows.Forms

Namespace WindowList
Public Class WindowListSort : Inherits System.Collections.Generic.Comparer(Of System.Windows.Forms.Form)
	Public Overrides Function Compare(ByVal x As Form, ByVal y As Form) As Integer
		Dim strXText As String
		Dim strYText As String
		Dim strXGroup As String
		Dim strYGroup As String

		If WindowList.ImplementsIWindowList(x.GetType) Then
			Dim xWindow As IWindowList = CType(x, IWindowList)
			strXText = xWindow.WindowList.Title
			strXGroup = xWindow.WindowList.Group
		Else
			strXText = x.Text
			' Forms without IWindowList are placed in the group "Sonstige" and sorted by their
			' caption.
			strXGroup = "Sonstige"
		End If

		If WindowList.ImplementsIWindowList(y.GetType) Then
			Dim yWindow As IWindowList = CType(y, IWindowList)
			strYText = yWindow.WindowList.Title
			strYGroup = yWindow.WindowList.Group
		Else
			strYText = y.Text
			strYGroup = "Sonstige"
		End If

		' Titles decide only within the same group; for example, a form in group "A" comes before
		' one in "B" whatever their titles.
		If String.Compare(strXGroup, strYGroup) = 0 Then
			Return String.Compare(strXText, strYText)
		Else
			Return String.Compare(strXGroup, strYGroup)
		End If
	End Function
End Class
End Namespace
