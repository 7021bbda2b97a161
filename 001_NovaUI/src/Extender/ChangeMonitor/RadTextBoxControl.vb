' Reports TextChanged of a Telerik text box control, binding late on the first looked-up type
' whose full name contains its name.
Namespace Extender.ChangeMonitor
Public Class RadTextBoxControl
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lTextChanged As New EventHandler(AddressOf TextChanged)

        ' The RadTextBox handler compares the whole name, so it does not claim this type.
        If pType.FullName.Contains("Telerik.WinControls.UI.RadTextBoxControl") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("TextChanged"), lTextChanged)
        End If
    End Sub

    Public Sub TextChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
