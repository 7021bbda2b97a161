' Reports edits of a ComponentOne true DB grid to the extender, binding late on the first
' looked-up type whose full name contains the grid name.
Imports System.Reflection
Imports System.Runtime.InteropServices.Marshal

Namespace Extender.ChangeMonitor
Public Class C1Grid
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        ' One shared delegate is mapped to both events, and the same instance is passed back on
        ' removal.
        Dim lAfterDelete_Update As New EventHandler(AddressOf After_Delete_Update)

        If pType.FullName.Contains("C1.Win.C1TrueDBGrid.C1TrueDBGrid") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("AfterDelete"), lAfterDelete_Update)
            mEventMapping.Add(mType.GetEvent("AfterUpdate"), lAfterDelete_Update)
        End If
    End Sub

    Public Sub After_Delete_Update(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
