' Reports TextChanged for controls whose type is exactly the WinForms TextBox, so every keystroke
' that alters the text marks the form changed.
Namespace Extender.ChangeMonitor
Public Class TextBox
    Inherits Control

    Public Overrides Sub Init()
        Dim lChanged As New EventHandler(AddressOf TextChange)
        mType = GetType(System.Windows.Forms.TextBox)
        mEventMapping.Add(mType.GetEvent("TextChanged"), lChanged)
    End Sub

    Public Sub TextChange(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
