Namespace Extender.ChangeMonitor
Public Class RadDropDownList
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lSelectedValueChanged As New EventHandler(AddressOf SelectedValueChanged)

        ' The type is matched by a substring of its full name, so any type whose name contains
        ' this text is accepted, while any other type leaves mType and the mapping untouched.
        If pType.FullName.Contains("Telerik.WinControls.UI.RadDropDownList") Then
            mType = pType
            ' Only SelectedValueChanged is watched. Edits that leave the selected value unchanged
            ' are not reported.
            mEventMapping.Add(mType.GetEvent("SelectedValueChanged"), lSelectedValueChanged)
        End If
    End Sub

    Public Sub SelectedValueChanged(sender As Object, e As EventArgs)
        ' The control that raised the event is passed on as the one to flag.
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
