' Reports AfterCheck for controls whose type is exactly the WinForms TreeView; the event fires
' after a node's check state has changed.
Namespace Extender.ChangeMonitor
Public Class TreeView
    Inherits Control

    Public Overrides Sub Init()
        ' Needs TreeViewEventHandler, which is the event's own delegate type.
        Dim lAfterCheck As New System.Windows.Forms.TreeViewEventHandler(AddressOf AfterCheck)
        mType = GetType(System.Windows.Forms.TreeView)
        mEventMapping.Add(mType.GetEvent("AfterCheck"), lAfterCheck)
    End Sub

    Public Sub AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
