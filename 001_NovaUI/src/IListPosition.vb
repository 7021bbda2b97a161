''' <summary>
''' Exposes a list position and raises an event whenever that position changes.
''' </summary>
Public Interface IListPosition

  Event ListPositionChanged(ByVal sender As Object, ByVal e As ListPositionEventArgs)

  ReadOnly Property ListPosition() As ListPosition

End Interface
