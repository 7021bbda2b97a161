' Lets a user edit the settings of a Utility.HttpConnection (URL, timeout, authentication, proxy
' choice, proxy credentials) in a composite control. ReadData copies an object into the controls
' and WriteData builds a fresh object from them; the Connection property is the only path between
' the two. The constructor registers captions and messages with a ComponentTranslator, and then
' resets every field to its defaults by assigning Nothing to Connection. Paired Visible and
' Enabled properties hide or lock whole panels. Edits picked up by the change monitor are passed
' on as ValueChanged.
Imports System.ComponentModel

Public Class HttpConnection : Inherits UserControl
    ''' <summary>
    ''' Declared WithEvents so that mTranslator_Refreshed can handle its Refreshed event through a
    ''' Handles clause.
    ''' </summary>
    Private WithEvents mTranslator As ComponentTranslator
    Public Event ValueChanged As EventHandler
    <Browsable(False), [ReadOnly](True)> Public Property Connection() As Utility.HttpConnection
        Get
            ' Each read builds a new object from the current control values, so changing the
            ' returned object has no effect on the control until it is assigned back.
            Return WriteData()
        End Get
        Set(ByVal Value As Utility.HttpConnection)
            ' Assigning Nothing does not clear the property; it resets the controls to their
            ' defaults, and a later read returns a new object holding those defaults.
            ReadData(Value)
        End Set
    End Property

    <Browsable(False), [ReadOnly](True)> Public ReadOnly Property Translator() As ComponentTranslator
        Get
            Return mTranslator
        End Get
    End Property

#Region " Appearance "
    Private mbUrlVisible As Boolean = True
    ''' <summary>
    ''' Each Appearance property keeps its own flag and forwards it to one panel, so the getter
    ''' returns the last value set even while the panel's effective state also depends on its
    ''' parents.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property UrlVisible() As Boolean
        Get
            Return mbUrlVisible
        End Get
        Set(ByVal Value As Boolean)
            mbUrlVisible = Value
            pnlUrl.Visible = Value
        End Set
    End Property

    Private mbUrlEnabled As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property UrlEnabled() As Boolean
        Get
            Return mbUrlEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbUrlEnabled = Value
            pnlUrl.Enabled = Value
        End Set
    End Property

    Private mbTimeoutVisible As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property TimeoutVisible() As Boolean
        Get
            Return mbTimeoutVisible
        End Get
        Set(ByVal Value As Boolean)
            mbTimeoutVisible = Value
            pnlTimeOut.Visible = Value
        End Set
    End Property

    Private mbTimeoutEnabled As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property TimeoutEnabled() As Boolean
        Get
            Return mbTimeoutEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbTimeoutEnabled = Value
            pnlTimeOut.Enabled = Value
        End Set
    End Property

    Private mbAuthentificationVisible As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property AuthentificationVisible() As Boolean
        Get
            Return mbAuthentificationVisible
        End Get
        Set(ByVal Value As Boolean)
            mbAuthentificationVisible = Value
            pnlAuthentification.Visible = Value
        End Set
    End Property

    Private mbAuthentificationEnabled As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property AuthentificationEnabled() As Boolean
        Get
            Return mbAuthentificationEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbAuthentificationEnabled = Value
            pnlAuthentification.Enabled = Value
        End Set
    End Property

    Private mbProxyVisible As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property ProxyVisible() As Boolean
        Get
            Return mbProxyVisible
        End Get
        Set(ByVal Value As Boolean)
            mbProxyVisible = Value
            pnlProxy.Visible = Value
        End Set
    End Property

    Private mbProxyEnabled As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property ProxyEnabled() As Boolean
        Get
            Return mbProxyEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbProxyEnabled = Value
            pnlProxy.Enabled = Value
        End Set
    End Property

    Private mbSslVisible As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property SslVisible() As Boolean
        Get
            Return mbSslVisible
        End Get
        Set(ByVal Value As Boolean)
            mbSslVisible = Value
            pnlSSL.Visible = Value
        End Set
    End Property

    Private mbSslEnabled As Boolean = True
    <Browsable(True), [ReadOnly](False), DefaultValue(True)> Public Property SslEnabled() As Boolean
        Get
            Return mbSslEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbSslEnabled = Value
            pnlSSL.Enabled = Value
        End Set
    End Property
#End Region

