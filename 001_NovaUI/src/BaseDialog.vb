' Sets the dialog caption to the entry executable's file description and its icon via GetAssocIcon
' on that file. It also restores the default cursor on each activation and closes on OK.
Imports Nova.Tools

Partial Public Class BaseDialog

  Private Sub BaseDialog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub BaseDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim exeAssembly As System.Reflection.Assembly
    Dim myFVI As FileVersionInfo

    ' GetEntryAssembly can return Nothing, for example when hosted from unmanaged code; the
    ' designed caption and icon then stay unchanged.
    exeAssembly = System.Reflection.Assembly.GetEntryAssembly()
    If exeAssembly IsNot Nothing Then
      myFVI = FileVersionInfo.GetVersionInfo(exeAssembly.Location)
      Me.Text = myFVI.FileDescription
      Me.Icon = GetAssocIcon(myFVI.FileName, IconSize.Small)
      myFVI = Nothing
    End If
  End Sub

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.Close()
  End Sub
End Class
