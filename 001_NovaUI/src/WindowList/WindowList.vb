' Holds the group and title under which a form is listed. The form is kept only through a weak
' reference, so this object does not keep it alive. Setting Group or Title raises TextChange, and
' Title also copies its text into the form's caption.
Namespace WindowList
Public Class WindowList
	Private mstrGroup As String
	Private mstrTitle As String
	Private mForm As WeakReference

	Public Event TextChange(ByVal sender As Object, ByVal e As EventArgs)

	Public Sub New(ByVal pForm As Form)
		mForm = New WeakReference(pForm)
	End Sub

	Public Sub New(ByVal pForm As Form, ByVal pstrGroup As String, ByVal pstrTitle As String)

		Me.New(pForm)

		mstrGroup = pstrGroup
		mstrTitle = pstrTitle
	End Sub

	''' <summary>
	''' Prüft, ob das Interface IWindowList implementiert wird
	''' </summary>
	''' <param name="pType">Zu überprürender Type</param>
	''' <returns>True, wenn das Interface implementiert wird, ansonsten False</returns>
	Public Shared Function ImplementsIWindowList(ByVal pType As Type) As Boolean
		' GetInterfaces also returns interfaces implemented by base types, so a form whose base
		' class implements IWindowList counts too.
		For Each lInterface As Type In pType.GetInterfaces()
			If lInterface.Equals(GetType(IWindowList)) Then
				Return True
			End If
		Next
		Return False
	End Function

	Public ReadOnly Property Form() As Form
		Get
			' Returns Nothing once the form has been garbage collected.
			Return mForm.Target
		End Get
	End Property

	Public Property Group() As String
		Get
			Return mstrGroup
		End Get
		Set(ByVal pstrGroup As String)
			mstrGroup = pstrGroup
			RaiseEvent TextChange(Me, New EventArgs)
		End Set
	End Property

	Public Property Title() As String
		Get
			Return mstrTitle
		End Get
		Set(ByVal pstrTitle As String)
			mstrTitle = pstrTitle
			Form.Text = pstrTitle
			RaiseEvent TextChange(Me, New EventArgs)
		End Set
	End Property

End Class
End Namespace
