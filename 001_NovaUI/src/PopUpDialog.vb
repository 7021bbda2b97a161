' Shows a dialog with the entry program's description, version and icon plus a changeable message,
' and closes it when its parent form is next activated. Setting ParentWindow subscribes to that
' form's Activated event; the first activation restores the cursor, unsubscribes and closes the
' dialog. The wait cursor set while building the controls lasts until then.
Imports System.Reflection

''' <summary>
''' Provides a pop-up dialog.
''' </summary>
Public Class PopUpDialog

#Region " Member variables"

    Private WithEvents mParentWindow As Form
#End Region

#Region " Constructor "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        SetControls()
        Me.Message = ""
    End Sub
#End Region

#Region " Properties"

    Public Property ParentWindow() As Form
        Get
            Return mParentWindow
        End Get
        Set(ByVal Value As Form)
            mParentWindow = Value
            AddHandler mParentWindow.Activated, AddressOf OnParentActivated
        End Set
    End Property

    ''' <summary>
    ''' Both colours live in the panels' background colours rather than in fields.
    ''' </summary>
    Public Property DarkColor() As Color
        Get
            Return pnlDown.BackColor
        End Get
        Set(ByVal Value As Color)
            pnlDown.BackColor = Value
        End Set
    End Property

    Public Property LightColor() As Color
        Get
            Return pnlUp.BackColor
        End Get
        Set(ByVal Value As Color)
            pnlUp.BackColor = Value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal Value As String)
            lblMessage.Text = Value
            ' Refresh repaints at once, so a new message shows even while the caller keeps the UI
            ' thread busy.
            Me.Refresh()
        End Set
    End Property

#End Region

#Region " Private methods "
    ''' <summary>
    ''' The large icon is drawn into a new bitmap sized to picIcon, offset by one pixel, and the
    ''' source bitmap and Graphics are disposed once copied.
    ''' </summary>
    Private Sub SetControls()
        Dim fileVer As FileVersionInfo
        Dim bmpIcon As Bitmap
        Dim bmpTemp As Bitmap
        Dim grpBT As Graphics

        Me.Cursor = Cursors.WaitCursor

        fileVer = Nova.Tools.GetExeVersion()

        Me.Text = fileVer.FileDescription
        Me.lblTitle.Text = fileVer.FileDescription
        Me.lblVer.Text = "Version " & fileVer.FileVersion

        Me.Icon = Tools.GetAssocIcon(Assembly.GetEntryAssembly.Location, Nova.Tools.IconSize.Small)
        bmpIcon = Tools.GetAssocIconBitmap(Assembly.GetEntryAssembly.Location, Nova.Tools.IconSize.Large)
        bmpTemp = New Bitmap(Me.picIcon.Width, Me.picIcon.Height)

        grpBT = Graphics.FromImage(bmpTemp)
        grpBT.DrawImage(bmpIcon, 1, 1, Me.picIcon.Width, Me.picIcon.Height)
        grpBT.Dispose()
        bmpIcon.Dispose()

        Me.picIcon.Image = bmpTemp

        fileVer = Nothing

    End Sub

#End Region

#Region " Event Handlers "
    Private Sub PopUpDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Removing the handler before closing makes this run once, so later activations of the parent
    ''' do nothing here.
    ''' </summary>
    Private Sub OnParentActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
        RemoveHandler mParentWindow.Activated, AddressOf OnParentActivated
        Me.Close()
    End Sub

#End Region

End Class
