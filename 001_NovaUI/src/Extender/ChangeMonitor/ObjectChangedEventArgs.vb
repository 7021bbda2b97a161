' Carries whatever object a ChangesProvider reports as changed; the extender forwards it only if
' it is a control.
Namespace Extender.ChangeMonitor
Public Class ObjectChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal changedObject As Object)
        _ChangedObject = changedObject
    End Sub

    Private _ChangedObject As Object

    Public ReadOnly Property ChangedObject() As Object
        Get
            Return _ChangedObject
        End Get
    End Property
End Class
End Namespace
