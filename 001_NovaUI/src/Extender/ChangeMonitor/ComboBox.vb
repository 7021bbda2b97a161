' Reports SelectedIndexChanged to the extender for controls whose type is exactly the WinForms
' ComboBox, bound eagerly at construction.
Namespace Extender.ChangeMonitor
Public Class ComboBox
    Inherits Control

    Public Overrides Sub Init()
        Dim lChanged As New EventHandler(AddressOf OnSelectedIndexChanged)
        mType = GetType(System.Windows.Forms.ComboBox)
        mEventMapping.Add(mType.GetEvent("SelectedIndexChanged"), lChanged)
    End Sub

    Public Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
