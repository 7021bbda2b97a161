' Reports CellValueChanged of a Telerik grid, binding late to the first looked-up type whose full
' name contains the grid name.
Namespace Extender.ChangeMonitor
Public Class RadGridView
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        ' The event's own delegate type is needed for reflection to attach it.
        Dim lCellValueChanged As New Telerik.WinControls.UI.GridViewCellEventHandler(AddressOf CellValueChanged)

        If pType.FullName.Contains("Telerik.WinControls.UI.RadGridView") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("CellValueChanged"), lCellValueChanged)
        End If
    End Sub

    Public Sub CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
