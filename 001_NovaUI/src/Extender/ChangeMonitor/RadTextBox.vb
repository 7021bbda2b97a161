Namespace Extender.ChangeMonitor
Public Class RadTextBox
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lTextChanged As New EventHandler(AddressOf TextChanged)

        ' Matched by a substring of FullName. The first type seen whose name contains this text
        ' stays bound.
        If pType.FullName.Contains("Telerik.WinControls.UI.RadTextBox") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("TextChanged"), lTextChanged)
        End If
    End Sub

    Public Sub TextChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
