' Carries the control whose change raised Changed; it is Nothing when a provider reported an
' object that is not a control.
Namespace Extender.ChangeMonitor
Public Class ChangedEventArgs
    Inherits EventArgs

    Private mControl As System.Windows.Forms.Control

    Public Sub New(ByVal pControl As System.Windows.Forms.Control)
        mControl = pControl
    End Sub

    Public ReadOnly Property Control As System.Windows.Forms.Control
        Get
            Return mControl
        End Get
    End Property
End Class
End Namespace
