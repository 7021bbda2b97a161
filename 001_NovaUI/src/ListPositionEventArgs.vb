' Event data carrying one ListPosition value, set in the constructor and read-only afterwards.
Imports Nova.UI.WindowList

Public Class ListPositionEventArgs
	Inherits EventArgs

	Private mListPosition As ListPosition

	Public Sub New(ByVal pListPosition As ListPosition)
		mListPosition = pListPosition
	End Sub

	Public ReadOnly Property ListPosition() As ListPosition
		Get
			Return mListPosition
		End Get
	End Property

End Class
