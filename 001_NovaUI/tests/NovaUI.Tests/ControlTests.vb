Imports System.Reflection
Imports Microsoft.Win32
Imports Nova.UI
Imports Nova.UI.Controls
Imports Nova.UI.Extensions

''' <summary>
''' The HttpConnection control with its balloon help, Nova.UI.Tools and its extensions, the heading
''' bar, the web browser and the focus highlighter.
''' </summary>
Public Class ControlTests

    ''' <summary>
    ''' The designer-made child controls are reached as non-public instance properties through
    ''' reflection. GetProperty returns Nothing for an unknown name, so a misspelled name ends in a
    ''' NullReferenceException rather than a clear failure.
    ''' </summary>
    Private Shared Function Member(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    <Fact>
    Public Sub HttpConnectionEditsTheSettingsObject()
        ' The control sits on a shown form so that its child controls and their Enabled state
        ' behave as they do in a running program.
        Using form As New Form(), control As New HttpConnection()
            form.Controls.Add(control)
            form.Show()
            ' A fresh control reports the defaults: proxy Keiner, port 8080, a timeout of 20, and
            ' the custom-proxy panel disabled.
            Dim fresh = control.Connection
            Assert.Equal(Nova.Utility.HttpConnection.ProxyUsageID.Keiner, fresh.Proxy)
            Assert.Equal(8080, fresh.ProxyPort)
            Assert.Equal(20, fresh.TimeOut)
            Assert.False(Member(Of Panel)(control, "pnlCustom").Enabled)

            ' The settings use proxy Spezifisch with Benutzerdefiniert authentication. Assigning
            ' them should enable both the custom-proxy panel and the credentials panel. Reading
            ' Connection back then gives an object with the same values.
            Dim settings As New Nova.Utility.HttpConnection With {
                .Url = "http://service.example/api", .TimeOut = 45, .Proxy = Nova.Utility.HttpConnection.ProxyUsageID.Spezifisch,
                .ProxyServer = "proxy.example", .ProxyPort = 3128,
                .ProxyAuthentification = Nova.Utility.HttpConnection.ProxyAuthentificationUsageID.Benutzerdefiniert, .ProxyUser = "nova"}
            control.Connection = settings
            Assert.True(Member(Of Panel)(control, "pnlCustom").Enabled)
            Assert.True(Member(Of Panel)(control, "pnlProxyCredentials").Enabled)
            Dim read = control.Connection
            Assert.Equal("http://service.example/api", read.Url)
            Assert.Equal(45, read.TimeOut)
            Assert.Equal(Nova.Utility.HttpConnection.ProxyUsageID.Spezifisch, read.Proxy)
            Assert.Equal(3128, read.ProxyPort)
            Assert.Equal("nova", read.ProxyUser)

            ' Checking the first proxy option disables the custom-proxy panel again, so the radio
            ' buttons drive the panel's state.
            Member(Of RadioButton)(control, "optProxy0").Checked = True
            Assert.False(Member(Of Panel)(control, "pnlCustom").Enabled)

            Dim changes As Integer
            ' Editing the URL box must raise ValueChanged at least once. The exact count is not
            ' fixed.
            AddHandler control.ValueChanged, Sub() changes += 1
            Member(Of TextBox)(control, "txtUrl").Text = "http://other.example"
            Assert.True(changes > 0)
        End Using
    End Sub

    <Fact>
    Public Sub HttpConnectionCheckRefusesAMalformedProxyServer()
        Using form As New Form(), control As New HttpConnection()
            form.Controls.Add(control)
            form.Show()
            ' A host name and an IPv4 address both pass Check. "%%%" and a name containing a space
            ' fail it, and a message box shows the text asserted below.
            For Each server In {"proxy.muster.local", "192.168.10.1"}
                Member(Of TextBox)(control, "txtProxyServer").Text = server
                Assert.True(control.Check())
            Next
            For Each server In {"%%%", "proxy muster"}
                Member(Of TextBox)(control, "txtProxyServer").Text = server
                Dim message As String = Nothing
                ' The handler is registered before Check because the message box stops Check until
                ' it is closed. The handler records the text and closes the box, so Check can
                ' return False.
                WhenMessageBoxOpens(Sub(box, text)
                                        message = text
                                        box.Close()
                                    End Sub)
                Assert.False(control.Check())
                Assert.Contains("Falsche Angabe für [Proxy-Server]!", message)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TranslatorTextsAndBalloonHelpFollowTheTranslation()
        ' The balloon's title and text for the group box start out as the German defaults.
        ' Translator entries are keyed by the control name, and by that name with the _HelpTitle
        ' and _HelpText suffixes. After Refresh, the caption and both balloon texts take the new
        ' values.
        Using control As New HttpConnection()
            Dim balloon = Member(Of Balloon)(control, "BalloonHelp")
            Dim grpProxy = Member(Of GroupBox)(control, "grpProxy")
            Assert.Equal("Proxy-Server", balloon.GetBalloonTitle(grpProxy))
            Assert.StartsWith("Wenn ihr Unternehmen", balloon.GetBalloonText(grpProxy))

            control.Translator("grpProxy") = "Proxy server"
            control.Translator("grpProxy_HelpTitle") = "Proxy"
            control.Translator("grpProxy_HelpText") = "Your proxy settings"
            control.Translator.Refresh()
            Assert.Equal("Proxy server", grpProxy.Text)
            Assert.Equal("Proxy", balloon.GetBalloonTitle(grpProxy))
            Assert.Equal("Your proxy settings", balloon.GetBalloonText(grpProxy))
        End Using
    End Sub

    <Fact>
    Public Sub BalloonShowsTheActiveControlsTitleAndText()
        ' The Balloon keeps a title and a text for each control. The private ToolTip carries the
        ' text only while the control is active: SetActive(True) puts it on and SetActive(False)
        ' takes it off again. The title stays stored throughout. The If(…, "") wrappers treat a
        ' Nothing tooltip as empty.
        Using form As New Form(), components As New ComponentModel.Container()
            Dim balloon As New Balloon(components)
            Dim box As New TextBox()
            form.Controls.Add(box)
            balloon.SetBalloonText(box, "Kundennummer eingeben")
            balloon.SetBalloonTitle(box, "Kunde")
            Dim tip = CType(GetType(Balloon).GetField("mToolTip", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(balloon), ToolTip)
            Assert.Equal("", If(tip.GetToolTip(box), ""))
            balloon.SetActive(box, True)
            Assert.Equal("Kundennummer eingeben", tip.GetToolTip(box))
            Assert.True(tip.IsBalloon)
            balloon.SetActive(box, False)
            Assert.Equal("", If(tip.GetToolTip(box), ""))
            Assert.Equal("Kunde", balloon.GetBalloonTitle(box))
        End Using
    End Sub

    <Fact>
    Public Sub ToolsFindTheFormCheckNumbersAndGiveIcons()
        Using form As New Form()
            Dim panel As New Panel()
            Dim box As New TextBox With {.Text = "12,5"}
            panel.Controls.Add(box)
            form.Controls.Add(panel)
            ' GetForm climbs through the parents (box, then panel, then form) to the form. A box
            ' with no parent gives Nothing.
            Assert.Same(form, Tools.GetForm(box))
            Assert.Null(Tools.GetForm(New TextBox()))

            Dim previous = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                ' The caret is at the end of "12,5", so the key "3" would give "12,53" with two
                ' decimals. That is accepted when two decimals are allowed. A letter is refused,
                ' the separator is refused when no decimals are allowed, and a Label instead of a
                ' text box gives False.
                box.SelectionStart = 4
#Disable Warning BC40000
                Assert.True(Tools.Check4DezimalZahl(box, New KeyPressEventArgs("3"c), 6, 2))
                Assert.False(Tools.Check4DezimalZahl(box, New KeyPressEventArgs("a"c), 6, 2))
                Assert.False(Tools.Check4DezimalZahl(box, New KeyPressEventArgs(","c), 6, 0))
                Assert.False(Tools.Check4DezimalZahl(New Label(), New KeyPressEventArgs("1"c), 6, 2))
#Enable Warning BC40000
                ' The extension reads the caret from the box itself. "12,53" passes with no bound,
                ' but with an upper bound of 12 it is over the bound and refused.
                Assert.True(box.IsValidDecimalNumber("3"c, 2))
                Assert.False(box.IsValidDecimalNumber("3"c, 2, 12D))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = previous
            End Try

            ' The test assembly's own file is used to get its associated icon. Small gives 16
            ' pixels wide and Large gives 32.
            Dim file = GetType(ControlTests).Assembly.Location
            Assert.Equal(16, Tools.GetAssocIcon(file, Nova.Tools.IconSize.Small).Width)
            Assert.Equal(32, Tools.GetAssocIconBitmap(file, Nova.Tools.IconSize.Large).Width)
            ' A box on a running form reports False when the argument is False. Passing True makes
            ' it return True.
            Assert.False(box.IsDesignTime(False))
            Assert.True(box.IsDesignTime(True))
        End Using
    End Sub

    <Fact>
    Public Sub MsgBoxQuestionAsksWithTheProductName()
        ' The check runs through InProgram.Run under the name of the shared method below.
        InProgram.Run("ControlTests.AskQuestion")
    End Sub

    Friend Shared Sub AskQuestion()
        Dim caption As String = Nothing
        ' Setting DialogResult on a modal form closes it. So the handler answers No, after
        ' recording the box's caption. MsgBoxQuestion must return MsgBoxResult.No, and the caption
        ' must read "NovaUI Tests".
        WhenMessageBoxOpens(Sub(box, text)
                                caption = box.Text
                                box.DialogResult = DialogResult.No
                            End Sub)
#Disable Warning BC40000
        Assert.Equal(MsgBoxResult.No, Tools.MsgBoxQuestion("Weiter?", Tools.MsgBoxQuestionID.YesNoCancel))
#Enable Warning BC40000
        Assert.Equal("NovaUI Tests", caption)
    End Sub

    <Fact>
    Public Sub HeadingPaintsItsCaptionOnAGradient()
        ' The bar runs from BackColor on the left to BackColor2 on the right. Near x = 2 the pixel
        ' equals the start colour exactly. Near x = 395 the red channel has climbed from 56 to
        ' above 200, on its way to white's 255.
        Using heading As New Ueberschrift With {.Caption = "Kunden", .Size = New Size(400, 30), .BackColor = Color.FromArgb(56, 104, 172), .BackColor2 = Color.White}
            Using picture As New Bitmap(400, 30)
                heading.DrawToBitmap(picture, New Rectangle(0, 0, 400, 30))
                Assert.Equal(Color.FromArgb(56, 104, 172).ToArgb(), picture.GetPixel(2, 28).ToArgb())
                Assert.True(picture.GetPixel(395, 28).R > 200)
            End Using
            ' a strip repainted alone gets the colours of the whole bar
            Dim painted = Function(clip As Rectangle) As Integer
                              Using picture As New Bitmap(400, 30), g = Graphics.FromImage(picture)
                                  GetType(Ueberschrift).GetMethod("OnPaintBackground", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(heading, {New PaintEventArgs(g, clip)})
                                  Return picture.GetPixel(200, 28).ToArgb()
                              End Using
                          End Function
            Assert.Equal(painted(New Rectangle(0, 0, 400, 30)), painted(New Rectangle(150, 0, 100, 30)))
        End Using
    End Sub

    <Fact>
    Public Sub WebBrowserWritesTheEmulationValueForTheProgram()
        ' This is the FEATURE_BROWSER_EMULATION key for the current user. The value for this
        ' process's exe is deleted first, with False meaning no error if it is missing. That way,
        ' only creating the browser can write the value back. The expected value depends on
        ' whether the browser's major version is 11 or higher.
        Dim key = "SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
        Dim program = Process.GetCurrentProcess().ProcessName & ".exe"
        Using emulation = Registry.CurrentUser.CreateSubKey(key)
            emulation.DeleteValue(program, False)
        End Using
        Using browser As New NovaWebBrowser()
            Assert.True(browser.ScriptErrorsSuppressed)
            Using emulation = Registry.CurrentUser.OpenSubKey(key)
                Assert.Equal(If(browser.Version.Major >= 11, 11001, 7000), CInt(emulation.GetValue(program)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FocusedControlIsTintedAndGetsItsColourBack()
        ' The highlighter paints the focused control in FocusBackColor and gives the previous
        ' control its own colour back. Read-only and excluded boxes are never tinted. A ComboBox
        ' inside a panel is tinted. The inner control of a RadTextBox on a docking-tab page is
        ' tinted too, while the ComboBox loses its tint.
        Using form As New Form()
            Dim first As New TextBox()
            Dim second As New TextBox With {.Top = 30}
            Dim readOnlyBox As New TextBox With {.Top = 60, .ReadOnly = True}
            Dim excluded As New TextBox With {.Top = 90}
            Dim inPanel As New Panel With {.Top = 120}
            Dim nested As New ComboBox()
            inPanel.Controls.Add(nested)
            Dim dockingTab As New C1.Win.C1Command.C1DockingTab With {.Top = 180, .Size = New Size(200, 60)}
            Dim page As New C1.Win.C1Command.C1DockingTabPage With {.Size = New Size(200, 60)}
            Dim radBox As New Telerik.WinControls.UI.RadTextBox With {.Size = New Size(150, 20)}
            page.Controls.Add(radBox)
            dockingTab.Controls.Add(page)
            form.Controls.AddRange({first, second, readOnlyBox, excluded, inPanel, New Button With {.Top = 150}, dockingTab})
            Using highlighter As New FocusPositionHighlighter With {.FocusBackColor = Color.Yellow}
                highlighter.Exclude(excluded)
                highlighter.Form = form
                Dim normal = first.BackColor
                form.Show()
                first.Focus()
                ' Application.DoEvents lets the queued focus messages run before the colours are
                ' checked.
                Application.DoEvents()
                Assert.Equal(Color.Yellow, first.BackColor)
                second.Focus()
                Application.DoEvents()
                Assert.Equal(normal, first.BackColor)
                Assert.Equal(Color.Yellow, second.BackColor)
                readOnlyBox.Focus()
                excluded.Focus()
                Application.DoEvents()
                Assert.NotEqual(Color.Yellow, readOnlyBox.BackColor)
                Assert.NotEqual(Color.Yellow, excluded.BackColor)
                nested.Focus()
                Application.DoEvents()
                Assert.Equal(Color.Yellow, nested.BackColor)
                radBox.Controls(0).Focus()
                Application.DoEvents()
                Assert.Equal(Color.Yellow, radBox.Controls(0).BackColor)
                Assert.NotEqual(Color.Yellow, nested.BackColor)
            End Using
        End Using
    End Sub

End Class
