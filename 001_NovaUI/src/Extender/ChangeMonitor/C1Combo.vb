' Reports selection changes of a ComponentOne combo to the extender, binding late because the type
' is only known once a matching control is looked up.
Imports System.Reflection
Imports System.Runtime.InteropServices.Marshal

Namespace Extender.ChangeMonitor
Public Class C1Combo
    Inherits Control

    Public Overrides Sub Init()
        LateBinding = True
    End Sub

    Public Overrides Sub Init(pType As Type)
        Dim lSelectedValueChanged As New EventHandler(AddressOf SelectedValueChanged)

        ' This is a substring match, so any full name containing this text binds, and the handler
        ' stays bound to the first type that matches.
        If pType.FullName.Contains("C1.Win.C1List.C1Combo") Then
            mType = pType
            mEventMapping.Add(mType.GetEvent("SelectedValueChanged"), lSelectedValueChanged)
        End If
    End Sub

    Public Sub SelectedValueChanged(sender As Object, e As EventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
