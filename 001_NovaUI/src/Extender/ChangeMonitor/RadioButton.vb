' Reports CheckedChanged for controls whose type is exactly the WinForms RadioButton; a switch
' within a group raises it on both buttons.
Namespace Extender.ChangeMonitor
Public Class RadioButton
    Inherits Control

    Public Overrides Sub Init()
        Dim lChecked As New EventHandler(AddressOf CheckedChanged)
        mType = GetType(System.Windows.Forms.RadioButton)
        mEventMapping.Add(mType.GetEvent("CheckedChanged"), lChecked)
    End Sub

    Public Sub CheckedChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
