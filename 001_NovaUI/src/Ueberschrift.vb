Imports System
Imports System.Windows.Forms.Screen
Imports Telerik.WinControls.UI
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

''' <summary>
''' Heading bar with the caption in white bold 18 pt at the top left, on a solid BackColor block as
''' wide as the text. The rest of the width fades towards BackColor2.
''' </summary>
Public Class Ueberschrift
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

    Private mstrCaption As String = "Überschrift"
    Private mBackColor2 As System.Drawing.Color = Color.White

    <DefaultValue("Überschrift")>
    Public Property Caption() As String
        <DebuggerStepThrough()> Get
            Return mstrCaption
        End Get
        <DebuggerStepThrough()> Set(ByVal value As String)
            mstrCaption = value
            ' Refresh repaints at once, so a new caption appears without waiting for the next
            ' paint.
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Matches the colour that InitializeComponent assigns.
    ''' </summary>
    <DefaultValue("56; 104; 172")>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
        End Set
    End Property

    Public Property BackColor2() As System.Drawing.Color
        Get
            Return mBackColor2
        End Get
        Set(ByVal value As System.Drawing.Color)
            mBackColor2 = value
            Me.Refresh()
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Das Benutzersteuerelement 'Überschrift' soll bei jeder Veränderung
        ' der Größe neu gezeichnet werden, damit der Text immer oben links
        ' angeordnet wird.
        Me.ResizeRedraw = True

    End Sub
#End Region

#Region "Overrides"

    ''' <summary>
    ''' The whole surface is painted here. The gradient is filled first, then the solid block over
    ''' it, then the text last, so the caption never sits on the gradient.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Schriftarten für die darzustellenden Texte legen
        Dim fnt As New System.Drawing.Font("Microsoft Sans Serif", 18, FontStyle.Bold)

        ' Ausmaße der Texte berechnen
        Dim szCaption As SizeF = e.Graphics.MeasureString(Caption, fnt)

        ' Farbpinsel zum Zeichnen des Textes und des Rechtecks deklarieren und
        ' vorbelegen
        Dim b As New System.Drawing.SolidBrush(Me.BackColor)

        ' Das Rechteck, das die Hintergrundfarbe erhalten soll,
        ' festlegen
        Dim r As New System.Drawing.Rectangle(0, 0, CInt(szCaption.Width) + 5, Me.Height)

        ' Farbverlauf von BackColor nach BackColor2, der das
        ' 'Überschrift' Steuerelement ausfüllt.
        Dim b2 As New Drawing2D.LinearGradientBrush(New System.Drawing.Point(szCaption.Width, 0),
           New System.Drawing.Point(Me.Width, 0 + 5), Me.BackColor, Me.BackColor2)

        ' zu zeichnendes Rechteck ausfüllen
        e.Graphics.FillRectangle(b2, e.ClipRectangle)

        ' zu füllendes Rechteck mit b zeichnen
        e.Graphics.FillRectangle(b, r)

        ' Den Text der Überschrift im Rechteck weiss ausgeben
        e.Graphics.DrawString(Caption, fnt, System.Drawing.Brushes.White,
           New PointF(0, 0))

        fnt.Dispose()
        b.Dispose()
        b2.Dispose()

    End Sub
#End Region

#Region "Methods"
    Private Sub Ueberschrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The heading never takes keyboard focus.
        Me.TabStop = False
    End Sub

#End Region

End Class
