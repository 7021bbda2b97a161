' Event data for a found row: the row and its position are fixed at construction and read-only.
' Cancel starts False and is the only value a handler can change.
Namespace FieldSearch
Public Class FieldSearchRowFoundEventArgs
    Inherits EventArgs
    Private mbCancel As Boolean
    Private mintPosition As Integer
    Private mRow As DataRow
    Public Sub New(ByVal pintPosition As Integer, ByVal pRow As DataRow)
        MyBase.New()
        mintPosition = pintPosition
        mRow = pRow
    End Sub
    Public ReadOnly Property Row() As DataRow
        Get
            Return mRow
        End Get
    End Property
    Public ReadOnly Property Position() As Integer
        Get
            Return mintPosition
        End Get
    End Property
    Public Property Cancel() As Boolean
        Get
            Return mbCancel
        End Get
        Set(ByVal Value As Boolean)
            mbCancel = Value
        End Set
    End Property
End Class
End Namespace