#Region " Public Members "
    Public Function Check() As Boolean
        ' An empty proxy server passes. Otherwise the field fails only when neither pattern
        ' accepts it; the non-short-circuit Or runs both checks either way.
        If (txtProxyServer.TextLength > 0 AndAlso Not (Nova.Tools.IsValidForPattern(txtProxyServer.Text, "(\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3})") Or Nova.Tools.IsValidForPattern(txtProxyServer.Text, "([\w-\.]+)"))) Then
            ' The message comes from the translator, so it follows the current language, or the
            ' default text registered in the constructor.
            MsgBox(mTranslator.Item("msgWrongProxyServer"), MsgBoxStyle.Exclamation)
            ' Focus goes to the faulty field, and the False result lets the caller stop saving.
            txtProxyServer.Focus()
            Return False
        End If
        Return True
    End Function
#End Region

#Region " Private Functions "
    Private Sub ReadData(ByVal c As Utility.HttpConnection)
        If (c Is Nothing) Then
            ' In a radio group, checking the first button unchecks its siblings, so the "Keiner"
            ' proxy mode and "Keiner" proxy authentication become the defaults.
            optProxy0.Checked = True
            optProxyAuth0.Checked = True
            txtUrl.Text = ""
            txtAuthUser.Text = ""
            txtAuthPassword.Text = ""
            txtAuthDomain.Text = ""
            txtProxyServer.Text = ""
            ' These defaults give port 8080 and a 20 second timeout. Both lie inside the designer
            ' ranges of 1..65535 and 1..300.
            nudProxyPort.Value = 8080
            txtProxyUser.Text = ""
            txtProxyPassword.Text = ""
            txtProxyDomain.Text = ""
            nudTimeOut.Value = 20
        Else
            txtUrl.Text = c.Url

            txtAuthUser.Text = c.AuthentificationUser
            txtAuthPassword.Text = c.AuthentificationPassword
            txtAuthDomain.Text = c.AuthentificationDomain

            ' Each button is given the result of its own comparison. A Proxy value that matches
            ' none of the four leaves all of them unchecked, and WriteData then sets no Proxy
            ' value at all.
            optProxy0.Checked = c.Proxy = Utility.HttpConnection.ProxyUsageID.Keiner
            optProxy1.Checked = c.Proxy = Utility.HttpConnection.ProxyUsageID.IExplorer
            optProxy2.Checked = c.Proxy = Utility.HttpConnection.ProxyUsageID.Dynamisch
            optProxy3.Checked = c.Proxy = Utility.HttpConnection.ProxyUsageID.Spezifisch

            ' The same matching is used for proxy authentication across its three buttons.
            optProxyAuth0.Checked = c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Keiner
            optProxyAuth1.Checked = c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Standard
            optProxyAuth2.Checked = c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Benutzerdefiniert

            txtProxyServer.Text = c.ProxyServer
            ' NumericUpDown throws if ProxyPort is outside 1..65535. The same applies below for
            ' TimeOut outside 1..300.
            nudProxyPort.Value = c.ProxyPort
            txtProxyUser.Text = c.ProxyUser
            txtProxyPassword.Text = c.ProxyPassword
            txtProxyDomain.Text = c.ProxyDomain

            nudTimeOut.Value = c.TimeOut
        End If

        ' Panel state is set directly because CheckedChanged fires only when a value really
        ' changes. During construction optProxy3 stays False, so without these lines the panels
        ' would keep their designer state.
        pnlCustom.Enabled = optProxy3.Checked
        pnlProxyCredentials.Enabled = optProxyAuth2.Checked
    End Sub

    Private Function WriteData() As Utility.HttpConnection
        Dim c As New Utility.HttpConnection()

        c.Url = txtUrl.Text

        c.AuthentificationUser = txtAuthUser.Text
        c.AuthentificationPassword = txtAuthPassword.Text
        c.AuthentificationDomain = txtAuthDomain.Text

        ' NumericUpDown.Value is a Decimal, and Convert.ToInt32 rounds it to the nearest integer.
        c.TimeOut = Convert.ToInt32(nudTimeOut.Value)

        ' Select Case True takes the first checked button. If none is checked, no case matches and
        ' c.Proxy keeps the value given by the HttpConnection constructor.
        Select Case True
            Case optProxy0.Checked : c.Proxy = Utility.HttpConnection.ProxyUsageID.Keiner
            Case optProxy1.Checked : c.Proxy = Utility.HttpConnection.ProxyUsageID.IExplorer
            Case optProxy2.Checked : c.Proxy = Utility.HttpConnection.ProxyUsageID.Dynamisch
            Case optProxy3.Checked : c.Proxy = Utility.HttpConnection.ProxyUsageID.Spezifisch
        End Select

        Select Case True
            Case optProxyAuth0.Checked : c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Keiner
            Case optProxyAuth1.Checked : c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Standard
            Case optProxyAuth2.Checked : c.ProxyAuthentification = Utility.HttpConnection.ProxyAuthentificationUsageID.Benutzerdefiniert
        End Select

        c.ProxyServer = txtProxyServer.Text
        ' The port is always written, even when no proxy is in use, so a round trip keeps whatever
        ' the user typed in the disabled panel.
        c.ProxyPort = Convert.ToInt32(nudProxyPort.Value)
        c.ProxyUser = txtProxyUser.Text
        c.ProxyPassword = txtProxyPassword.Text
        c.ProxyDomain = txtProxyDomain.Text

        Return c
    End Function
