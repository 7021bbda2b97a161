' Reports ValueChanged of the library's own Nova.UI.DateTextBox to the extender, bound at
' construction by exact type.
Namespace Extender.ChangeMonitor
Public Class DateTextBox
    Inherits Control

    Public Overrides Sub Init()
        Dim lValueChanged As New EventHandler(AddressOf ValueChanged)
        mType = GetType(Nova.UI.DateTextBox)
        mEventMapping.Add(mType.GetEvent("ValueChanged"), lValueChanged)
    End Sub

    Public Sub ValueChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
