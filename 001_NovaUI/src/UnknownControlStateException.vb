''' <summary>
''' Exception built from a message alone, adding no members of its own.
''' </summary>
Public Class UnknownControlStateException : Inherits Exception
	Public Sub New(ByVal message As String)
		MyBase.New(message)
	End Sub
End Class
