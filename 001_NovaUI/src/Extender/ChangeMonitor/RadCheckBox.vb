' Reports CheckStateChanged of a Telerik check box, binding late to the first looked-up type whose
' full name contains the check box name.
Namespace Extender.ChangeMonitor
Public Class RadCheckBox
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lCheckStateChanged As New EventHandler(AddressOf CheckStateChanged)

        ' This is a substring match, so longer names containing this text bind too.
        If pType.FullName.Contains("Telerik.WinControls.UI.RadCheckBox") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("CheckStateChanged"), lCheckStateChanged)
        End If
    End Sub

    Public Sub CheckStateChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
