' Reports ValueChanged to the extender for controls whose type is exactly the WinForms
' NumericUpDown, bound at construction.
Namespace Extender.ChangeMonitor
Public Class NumericUpDown
    Inherits Control

    Public Overrides Sub Init()
        Dim lValueChanged As New EventHandler(AddressOf ValueChanged)
        mType = GetType(System.Windows.Forms.NumericUpDown)
        mEventMapping.Add(mType.GetEvent("ValueChanged"), lValueChanged)
    End Sub

    Public Sub ValueChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
