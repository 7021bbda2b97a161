Namespace Extender.ChangeMonitor
Public Class RadTextBox
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lTextChanged As New EventHandler(AddressOf TextChanged)

        ' Matched by the whole FullName, so RadTextBoxControl is not taken for it. The first type
        ' seen with this name stays bound.
        If pType.FullName = "Telerik.WinControls.UI.RadTextBox" Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("TextChanged"), lTextChanged)
        End If
    End Sub

    Public Sub TextChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
