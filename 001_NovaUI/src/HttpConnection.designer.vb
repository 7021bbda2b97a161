<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HttpConnection
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HttpConnection))
        Me.grpSSL = New System.Windows.Forms.GroupBox
        Me.grpProxy = New System.Windows.Forms.GroupBox
        Me.optProxy2 = New System.Windows.Forms.RadioButton
        Me.optProxy3 = New System.Windows.Forms.RadioButton
        Me.optProxy1 = New System.Windows.Forms.RadioButton
        Me.optProxy0 = New System.Windows.Forms.RadioButton
        Me.pnlCustom = New System.Windows.Forms.Panel
        Me.nudProxyPort = New System.Windows.Forms.NumericUpDown
        Me.lblProxyServerPort = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtProxyServer = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.optProxyAuth2 = New System.Windows.Forms.RadioButton
        Me.optProxyAuth1 = New System.Windows.Forms.RadioButton
        Me.optProxyAuth0 = New System.Windows.Forms.RadioButton
        Me.pnlProxyCredentials = New System.Windows.Forms.Panel
        Me.lblProxyDomain = New System.Windows.Forms.Label
        Me.txtProxyDomain = New System.Windows.Forms.TextBox
        Me.txtProxyUser = New System.Windows.Forms.TextBox
        Me.txtProxyPassword = New System.Windows.Forms.TextBox
        Me.lblProxyPassword = New System.Windows.Forms.Label
        Me.lblProxyUser = New System.Windows.Forms.Label
        Me.grpAuthentification = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblAuthentificationDomain = New System.Windows.Forms.Label
        Me.txtAuthDomain = New System.Windows.Forms.TextBox
        Me.lblAuthentificationPassword = New System.Windows.Forms.Label
        Me.lblAuthentificationUser = New System.Windows.Forms.Label
        Me.txtAuthPassword = New System.Windows.Forms.TextBox
        Me.txtAuthUser = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtUrl = New System.Windows.Forms.TextBox
        Me.lblUrl = New System.Windows.Forms.Label
        Me.nudTimeOut = New System.Windows.Forms.NumericUpDown
        Me.lblTimeOut = New System.Windows.Forms.Label
        Me.pnlUrl = New System.Windows.Forms.Panel
        Me.pnlTimeOut = New System.Windows.Forms.Panel
        Me.pnlAuthentification = New System.Windows.Forms.Panel
        Me.pnlProxy = New System.Windows.Forms.Panel
        Me.grpProxyAuth = New System.Windows.Forms.GroupBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.pnlSSL = New System.Windows.Forms.Panel
        Me.BalloonHelp = New Nova.UI.Balloon(Me.components)
        Me.ChangeMonitorExtender = New Nova.UI.Extender.ChangeMonitor.ChangeMonitorExtender(Me.components)
        Me.grpProxy.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        CType(Me.nudProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProxyCredentials.SuspendLayout()
        Me.grpAuthentification.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUrl.SuspendLayout()
        Me.pnlTimeOut.SuspendLayout()
        Me.pnlAuthentification.SuspendLayout()
        Me.pnlProxy.SuspendLayout()
        Me.grpProxyAuth.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSSL.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSSL
        '
        Me.grpSSL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.grpSSL, "")
        Me.BalloonHelp.SetBalloonTitle(Me.grpSSL, "")
        Me.grpSSL.Enabled = False
        Me.grpSSL.Location = New System.Drawing.Point(0, 0)
        Me.grpSSL.Name = "grpSSL"
        Me.grpSSL.Size = New System.Drawing.Size(336, 64)
        Me.grpSSL.TabIndex = 0
        Me.grpSSL.TabStop = False
        Me.grpSSL.Text = "SSL"
        '
        'grpProxy
        '
        Me.BalloonHelp.SetActive(Me.grpProxy, True)
        Me.grpProxy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.grpProxy, "Wenn ihr Unternehmen einen Proxy-Server einsetzt, können Sie hier Ihre Zugangsdate" & _
                "n definieren. Sie können aber auch einfac die Einstellungen des Internet Explore" & _
                "rs verwenden.")
        Me.BalloonHelp.SetBalloonTitle(Me.grpProxy, "Proxy-Server")
        Me.grpProxy.Controls.Add(Me.optProxy2)
        Me.grpProxy.Controls.Add(Me.optProxy3)
        Me.grpProxy.Controls.Add(Me.optProxy1)
        Me.grpProxy.Controls.Add(Me.optProxy0)
        Me.grpProxy.Controls.Add(Me.pnlCustom)
        Me.grpProxy.Controls.Add(Me.PictureBox2)
        Me.grpProxy.Location = New System.Drawing.Point(0, 0)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(336, 120)
        Me.grpProxy.TabIndex = 0
        Me.grpProxy.TabStop = False
        Me.grpProxy.Text = "Proxy-Server"
        '
        'optProxy2
        '
        Me.optProxy2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxy2, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxy2, "")
        Me.optProxy2.Location = New System.Drawing.Point(64, 48)
        Me.optProxy2.Name = "optProxy2"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxy2, True)
        Me.optProxy2.Size = New System.Drawing.Size(256, 16)
        Me.optProxy2.TabIndex = 2
        Me.optProxy2.Text = "Dynamisch ermitteln"
        '
        'optProxy3
        '
        Me.optProxy3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxy3, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxy3, "")
        Me.optProxy3.Location = New System.Drawing.Point(64, 64)
        Me.optProxy3.Name = "optProxy3"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxy3, True)
        Me.optProxy3.Size = New System.Drawing.Size(248, 16)
        Me.optProxy3.TabIndex = 3
        Me.optProxy3.Text = "Benutzerdefinierte Einstellungen"
        '
        'optProxy1
        '
        Me.optProxy1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxy1, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxy1, "")
        Me.optProxy1.Location = New System.Drawing.Point(64, 32)
        Me.optProxy1.Name = "optProxy1"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxy1, True)
        Me.optProxy1.Size = New System.Drawing.Size(256, 16)
        Me.optProxy1.TabIndex = 1
        Me.optProxy1.Text = "Einstellungen des Internet Explorers"
        '
        'optProxy0
        '
        Me.optProxy0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxy0, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxy0, "")
        Me.optProxy0.Location = New System.Drawing.Point(64, 16)
        Me.optProxy0.Name = "optProxy0"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxy0, True)
        Me.optProxy0.Size = New System.Drawing.Size(200, 16)
        Me.optProxy0.TabIndex = 0
        Me.optProxy0.Text = "Kein Proxy-Server"
        '
        'pnlCustom
        '
        Me.pnlCustom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.pnlCustom, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlCustom, "")
        Me.pnlCustom.Controls.Add(Me.nudProxyPort)
        Me.pnlCustom.Controls.Add(Me.lblProxyServerPort)
        Me.pnlCustom.Controls.Add(Me.Label10)
        Me.pnlCustom.Controls.Add(Me.txtProxyServer)
        Me.pnlCustom.Location = New System.Drawing.Point(80, 88)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(248, 20)
        Me.pnlCustom.TabIndex = 3
        '
        'nudProxyPort
        '
        Me.BalloonHelp.SetBalloonText(Me.nudProxyPort, "")
        Me.BalloonHelp.SetBalloonTitle(Me.nudProxyPort, "")
        Me.nudProxyPort.Location = New System.Drawing.Point(184, 0)
        Me.nudProxyPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudProxyPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudProxyPort.Name = "nudProxyPort"
        Me.ChangeMonitorExtender.SetObserve(Me.nudProxyPort, True)
        Me.nudProxyPort.Size = New System.Drawing.Size(64, 20)
        Me.nudProxyPort.TabIndex = 2
        Me.nudProxyPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblProxyServerPort
        '
        Me.lblProxyServerPort.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblProxyServerPort, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblProxyServerPort, "")
        Me.lblProxyServerPort.Location = New System.Drawing.Point(0, 0)
        Me.lblProxyServerPort.Name = "lblProxyServerPort"
        Me.lblProxyServerPort.Size = New System.Drawing.Size(71, 13)
        Me.lblProxyServerPort.TabIndex = 0
        Me.lblProxyServerPort.Text = "Server / Port:"
        '
        'Label10
        '
        Me.BalloonHelp.SetBalloonText(Me.Label10, "")
        Me.BalloonHelp.SetBalloonTitle(Me.Label10, "")
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(176, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(8, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = ":"
        '
        'txtProxyServer
        '
        Me.BalloonHelp.SetBalloonText(Me.txtProxyServer, "")
        Me.BalloonHelp.SetBalloonTitle(Me.txtProxyServer, "")
        Me.txtProxyServer.Location = New System.Drawing.Point(72, 0)
        Me.txtProxyServer.Name = "txtProxyServer"
        Me.ChangeMonitorExtender.SetObserve(Me.txtProxyServer, True)
        Me.txtProxyServer.Size = New System.Drawing.Size(100, 20)
        Me.txtProxyServer.TabIndex = 1
        Me.txtProxyServer.Text = "txtProxyServer"
        '
        'PictureBox2
        '
        Me.BalloonHelp.SetBalloonText(Me.PictureBox2, "")
        Me.BalloonHelp.SetBalloonTitle(Me.PictureBox2, "")
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'optProxyAuth2
        '
        Me.optProxyAuth2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxyAuth2, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxyAuth2, "")
        Me.optProxyAuth2.Location = New System.Drawing.Point(64, 32)
        Me.optProxyAuth2.Name = "optProxyAuth2"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxyAuth2, True)
        Me.optProxyAuth2.Size = New System.Drawing.Size(200, 16)
        Me.optProxyAuth2.TabIndex = 2
        Me.optProxyAuth2.Text = "Benutzerdefinierte Anmeldung"
        '
        'optProxyAuth1
        '
        Me.optProxyAuth1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxyAuth1, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxyAuth1, "")
        Me.optProxyAuth1.Enabled = False
        Me.optProxyAuth1.Location = New System.Drawing.Point(64, 128)
        Me.optProxyAuth1.Name = "optProxyAuth1"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxyAuth1, True)
        Me.optProxyAuth1.Size = New System.Drawing.Size(200, 16)
        Me.optProxyAuth1.TabIndex = 1
        Me.optProxyAuth1.Text = "Standard-Anmeldung"
        Me.optProxyAuth1.Visible = False
        '
        'optProxyAuth0
        '
        Me.optProxyAuth0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.optProxyAuth0, "")
        Me.BalloonHelp.SetBalloonTitle(Me.optProxyAuth0, "")
        Me.optProxyAuth0.Location = New System.Drawing.Point(64, 16)
        Me.optProxyAuth0.Name = "optProxyAuth0"
        Me.ChangeMonitorExtender.SetObserve(Me.optProxyAuth0, True)
        Me.optProxyAuth0.Size = New System.Drawing.Size(200, 16)
        Me.optProxyAuth0.TabIndex = 0
        Me.optProxyAuth0.Text = "Keine Anmeldung"
        '
        'pnlProxyCredentials
        '
        Me.pnlProxyCredentials.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.pnlProxyCredentials, "Wenn ihr Unternehmen einen Proxy-Server einsetzt, können Sie hier Ihre Zugangsdate" & _
                "n definieren. Sie können aber auch einfac die Einstellungen des Internet Explore" & _
                "rs verwenden.")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlProxyCredentials, "Proxy-Server")
        Me.pnlProxyCredentials.Controls.Add(Me.lblProxyDomain)
        Me.pnlProxyCredentials.Controls.Add(Me.txtProxyDomain)
        Me.pnlProxyCredentials.Controls.Add(Me.txtProxyUser)
        Me.pnlProxyCredentials.Controls.Add(Me.txtProxyPassword)
        Me.pnlProxyCredentials.Controls.Add(Me.lblProxyPassword)
        Me.pnlProxyCredentials.Controls.Add(Me.lblProxyUser)
        Me.pnlProxyCredentials.Location = New System.Drawing.Point(80, 56)
        Me.pnlProxyCredentials.Name = "pnlProxyCredentials"
        Me.pnlProxyCredentials.Size = New System.Drawing.Size(200, 70)
        Me.pnlProxyCredentials.TabIndex = 3
        '
        'lblProxyDomain
        '
        Me.lblProxyDomain.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblProxyDomain, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblProxyDomain, "")
        Me.lblProxyDomain.Location = New System.Drawing.Point(0, 48)
        Me.lblProxyDomain.Name = "lblProxyDomain"
        Me.lblProxyDomain.Size = New System.Drawing.Size(50, 13)
        Me.lblProxyDomain.TabIndex = 4
        Me.lblProxyDomain.Text = "Domäne:"
        '
        'txtProxyDomain
        '
        Me.BalloonHelp.SetBalloonText(Me.txtProxyDomain, "")
        Me.BalloonHelp.SetBalloonTitle(Me.txtProxyDomain, "")
        Me.txtProxyDomain.Location = New System.Drawing.Point(72, 48)
        Me.txtProxyDomain.Name = "txtProxyDomain"
        Me.ChangeMonitorExtender.SetObserve(Me.txtProxyDomain, True)
        Me.txtProxyDomain.Size = New System.Drawing.Size(100, 20)
        Me.txtProxyDomain.TabIndex = 5
        Me.txtProxyDomain.Text = "txtProxyDomain"
        '
        'txtProxyUser
        '
        Me.BalloonHelp.SetBalloonText(Me.txtProxyUser, "")
        Me.BalloonHelp.SetBalloonTitle(Me.txtProxyUser, "")
        Me.txtProxyUser.Location = New System.Drawing.Point(72, 0)
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.ChangeMonitorExtender.SetObserve(Me.txtProxyUser, True)
        Me.txtProxyUser.Size = New System.Drawing.Size(100, 20)
        Me.txtProxyUser.TabIndex = 1
        Me.txtProxyUser.Text = "txtProxyUser"
        '
        'txtProxyPassword
        '
        Me.BalloonHelp.SetBalloonText(Me.txtProxyPassword, "")
        Me.BalloonHelp.SetBalloonTitle(Me.txtProxyPassword, "")
        Me.txtProxyPassword.Location = New System.Drawing.Point(72, 24)
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.ChangeMonitorExtender.SetObserve(Me.txtProxyPassword, True)
        Me.txtProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPassword.Size = New System.Drawing.Size(100, 20)
        Me.txtProxyPassword.TabIndex = 3
        Me.txtProxyPassword.Text = "txtProxyPassword"
        '
        'lblProxyPassword
        '
        Me.lblProxyPassword.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblProxyPassword, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblProxyPassword, "")
        Me.lblProxyPassword.Location = New System.Drawing.Point(0, 24)
        Me.lblProxyPassword.Name = "lblProxyPassword"
        Me.lblProxyPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblProxyPassword.TabIndex = 2
        Me.lblProxyPassword.Text = "Passwort:"
        '
        'lblProxyUser
        '
        Me.lblProxyUser.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblProxyUser, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblProxyUser, "")
        Me.lblProxyUser.Location = New System.Drawing.Point(0, 0)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Size = New System.Drawing.Size(52, 13)
        Me.lblProxyUser.TabIndex = 0
        Me.lblProxyUser.Text = "Benutzer:"
        '
        'grpAuthentification
        '
        Me.grpAuthentification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.grpAuthentification, "")
        Me.BalloonHelp.SetBalloonTitle(Me.grpAuthentification, "")
        Me.grpAuthentification.Controls.Add(Me.Panel1)
        Me.grpAuthentification.Controls.Add(Me.PictureBox1)
        Me.grpAuthentification.Location = New System.Drawing.Point(0, 0)
        Me.grpAuthentification.Name = "grpAuthentification"
        Me.grpAuthentification.Size = New System.Drawing.Size(336, 96)
        Me.grpAuthentification.TabIndex = 0
        Me.grpAuthentification.TabStop = False
        Me.grpAuthentification.Text = "Authentifizierung"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.Panel1, "")
        Me.BalloonHelp.SetBalloonTitle(Me.Panel1, "")
        Me.Panel1.Controls.Add(Me.lblAuthentificationDomain)
        Me.Panel1.Controls.Add(Me.txtAuthDomain)
        Me.Panel1.Controls.Add(Me.lblAuthentificationPassword)
        Me.Panel1.Controls.Add(Me.lblAuthentificationUser)
        Me.Panel1.Controls.Add(Me.txtAuthPassword)
        Me.Panel1.Controls.Add(Me.txtAuthUser)
        Me.Panel1.Location = New System.Drawing.Point(80, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(192, 72)
        Me.Panel1.TabIndex = 0
        '
        'lblAuthentificationDomain
        '
        Me.lblAuthentificationDomain.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblAuthentificationDomain, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblAuthentificationDomain, "")
        Me.lblAuthentificationDomain.Location = New System.Drawing.Point(0, 48)
        Me.lblAuthentificationDomain.Name = "lblAuthentificationDomain"
        Me.lblAuthentificationDomain.Size = New System.Drawing.Size(50, 13)
        Me.lblAuthentificationDomain.TabIndex = 4
        Me.lblAuthentificationDomain.Text = "Domäne:"
        '
        'txtAuthDomain
        '
        Me.BalloonHelp.SetActive(Me.txtAuthDomain, True)
        Me.BalloonHelp.SetBalloonText(Me.txtAuthDomain, "Die Remote-Domäne, an der die Anmeldung erfolgt.")
        Me.BalloonHelp.SetBalloonTitle(Me.txtAuthDomain, "Domäne")
        Me.txtAuthDomain.Location = New System.Drawing.Point(72, 48)
        Me.txtAuthDomain.Name = "txtAuthDomain"
        Me.ChangeMonitorExtender.SetObserve(Me.txtAuthDomain, True)
        Me.txtAuthDomain.Size = New System.Drawing.Size(100, 20)
        Me.txtAuthDomain.TabIndex = 5
        Me.txtAuthDomain.Text = "txtAuthDomain"
        '
        'lblAuthentificationPassword
        '
        Me.lblAuthentificationPassword.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblAuthentificationPassword, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblAuthentificationPassword, "")
        Me.lblAuthentificationPassword.Location = New System.Drawing.Point(0, 24)
        Me.lblAuthentificationPassword.Name = "lblAuthentificationPassword"
        Me.lblAuthentificationPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblAuthentificationPassword.TabIndex = 2
        Me.lblAuthentificationPassword.Text = "Passwort:"
        '
        'lblAuthentificationUser
        '
        Me.lblAuthentificationUser.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblAuthentificationUser, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblAuthentificationUser, "")
        Me.lblAuthentificationUser.Location = New System.Drawing.Point(0, 0)
        Me.lblAuthentificationUser.Name = "lblAuthentificationUser"
        Me.lblAuthentificationUser.Size = New System.Drawing.Size(52, 13)
        Me.lblAuthentificationUser.TabIndex = 0
        Me.lblAuthentificationUser.Text = "Benutzer:"
        '
        'txtAuthPassword
        '
        Me.BalloonHelp.SetBalloonText(Me.txtAuthPassword, "")
        Me.BalloonHelp.SetBalloonTitle(Me.txtAuthPassword, "")
        Me.txtAuthPassword.Location = New System.Drawing.Point(72, 24)
        Me.txtAuthPassword.Name = "txtAuthPassword"
        Me.ChangeMonitorExtender.SetObserve(Me.txtAuthPassword, True)
        Me.txtAuthPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAuthPassword.Size = New System.Drawing.Size(100, 20)
        Me.txtAuthPassword.TabIndex = 3
        Me.txtAuthPassword.Text = "TXTAUTHPASSWORD"
        '
        'txtAuthUser
        '
        Me.BalloonHelp.SetActive(Me.txtAuthUser, True)
        Me.BalloonHelp.SetBalloonText(Me.txtAuthUser, "Benutzer, welcher für die Anmeldung am Internet-Server verwendet wird")
        Me.BalloonHelp.SetBalloonTitle(Me.txtAuthUser, "Benutzer")
        Me.txtAuthUser.Location = New System.Drawing.Point(72, 0)
        Me.txtAuthUser.Name = "txtAuthUser"
        Me.ChangeMonitorExtender.SetObserve(Me.txtAuthUser, True)
        Me.txtAuthUser.Size = New System.Drawing.Size(100, 20)
        Me.txtAuthUser.TabIndex = 1
        Me.txtAuthUser.Text = "txtAuthUser"
        '
        'PictureBox1
        '
        Me.BalloonHelp.SetBalloonText(Me.PictureBox1, "")
        Me.BalloonHelp.SetBalloonTitle(Me.PictureBox1, "")
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'txtUrl
        '
        Me.BalloonHelp.SetActive(Me.txtUrl, True)
        Me.txtUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.txtUrl, "Http-Pfad zum Internet-Server. Format: http://{servername}/{filename}")
        Me.BalloonHelp.SetBalloonTitle(Me.txtUrl, "Url")
        Me.txtUrl.Location = New System.Drawing.Point(48, 0)
        Me.txtUrl.Name = "txtUrl"
        Me.ChangeMonitorExtender.SetObserve(Me.txtUrl, True)
        Me.txtUrl.Size = New System.Drawing.Size(288, 20)
        Me.txtUrl.TabIndex = 1
        Me.txtUrl.Text = "txtUrl"
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblUrl, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblUrl, "")
        Me.lblUrl.Location = New System.Drawing.Point(0, 0)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(23, 13)
        Me.lblUrl.TabIndex = 0
        Me.lblUrl.Text = "Url:"
        '
        'nudTimeOut
        '
        Me.BalloonHelp.SetActive(Me.nudTimeOut, True)
        Me.BalloonHelp.SetBalloonText(Me.nudTimeOut, "Der Zeitraum (in Sekunden), nach dem eine inaktive Verbindung als fehlerhaft abge" & _
                "brochen wird. Maximal 300 Sekunden.")
        Me.BalloonHelp.SetBalloonTitle(Me.nudTimeOut, "Timeout")
        Me.nudTimeOut.Location = New System.Drawing.Point(48, 0)
        Me.nudTimeOut.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudTimeOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTimeOut.Name = "nudTimeOut"
        Me.ChangeMonitorExtender.SetObserve(Me.nudTimeOut, True)
        Me.nudTimeOut.Size = New System.Drawing.Size(64, 20)
        Me.nudTimeOut.TabIndex = 1
        Me.nudTimeOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblTimeOut
        '
        Me.lblTimeOut.AutoSize = True
        Me.BalloonHelp.SetBalloonText(Me.lblTimeOut, "")
        Me.BalloonHelp.SetBalloonTitle(Me.lblTimeOut, "")
        Me.lblTimeOut.Location = New System.Drawing.Point(0, 0)
        Me.lblTimeOut.Name = "lblTimeOut"
        Me.lblTimeOut.Size = New System.Drawing.Size(48, 13)
        Me.lblTimeOut.TabIndex = 0
        Me.lblTimeOut.Text = "Timeout:"
        '
        'pnlUrl
        '
        Me.BalloonHelp.SetBalloonText(Me.pnlUrl, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlUrl, "")
        Me.pnlUrl.Controls.Add(Me.txtUrl)
        Me.pnlUrl.Controls.Add(Me.lblUrl)
        Me.pnlUrl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUrl.Location = New System.Drawing.Point(0, 0)
        Me.pnlUrl.Name = "pnlUrl"
        Me.pnlUrl.Size = New System.Drawing.Size(336, 24)
        Me.pnlUrl.TabIndex = 0
        '
        'pnlTimeOut
        '
        Me.BalloonHelp.SetBalloonText(Me.pnlTimeOut, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlTimeOut, "")
        Me.pnlTimeOut.Controls.Add(Me.nudTimeOut)
        Me.pnlTimeOut.Controls.Add(Me.lblTimeOut)
        Me.pnlTimeOut.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTimeOut.Location = New System.Drawing.Point(0, 24)
        Me.pnlTimeOut.Name = "pnlTimeOut"
        Me.pnlTimeOut.Size = New System.Drawing.Size(336, 24)
        Me.pnlTimeOut.TabIndex = 1
        '
        'pnlAuthentification
        '
        Me.BalloonHelp.SetBalloonText(Me.pnlAuthentification, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlAuthentification, "")
        Me.pnlAuthentification.Controls.Add(Me.grpAuthentification)
        Me.pnlAuthentification.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAuthentification.Location = New System.Drawing.Point(0, 48)
        Me.pnlAuthentification.Name = "pnlAuthentification"
        Me.pnlAuthentification.Size = New System.Drawing.Size(336, 96)
        Me.pnlAuthentification.TabIndex = 9
        '
        'pnlProxy
        '
        Me.BalloonHelp.SetBalloonText(Me.pnlProxy, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlProxy, "")
        Me.pnlProxy.Controls.Add(Me.grpProxyAuth)
        Me.pnlProxy.Controls.Add(Me.grpProxy)
        Me.pnlProxy.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProxy.Location = New System.Drawing.Point(0, 144)
        Me.pnlProxy.Name = "pnlProxy"
        Me.pnlProxy.Size = New System.Drawing.Size(336, 272)
        Me.pnlProxy.TabIndex = 10
        '
        'grpProxyAuth
        '
        Me.grpProxyAuth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BalloonHelp.SetBalloonText(Me.grpProxyAuth, "")
        Me.BalloonHelp.SetBalloonTitle(Me.grpProxyAuth, "")
        Me.grpProxyAuth.Controls.Add(Me.PictureBox3)
        Me.grpProxyAuth.Controls.Add(Me.optProxyAuth0)
        Me.grpProxyAuth.Controls.Add(Me.pnlProxyCredentials)
        Me.grpProxyAuth.Controls.Add(Me.optProxyAuth2)
        Me.grpProxyAuth.Controls.Add(Me.optProxyAuth1)
        Me.grpProxyAuth.Location = New System.Drawing.Point(0, 120)
        Me.grpProxyAuth.Name = "grpProxyAuth"
        Me.grpProxyAuth.Size = New System.Drawing.Size(336, 152)
        Me.grpProxyAuth.TabIndex = 1
        Me.grpProxyAuth.TabStop = False
        Me.grpProxyAuth.Text = "Proxy-Authentifizierung"
        '
        'PictureBox3
        '
        Me.BalloonHelp.SetBalloonText(Me.PictureBox3, "")
        Me.BalloonHelp.SetBalloonTitle(Me.PictureBox3, "")
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'pnlSSL
        '
        Me.BalloonHelp.SetBalloonText(Me.pnlSSL, "")
        Me.BalloonHelp.SetBalloonTitle(Me.pnlSSL, "")
        Me.pnlSSL.Controls.Add(Me.grpSSL)
        Me.pnlSSL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSSL.Location = New System.Drawing.Point(0, 416)
        Me.pnlSSL.Name = "pnlSSL"
        Me.pnlSSL.Size = New System.Drawing.Size(336, 64)
        Me.pnlSSL.TabIndex = 11
        '
        'BalloonHelp
        '
        Me.BalloonHelp.AbsolutePositioning = False
        Me.BalloonHelp.Align = Nova.UI.Balloon.BalloonAlignment.TopRight
        Me.BalloonHelp.BackColor = System.Drawing.SystemColors.Info
        Me.BalloonHelp.Center = False
        Me.BalloonHelp.ForeColor = System.Drawing.Color.Blue
        Me.BalloonHelp.Icon = Nova.UI.Balloon.TooltipIcon.Info
        Me.BalloonHelp.MaxWidth = 250
        Me.BalloonHelp.SetBalloonText(Me, "")
        Me.BalloonHelp.SetBalloonTitle(Me, "")
        '
        'HttpConnection
        '
        Me.Controls.Add(Me.pnlSSL)
        Me.Controls.Add(Me.pnlProxy)
        Me.Controls.Add(Me.pnlAuthentification)
        Me.Controls.Add(Me.pnlTimeOut)
        Me.Controls.Add(Me.pnlUrl)
        Me.Name = "HttpConnection"
        Me.Size = New System.Drawing.Size(336, 488)
        Me.grpProxy.ResumeLayout(False)
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        CType(Me.nudProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProxyCredentials.ResumeLayout(False)
        Me.pnlProxyCredentials.PerformLayout()
        Me.grpAuthentification.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUrl.ResumeLayout(False)
        Me.pnlUrl.PerformLayout()
        Me.pnlTimeOut.ResumeLayout(False)
        Me.pnlTimeOut.PerformLayout()
        Me.pnlAuthentification.ResumeLayout(False)
        Me.pnlProxy.ResumeLayout(False)
        Me.grpProxyAuth.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSSL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtProxyUser As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthUser As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents optProxy0 As System.Windows.Forms.RadioButton
    Friend WithEvents optProxy1 As System.Windows.Forms.RadioButton
    Friend WithEvents nudProxyPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents txtProxyDomain As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthDomain As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents BalloonHelp As Nova.UI.Balloon
    Friend WithEvents nudTimeOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlUrl As System.Windows.Forms.Panel
    Friend WithEvents pnlTimeOut As System.Windows.Forms.Panel
    Friend WithEvents pnlAuthentification As System.Windows.Forms.Panel
    Friend WithEvents pnlProxy As System.Windows.Forms.Panel
    Friend WithEvents pnlSSL As System.Windows.Forms.Panel
    Friend WithEvents grpAuthentification As System.Windows.Forms.GroupBox
    Friend WithEvents grpSSL As System.Windows.Forms.GroupBox
    Friend WithEvents grpProxy As System.Windows.Forms.GroupBox
    Friend WithEvents lblUrl As System.Windows.Forms.Label
    Friend WithEvents lblTimeOut As System.Windows.Forms.Label
    Friend WithEvents lblAuthentificationUser As System.Windows.Forms.Label
    Friend WithEvents lblAuthentificationPassword As System.Windows.Forms.Label
    Friend WithEvents lblAuthentificationDomain As System.Windows.Forms.Label
    Friend WithEvents lblProxyServerPort As System.Windows.Forms.Label
    Friend WithEvents lblProxyUser As System.Windows.Forms.Label
    Friend WithEvents lblProxyPassword As System.Windows.Forms.Label
    Friend WithEvents lblProxyDomain As System.Windows.Forms.Label
    Friend WithEvents pnlProxyCredentials As System.Windows.Forms.Panel
    Friend WithEvents optProxy3 As System.Windows.Forms.RadioButton
    Friend WithEvents optProxy2 As System.Windows.Forms.RadioButton
    Friend WithEvents optProxyAuth2 As System.Windows.Forms.RadioButton
    Friend WithEvents optProxyAuth1 As System.Windows.Forms.RadioButton
    Friend WithEvents optProxyAuth0 As System.Windows.Forms.RadioButton
    Friend WithEvents grpProxyAuth As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents ChangeMonitorExtender As Nova.UI.Extender.ChangeMonitor.ChangeMonitorExtender
End Class
