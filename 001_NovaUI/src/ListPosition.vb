''' <summary>
''' Holds a zero-based position within a list together with the list's count, and formats them as
''' one-based "position/count" text. Example: position 2 with count 5 gives "3/5", while the empty
''' case of 0 and 0 gives "0/0" instead of "1/0".
''' </summary>
Public Class ListPosition

    Private mintPosition As Int32
    Private mintCount As Int32

    Public Sub New(ByVal pintPosition As Int32, ByVal pintCount As Int32)
        mintPosition = pintPosition
        mintCount = pintCount
    End Sub

    Public Shared Function ImplementsIListPosition(ByVal pObject As Object) As Boolean
        If pObject Is Nothing Then Return False
        ' Returns True only when IListPosition appears among the interfaces of the object's
        ' runtime type, including inherited ones.
        Dim types As Type() = pObject.GetType().GetInterfaces()
        For i As Integer = 0 To types.Length - 1
            If types(i).Equals(GetType(IListPosition)) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public ReadOnly Property Position() As Int32
        Get
            Position = mintPosition
        End Get
    End Property

    Public ReadOnly Property Count() As Int32
        Get
            Count = mintCount
        End Get
    End Property

    Public Overrides Function ToString() As String
        If Position = 0 And Count = 0 Then
            ToString = Position & "/" & Count
        Else
            ToString = Position + 1 & "/" & Count
        End If

    End Function
End Class
