' Pairs a DataRow with an integer position; both stay settable after construction, and
' FieldSearchRowSort orders instances by Position alone.
Namespace FieldSearch
Public Class FieldSearchRow
    Private mintPosition As Integer
    Private mRow As DataRow
    Public Sub New(ByVal pRow As DataRow, ByVal pintPosition As Integer)
        mRow = pRow
        mintPosition = pintPosition
    End Sub

    Public Property Position() As Integer
        Get
            Return mintPosition
        End Get
        Set(ByVal Value As Integer)
            mintPosition = Value
        End Set
    End Property
    Public Property Row() As DataRow
        Get
            Return mRow
        End Get
        Set(ByVal Value As DataRow)
            mRow = Value
        End Set
    End Property
End Class
End Namespace
