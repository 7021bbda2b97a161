''' <summary>
''' A user control showing a website link, an email link and a credit line in the current UI
''' language. Each link's target (Link, Email) is stored apart from the text its label shows
''' (LinkText, EmailText), so the shown text and the target can differ. The constructor builds the
''' designer layout, allows transparent backgrounds, then fills the credit labels once through
''' LoadInfo.
''' </summary>
Public Class AddressNova

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Without this style, assigning a transparent BackColor to the control throws, so it must
        ' be set before such a colour is applied.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        ' The labels are localized only here, so a UI culture changed after construction does not
        ' relabel an existing instance.
        Call LoadInfo()
    End Sub


    Private _Link As String
    Public Property Link() As String
        Get
            Return Me._Link
        End Get
        Set(ByVal value As String)
            Me._Link = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue only guides designer serialization and reset; it does not itself put this text
    ''' into the label.
    ''' </summary>
    <System.ComponentModel.DefaultValue("www.musterfirma.example")>
    Public Property LinkText() As String
        Get
            Return Me.WebsiteLinkLabel.Text
        End Get
        Set(ByVal value As String)
            Me.WebsiteLinkLabel.Text = value
        End Set
    End Property

    Private _Email As String
    Public Property Email() As String
        Get
            Return Me._Email
        End Get
        Set(ByVal value As String)
            Me._Email = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("info@musterfirma.example")>
    Public Property EmailText() As String
        Get
            Return Me.EmailLinkLabel.Text
        End Get
        Set(ByVal value As String)
            Me.EmailLinkLabel.Text = value
        End Set
    End Property

    Private Sub WebsiteLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLinkLabel.LinkClicked
        ' The wait cursor shows feedback while the shell starts the target, and it reverts once
        ' the application processes messages again.
        Cursor.Current = Cursors.WaitCursor
        ' Link holds the target and LinkText only the text shown. The two are set
        ' independently, and a click does nothing until Link is assigned.
        If Not String.IsNullOrEmpty(Link) Then Process.Start(Link)
    End Sub

    Private Sub EmailLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles EmailLinkLabel.LinkClicked
        Cursor.Current = Cursors.WaitCursor
        ' Email is passed to the shell exactly as stored, once it is assigned.
        If Not String.IsNullOrEmpty(Email) Then Process.Start(Email)
    End Sub

    Private Sub LoadInfo()

        ' Upper-casing the two-letter name lets regional cultures share a case, e.g. de-AT and
        ' de-CH both give "DE".
        Dim lstrCulture As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName.ToUpper

        Select Case lstrCulture
            Case "DE"
                Me.lblEntwicklungDer.Text = "Eine Entwicklung der"
                Me.lblLand.Text = "Deutschland"
            Case "EN"
                Me.lblEntwicklungDer.Text = "A development of"
                Me.lblLand.Text = "Germany"
            Case "FR"
                Me.lblEntwicklungDer.Text = "Un développement de"
                Me.lblLand.Text = "Allemagne"
            Case "ES"
                Me.lblEntwicklungDer.Text = "Un desarrollo de"
                Me.lblLand.Text = "Alemania"
            Case "IT"
                Me.lblEntwicklungDer.Text = "Uno sviluppo di"
                Me.lblLand.Text = "Germania"
            ' Any unlisted language, e.g. "NL", gets the same English text as "EN".
            Case Else
                Me.lblEntwicklungDer.Text = "A development of"
                Me.lblLand.Text = "Germany"
        End Select


    End Sub

End Class