#End Region

#Region " Form Handlers "
    Private Sub HttpConnection_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        mTranslator = New ComponentTranslator()

        ' Each registered control's caption is handled by the translator, which is why only these
        ' controls follow a language change.
        mTranslator.Add(grpAuthentification)
        mTranslator.Add(grpProxy)
        mTranslator.Add(grpSSL)
        mTranslator.Add(lblUrl)
        mTranslator.Add(lblTimeOut)
        mTranslator.Add(lblAuthentificationUser)
        mTranslator.Add(lblAuthentificationPassword)
        mTranslator.Add(lblAuthentificationDomain)
        mTranslator.Add(optProxy0)
        mTranslator.Add(optProxy1)
        mTranslator.Add(optProxy2)
        mTranslator.Add(optProxy3)
        mTranslator.Add(optProxyAuth0)
        mTranslator.Add(optProxyAuth1)
        mTranslator.Add(optProxyAuth2)
        mTranslator.Add(grpProxyAuth)
        mTranslator.Add(lblProxyServerPort)
        mTranslator.Add(lblProxyUser)
        mTranslator.Add(lblProxyPassword)
        mTranslator.Add(lblProxyDomain)

        ' Registers the default text shown by Check under the key that Check looks up.
        mTranslator.Add("msgWrongProxyServer", "Falsche Angabe für [Proxy-Server]!")
        ' The balloon help of grpProxy is stored under two keys, so that translated versions can
        ' be written back in mTranslator_Refreshed.
        mTranslator.Add("grpProxy_HelpTitle", BalloonHelp.GetBalloonTitle(grpProxy))
        mTranslator.Add("grpProxy_HelpText", BalloonHelp.GetBalloonText(grpProxy))

        ' Goes through the Connection setter into ReadData with Nothing, which fills in the
        ' defaults and sets the initial state of both panels.
        Connection = Nothing
    End Sub
#End Region

#Region " Translator "
    Private Sub mTranslator_Refreshed() Handles mTranslator.Refreshed
        ' Writes the translated help texts back to grpProxy after each refresh, because balloon
        ' help is not a caption the translator updates by itself.
        BalloonHelp.SetBalloonTitle(grpProxy, mTranslator("grpProxy_HelpTitle"))
        BalloonHelp.SetBalloonText(grpProxy, mTranslator("grpProxy_HelpText"))
    End Sub
#End Region

#Region "TestField"
    Private Sub optProxyAuth2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optProxyAuth2.CheckedChanged
        ' CheckedChanged also fires when the button is unchecked, so the proxy credential fields
        ' are disabled as soon as another authentication mode is chosen.
        pnlProxyCredentials.Enabled = optProxyAuth2.Checked
    End Sub

    Private Sub optProxy3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optProxy3.CheckedChanged
        ' Enables the custom proxy server and port fields only while the "Spezifisch" mode is
        ' selected.
        pnlCustom.Enabled = optProxy3.Checked
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        MsgBox(Connection.ProxyAuthentification)
    End Sub
#End Region

#Region " Events "
    Private Sub ChangeMonitorExtender_Changed(ByVal sender As Object, ByVal e As Extender.ChangeMonitor.ChangedEventArgs) Handles ChangeMonitorExtender.Changed
        ' Re-raises every change reported by the change monitor with this control as the sender,
        ' so users of the control can listen for one event and need not know about the extender.
        RaiseEvent ValueChanged(Me, New EventArgs)
    End Sub
#End Region

End Class
