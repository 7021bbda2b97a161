Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports Nova.UI
Imports Nova.UI.Dialog

''' <summary>
''' frmMessageBox, the about box and its relatives, and the exception report dialog.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub MessageBoxShowsButtonsIconsAndReturnsThePressedButton()
        ' Each of the four icon styles must put an image into the box's PictureBox. Each box is
        ' disposed before the next style is tried.
        For Each style In {MsgBoxStyle.Question, MsgBoxStyle.Exclamation, MsgBoxStyle.Critical, MsgBoxStyle.Information}
            Using box As New frmMessageBox With {.MessageStyle = style}
                Assert.NotNull(Find(Of PictureBox)(box, "PictureBox").Image)
            End Using
        Next
        ' ShowDialog blocks until the box closes, so everything about the open box is checked from
        ' the WhenDialogOpens callback. That callback runs on a timer tick inside the dialog's own
        ' message loop.
        Using box As New frmMessageBox With {.Title = "Frage", .Message = "Speichern?", .Buttons = MsgBoxStyle.YesNoCancel,
                                             .MessageStyle = MsgBoxStyle.Question, .TextStyle = frmMessageBox.TextStyleID.Label}
            WhenDialogOpens(Of frmMessageBox)(Sub(shown)
                                                  Assert.True(Find(Of Button)(shown, "cmdCancel").Visible)
                                                  Assert.False(Find(Of Button)(shown, "cmdOK").Visible)
                                                  Assert.Equal("Speichern?", Find(Of Label)(shown, "lblMessage").Text)
                                                  Assert.False(Find(Of TextBox)(shown, "txtMessage").Visible)
                                                  Find(Of Button)(shown, "cmdNo").PerformClick()
                                              End Sub)
            Assert.Equal(DialogResult.No, box.ShowDialog())
            ' Title ends up as the form's caption, which is still readable after the dialog has
            ' closed.
            Assert.Equal("Frage", box.Text)
        End Using
        ' In the TextBoxEdit style the message sits in an editable text box, so ReadOnly is False
        ' even before the box is shown.
        Using box As New frmMessageBox With {.Message = "Text", .Buttons = MsgBoxStyle.OkCancel, .TextStyle = frmMessageBox.TextStyleID.TextBoxEdit}
            Assert.False(Find(Of TextBox)(box, "txtMessage").ReadOnly)
            ' Closing the box without pressing a button makes ShowDialog return Cancel.
            WhenDialogOpens(Of frmMessageBox)(Sub(shown) shown.Close())
            Assert.Equal(DialogResult.Cancel, box.ShowDialog())
            ' AbortRetryIgnore is rejected as a button set, and SystemModal is rejected as an icon
            ' style. Both throw an Exception while the box is still alive.
            Assert.Throws(Of Exception)(Sub() box.Buttons = MsgBoxStyle.AbortRetryIgnore)
            Assert.Throws(Of Exception)(Sub() box.MessageStyle = MsgBoxStyle.SystemModal)
        End Using
    End Sub

    <Fact>
    Public Sub InfoDialogShowsTheRunningProgramsData()
        InProgram.Run("DialogTests.ShowInfoDialog")
    End Sub

    ''' <summary>
    ''' Friend Shared, so that InProgram.Main in the child process can find it by name through
    ''' reflection and call it without an instance.
    ''' </summary>
    Friend Shared Sub ShowInfoDialog()
        Dim program = FileVersionInfo.GetVersionInfo(Assembly.GetEntryAssembly().Location)
        Dim previous = Threading.Thread.CurrentThread.CurrentUICulture
        ' The UI culture is set to German so the label captions can be compared with German texts.
        ' Finally puts the old culture back even when an assertion fails.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE")
        Try
            Using info As New InfoDialog With {.CustomPart = "Beispiel"}
                info.Show()
                Assert.Equal(program.FileDescription, Find(Of Label)(info, "lblInfo1").Text)
                Assert.Equal(program.ProductVersion, Find(Of Label)(info, "lblVersion").Text)
                Assert.Equal(Environment.MachineName, Find(Of Label)(info, "lblComputer").Text)
                ' Only the major part is compared. The label's text must parse as a Version, and
                ' its major number must equal that of the assembly holding Object.
                Assert.Equal(GetType(Object).Assembly.GetName().Version.Major, New Version(Find(Of Label)(info, "lblDOTNetVersion").Text).Major)
                Assert.Equal("Benutzer:", Find(Of Label)(info, "lblUserLabel").Text)
                Assert.True(Find(Of Label)(info, "lblCustomPart").Visible)
                Assert.NotNull(Find(Of PictureBox)(info, "picIcon").Image)
                Assert.NotNull(info.Icon)
                ' Clearing CustomPart hides its label on a dialog that is already shown.
                info.CustomPart = ""
                Assert.False(Find(Of Label)(info, "lblCustomPart").Visible)
            End Using
            ' ProgramInfo shows the same program data as a control. Its icon is a 16-pixel-wide
            ' image.
            Using control As New ProgramInfo()
                Assert.Equal(program.FileDescription, Find(Of Label)(control, "lblInfo1").Text)
                Assert.Equal("Rechner:", Find(Of Label)(control, "lblComputerLabel").Text)
                Assert.Equal(16, Find(Of PictureBox)(control, "picIcon").Image.Width)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentUICulture = previous
        End Try
    End Sub

    <Fact>
    Public Sub AddressLinksStartTheirTargets()
        Dim marker = Path.GetTempFileName()
        Dim target = Path.GetTempFileName() & ".sh"
        File.WriteAllText(target, "#!/bin/sh" & vbLf & "echo started > '" & marker & "'" & vbLf)
        ' chmod makes the script executable. WaitForExit makes sure the bit is set before the link
        ' tries to start it.
        Process.Start("chmod", "+x " & target).WaitForExit()
        File.Delete(marker)
        Using address As New AddressNova With {.Link = target}
            Dim label = Find(Of LinkLabel)(address, "WebsiteLinkLabel")
            ' OnLinkClicked is protected, so it is invoked through reflection on the first link.
            ' This raises LinkClicked as a user's click would.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(label, {New LinkLabelLinkClickedEventArgs(label.Links(0))})
            ' The target starts asynchronously, so the marker is polled up to 50 times at 100 ms,
            ' about five seconds, before the assertion.
            For i = 1 To 50
                If File.Exists(marker) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(marker))
        End Using
        File.Delete(marker)
        File.Delete(target)
    End Sub

    <Fact>
    Public Sub PopUpClosesWhenItsParentActivates()
        ' Runs in a program of its own, like the info dialog, because the pop-up shows the running
        ' program's version text and icon.
        InProgram.Run("DialogTests.ShowPopUp")
    End Sub

    Friend Shared Sub ShowPopUp()
        Using parent As New Form(), popUp As New PopUpDialog()
            popUp.ParentWindow = parent
            popUp.Message = "Lade Daten"
            popUp.Show()
            Assert.Equal("Lade Daten", Find(Of Label)(popUp, "lblMessage").Text)
            Assert.StartsWith("Version ", Find(Of Label)(popUp, "lblVer").Text)
            Assert.NotNull(Find(Of PictureBox)(popUp, "picIcon").Image)
            parent.Show()
            ' Activation is raised by hand through TestSetup.Activate. DoEvents then runs pending
            ' messages so the pop-up's closing can complete before IsDisposed is checked.
            Activate(parent)
            Application.DoEvents()
            Assert.True(popUp.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ExceptionDialogShowsSavesAndSendsTheReport()
        ' The German exception message is the text that must later turn up in what the stub server
        ' received.
        Dim handler As New Nova.Utility.ExceptionHandler(New InvalidOperationException("Fehler beim Speichern"))
        ' A handler of Nothing is refused at construction with ArgumentNullException.
        Assert.Throws(Of ArgumentNullException)(Function() New ExceptionHandlerDialog(Nothing))

        ' Binding to port 0 lets the system choose a free port. The listener is stopped at once so
        ' the stub server can bind the same port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim received = Path.GetTempFileName()
        Dim server = Process.Start(New ProcessStartInfo("python3", String.Format("../../../../../../stubs/support-server/server.py {0} {1}", port, received)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim previousProxy = WebRequest.DefaultWebProxy
        Try
            ' Blocks until the server prints its first line, taken as the sign it is listening,
            ' before the dialog sends anything.
            server.StandardOutput.ReadLine()
            ' The default proxy is pointed at the stub. Requests that use WebRequest's default
            ' proxy therefore reach the local server whatever host they name.
            WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
            Using dialog As New ExceptionHandlerDialog(handler)
                dialog.Show()
                ' The report text box holds the InnerText of the handler's XML report.
                Assert.Equal(handler.Xml.InnerText, Find(Of TextBox)(dialog, "txtMessage").Text)
                Dim message As String = Nothing
                WhenMessageBoxOpens(Sub(box, text)
                                        message = text
                                        box.Close()
                                    End Sub)
                ' The menu item is a non-public property, so it is read through reflection.
                ' PerformClick sends the report.
                CType(GetType(ExceptionHandlerDialog).GetProperty("InternetToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ToolStripMenuItem).PerformClick()
                Assert.Contains("erfolgreich versendet", message)
            End Using
            ' After the dialog is gone, the file written by the server must contain the
            ' exception's message.
            Assert.Contains("Fehler beim Speichern", File.ReadAllText(received))
        Finally
            ' The proxy is restored, the server stopped and its file removed even when an
            ' assertion above fails.
            WebRequest.DefaultWebProxy = previousProxy
            server.Kill()
            File.Delete(received)
        End Try
    End Sub

End Class
