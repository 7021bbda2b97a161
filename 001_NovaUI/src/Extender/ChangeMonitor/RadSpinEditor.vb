Namespace Extender.ChangeMonitor
Public Class RadSpinEditor
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lValueChanged As New EventHandler(AddressOf ValueChanged)

        ' Matching is by substring of the full type name, so for any other type no event is mapped
        ' and no handler is recorded.
        If pType.FullName.Contains("Telerik.WinControls.UI.RadSpinEditor") Then
            mType = pType
            ' Any value change marks the screen as changed.
            mEventMapping.Add(mType.GetEvent("ValueChanged"), lValueChanged)
        End If
    End Sub

    Public Sub ValueChanged(sender As Object, e As EventArgs)
        ' The editor that raised the event is passed on as the one to flag.
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
