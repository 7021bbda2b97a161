' Comparer that orders FieldSearchRow objects by their Position, for sorting routines that take a
' non-generic IComparer.
Imports System.Windows.Forms
Namespace FieldSearch
Public Class FieldSearchRowSort
    Implements IComparer

    Private menSortOrder As SortOrder
    Public Sub New(ByVal penSortOrder As SortOrder)
        menSortOrder = penSortOrder
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Both arguments must be FieldSearchRow; any other object type makes DirectCast throw
        ' InvalidCastException.
        Dim xr As FieldSearchRow = DirectCast(x, FieldSearchRow)
        Dim yr As FieldSearchRow = DirectCast(y, FieldSearchRow)
        ' None sorts like Ascending, and Descending flips the sign. For example, positions 3 and 7
        ' give -1 ascending and 1 descending, while equal positions give 0 in both orders.
        Select Case menSortOrder
            Case SortOrder.None, SortOrder.Ascending
                Select Case True
                    Case xr.Position = yr.Position
                        Return 0
                    Case xr.Position < yr.Position
                        Return -1
                    Case xr.Position > yr.Position
                        Return 1
                End Select
            Case SortOrder.Descending
                Select Case True
                    Case xr.Position = yr.Position
                        Return 0
                    Case xr.Position < yr.Position
                        Return 1
                    Case xr.Position > yr.Position
                        Return -1
                End Select
        End Select
    End Function
End Class
End Namespace
