' Reports CheckedChanged to the extender for controls whose type is exactly the WinForms CheckBox;
' subclasses are not matched.
Namespace Extender.ChangeMonitor
Public Class CheckBox
    Inherits Control

    Public Overrides Sub Init()
        Dim lChecked As New EventHandler(AddressOf CheckedChanged)
        mType = GetType(System.Windows.Forms.CheckBox)
        mEventMapping.Add(mType.GetEvent("CheckedChanged"), lChecked)
    End Sub

    Public Sub CheckedChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
