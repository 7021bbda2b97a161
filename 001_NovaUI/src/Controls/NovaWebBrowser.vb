' Before the browser is used outside the designer, it writes a per-user registry value under the
' running executable's name that selects the browser emulation mode. The value it writes is chosen
' from the major number of Version.
Imports System.ComponentModel
Imports Microsoft.Win32

Namespace Controls
Public Class NovaWebBrowser

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' This step is skipped at design time so that no entry is written for the designer host's
        ' executable.
        If DesignMode = False AndAlso LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
            SetWebBrowserControlEmulation()
        End If

    End Sub

    Private Sub SetWebBrowserControlEmulation()
        Dim IE_Version_target As Integer

        Dim AppName As String = System.Diagnostics.Process.GetCurrentProcess().ProcessName + ".exe"
        If Version.Major >= 11 Then
            IE_Version_target = 11001
        ElseIf Version.Major = 10 Then
            IE_Version_target = 10001
        ElseIf Version.Major = 9 Then
            IE_Version_target = 9999
        ElseIf Version.Major = 8 Then
            IE_Version_target = 8888
        Else
            IE_Version_target = 7000
        End If

        Using keyWBER As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION")
            Dim objWBER As Object = keyWBER.GetValue(AppName)

            ' The value is written only when it is absent or differs. For example, with major
            ' version 10 and a stored 11001, it is rewritten to 10001.
            If objWBER Is Nothing OrElse CInt(objWBER) <> IE_Version_target Then
                keyWBER.SetValue(AppName, IE_Version_target, RegistryValueKind.DWord)
            End If
        End Using
    End Sub

End Class
End Namespace
