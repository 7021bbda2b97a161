' Event data for a search without hits, carrying a SuppressMessage flag that handlers can set; the
' public field mbSuppressMessage holds the same value.
Namespace FieldSearch
Public Class FieldSearchNoResultsEventArgs
    Inherits EventArgs

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "
    Public mbSuppressMessage As Boolean

    Public Property SuppressMessage() As Boolean
        Get
            Return mbSuppressMessage
        End Get
        Set(ByVal Value As Boolean)
            mbSuppressMessage = Value
        End Set
    End Property
#End Region

End Class
End Namespace
