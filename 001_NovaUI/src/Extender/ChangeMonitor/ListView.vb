' Reports ItemCheck for controls whose type is exactly the WinForms ListView; ItemCheck fires
' before the new check state is applied.
Namespace Extender.ChangeMonitor
Public Class ListView
    Inherits Control

    Public Overrides Sub Init()
        ' ItemCheckEventHandler matches the event's delegate type, which EventInfo.AddEventHandler
        ' requires.
        Dim lItemCheck As New System.Windows.Forms.ItemCheckEventHandler(AddressOf ItemCheck)
        mType = GetType(System.Windows.Forms.ListView)
        mEventMapping.Add(mType.GetEvent("ItemCheck"), lItemCheck)
    End Sub

    Public Sub ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs)
        ChangeMonitor.SetChangeState(sender)
    End Sub
End Class
End Namespace
