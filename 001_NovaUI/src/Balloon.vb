Imports System.ComponentModel

''' <summary>
''' Balloon help: per control a title and a text, shown as a balloon tip while the control is active.
''' </summary>
<ProvideProperty("Active", GetType(Control))>
<ProvideProperty("BalloonText", GetType(Control))>
<ProvideProperty("BalloonTitle", GetType(Control))>
Public Class Balloon
    Inherits Component
    Implements IExtenderProvider

    ''' <summary>
    ''' One ToolTip serves every extended control; IsBalloon draws each tip as a balloon.
    ''' </summary>
    Private ReadOnly mToolTip As New ToolTip With {.IsBalloon = True}
    ''' <summary>
    ''' Per-control settings are kept in three dictionaries; a control with no entry reads as
    ''' inactive, with empty text and an empty title.
    ''' </summary>
    Private ReadOnly mActive As New Dictionary(Of Control, Boolean)
    Private ReadOnly mText As New Dictionary(Of Control, String)
    Private ReadOnly mTitle As New Dictionary(Of Control, String)

    Public Enum BalloonAlignment
        TopRight
    End Enum

    Public Enum TooltipIcon
        ''' <summary>
        ''' The value equals ToolTipIcon.Info, so the casts in Icon convert between the two enums
        ''' directly.
        ''' </summary>
        Info = System.Windows.Forms.ToolTipIcon.Info
    End Enum

    ''' <summary>Where the balloon points at its control; the system places the balloon tip.</summary>
    Public Property Align As BalloonAlignment
    Public Property AbsolutePositioning As Boolean
    Public Property Center As Boolean
    Public Property MaxWidth As Integer

    Public Property BackColor As Color
        Get
            Return mToolTip.BackColor
        End Get
        Set(ByVal value As Color)
            mToolTip.BackColor = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return mToolTip.ForeColor
        End Get
        Set(ByVal value As Color)
            mToolTip.ForeColor = value
        End Set
    End Property

    Public Property Icon As TooltipIcon
        Get
            Return CType(mToolTip.ToolTipIcon, TooltipIcon)
        End Get
        Set(ByVal value As TooltipIcon)
            mToolTip.ToolTipIcon = CType(value, ToolTipIcon)
        End Set
    End Property

    ''' <summary>
    ''' Adding itself to the container ties this component's disposal to the container. The Popup
    ''' handler sets the title each time a tip is about to show.
    ''' </summary>
    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
        AddHandler mToolTip.Popup, AddressOf ToolTip_Popup
    End Sub

    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        Return TypeOf extendee Is Control
    End Function

    Public Function GetActive(ByVal control As Control) As Boolean
        Return mActive.ContainsKey(control) AndAlso mActive(control)
    End Function

    ''' <summary>
    ''' The setters for Active and BalloonText recompute the tip at once, so the order in which they
    ''' are set does not matter.
    ''' </summary>
    Public Sub SetActive(ByVal control As Control, ByVal value As Boolean)
        mActive(control) = value
        UpdateTip(control)
    End Sub

    Public Function GetBalloonText(ByVal control As Control) As String
        Return If(mText.ContainsKey(control), mText(control), "")
    End Function

    Public Sub SetBalloonText(ByVal control As Control, ByVal value As String)
        mText(control) = value
        UpdateTip(control)
    End Sub

    Public Function GetBalloonTitle(ByVal control As Control) As String
        Return If(mTitle.ContainsKey(control), mTitle(control), "")
    End Function

    ''' <summary>
    ''' No UpdateTip call is needed here, because the title is not stored per control in the
    ''' ToolTip; ToolTip_Popup reads it each time a tip opens.
    ''' </summary>
    Public Sub SetBalloonTitle(ByVal control As Control, ByVal value As String)
        mTitle(control) = value
    End Sub

    ''' <summary>
    ''' A tip is set only when the control is active and its text is not empty; otherwise SetToolTip
    ''' with Nothing removes any tip. For example, turning Active off on a control with text "Hilfe"
    ''' removes its tip.
    ''' </summary>
    Private Sub UpdateTip(ByVal control As Control)
        If GetActive(control) AndAlso GetBalloonText(control).Length > 0 Then
            mToolTip.SetToolTip(control, GetBalloonText(control))
        Else
            mToolTip.SetToolTip(control, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' ToolTipTitle belongs to the whole ToolTip, so it is reset from the associated control just
    ''' before each popup; without this, every balloon would show the last title set.
    ''' </summary>
    Private Sub ToolTip_Popup(ByVal sender As Object, ByVal e As PopupEventArgs)
        mToolTip.ToolTipTitle = GetBalloonTitle(e.AssociatedControl)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The ToolTip is disposed only when disposing is True, as from Dispose() or the container,
        ' not from a finalizer.
        If disposing Then mToolTip.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
