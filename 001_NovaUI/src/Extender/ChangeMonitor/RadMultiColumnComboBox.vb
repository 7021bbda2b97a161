' Reports both selected-value and text changes of a Telerik multi-column combo box, binding late
' on the first looked-up type whose full name contains its name.
Namespace Extender.ChangeMonitor
Public Class RadMultiColumnComboBox
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lSelectedValueChanged As New EventHandler(AddressOf SelectedValueChanged)
        Dim lTextChanged As New EventHandler(AddressOf TextChanged)

        If pType.FullName.Contains("Telerik.WinControls.UI.RadMultiColumnComboBox") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("SelectedValueChanged"), lSelectedValueChanged)
            ' Each event that fires raises Changed separately, so one edit can produce more than
            ' one notification.
            mEventMapping.Add(mType.GetEvent("TextChanged"), lTextChanged)
        End If
    End Sub

    Public Sub SelectedValueChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub

    Public Sub TextChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
