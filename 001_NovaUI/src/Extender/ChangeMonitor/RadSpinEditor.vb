Namespace Extender.ChangeMonitor
Public Class RadSpinEditor
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lCheckStateChanged As New EventHandler(AddressOf CheckStateChanged)

        If pType.FullName.Contains("Telerik.WinControls.UI.RadSpinEditor") Then
            mType = pType
            ' ValueChanged is attached to the handler named CheckStateChanged, so any value change
            ' marks the screen as changed.
            mEventMapping.Add(mType.GetEvent("ValueChanged"), lCheckStateChanged)
        End If
    End Sub

    Public Sub CheckStateChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
