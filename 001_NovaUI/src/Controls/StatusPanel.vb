' Shows a caption bar with a gradient background, an idle or running picture and a status line.
' Setting Status swaps the two pictures and replaces StatusText with a fixed text. Every change to
' StatusText, Progress or ShowProgress goes through RefreshStatusTextLabel, which appends a
' percentage only while running with ShowProgress on. Caption goes straight to its own label.
Imports System.ComponentModel

Namespace Controls
Public Class StatusPanel
    Inherits System.Windows.Forms.UserControl

#Region "Eigenschaften"

    ''' <summary>
    ''' Values start at 1, which the DefaultValue of Status relies on to mean Idle.
    ''' </summary>
    Public Enum StatusID
        Idle = 1
        Running = 2
    End Enum

    ''' <summary>
    ''' Initial values match the DefaultValue attributes, so the designer serializes only changed
    ''' values.
    ''' </summary>
    Private mintProgress As Integer
    Private mstrCaption As String = "Status"
    Private mstrStatusText As String = "Bereit"
    Private menStatus As StatusID = StatusID.Idle
    Private mbShowProgress As Boolean

#End Region

#Region "Eigenschaften aktuallisieren"

    ''' <summary>
    ''' Ob der Progress angezeigt werden soll
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    <DefaultValue(False)>
    Public Property ShowProgress() As Boolean
        Get
            Return mbShowProgress
        End Get
        Set(ByVal value As Boolean)
            mbShowProgress = value

            RefreshStatusTextLabel()
        End Set
    End Property

    ''' <summary>
    ''' Der aktuelle Progressbetrag
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    <DefaultValue(GetType(Integer), "0")>
    Public Property Progress() As Integer
        Get
            Return mintProgress
        End Get
        Set(ByVal value As Integer)
            ' The range is inclusive, so 0 and 100 are accepted, while -1 or 101 throws before the
            ' field changes.
            If value < 0 Or value > 100 Then
                Throw New System.ArgumentOutOfRangeException("value", "Der Wert " & value & " ist für Value ungültig. Value sollte zwischen 0 und 100 liegen.")
            End If
            mintProgress = value

            RefreshStatusTextLabel()
        End Set
    End Property

    ''' <summary>
    ''' Der Captiontext
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <DefaultValue(GetType(String), "Status")>
    Public Property Caption() As String
        Get
            Return mstrCaption
        End Get
        Set(ByVal value As String)
            mstrCaption = value
            Me.lblCaption.Text = mstrCaption
        End Set
    End Property

    ''' <summary>
    ''' Der Statustext
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <DefaultValue(GetType(String), "Bereit")>
    Public Property StatusText() As String
        Get
            Return mstrStatusText
        End Get
        Set(ByVal value As String)
            mstrStatusText = value
            RefreshStatusTextLabel()
        End Set
    End Property

    ''' <summary>
    ''' Der aktuelle Status (aktiv/nicht aktiv)
    ''' </summary>
    ''' <value>StatusID</value>
    ''' <returns>StatusID</returns>
    <DefaultValue(GetType(StatusID), "1")>
    Public Property Status() As StatusID
        Get
            Return menStatus
        End Get
        Set(ByVal value As StatusID)
            ' Setting Status overwrites any earlier StatusText, so a custom text must be assigned
            ' after Status. Any value other than Idle or Running only stores the field.
            menStatus = value
            Select Case menStatus
                Case StatusID.Idle
                    Me.PictureBoxIdle.Visible = True
                    Me.PictureBoxRunning.Visible = False
                    Me.PictureBoxRunning.Enabled = False
                    ' This goes through the StatusText property so that the label is refreshed
                    ' with the new status.
                    StatusText = "Bereit"
                Case StatusID.Running
                    Me.PictureBoxIdle.Visible = False
                    Me.PictureBoxRunning.Visible = True
                    Me.PictureBoxRunning.Enabled = True
                    StatusText = "Wird ausgeführt"
            End Select
        End Set
    End Property

    Public Sub RefreshStatusTextLabel()
        ' The plain text is set first, so statuses outside the two cases still show StatusText
        ' without a percentage.
        Me.lblStatus.Text = mstrStatusText
        ' Überprüfen ob Status = "Wird ausgeführt" aber kein Progress angezeigt werden darf.
        Select Case menStatus
            Case StatusID.Idle
                lblStatus.Text = mstrStatusText
            Case StatusID.Running
                If ShowProgress Then
                    ' For example, StatusText "Wird ausgeführt" with Progress 40 and ShowProgress
                    ' on gives "Wird ausgeführt (40%)".
                    lblStatus.Text = mstrStatusText & " (" & mintProgress.ToString & "%)"
                Else
                    lblStatus.Text = mstrStatusText
                End If
        End Select

    End Sub

#End Region

#Region "Methoden"


    Private Sub pnlCaption_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCaption.Paint

        Dim lrctargetrect As Rectangle
        ' The gradient runs diagonally from dark grey at the top left to light grey at the bottom
        ' right across this rectangle.
        lrctargetrect = pnlCaption.Bounds

        Dim lobjBrush As Drawing2D.LinearGradientBrush
        lobjBrush = New Drawing2D.LinearGradientBrush(lrctargetrect, Color.FromArgb(255, 100, 100, 100), Color.FromArgb(255, 191, 191, 191), Drawing2D.LinearGradientMode.ForwardDiagonal)
        e.Graphics.FillRectangle(lobjBrush, lrctargetrect)
        ' The brush is disposed right after filling, since a new one is created on every paint.
        lobjBrush.Dispose()

    End Sub

#End Region

End Class
End Namespace
