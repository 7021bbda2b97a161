' Shows an exception handler's XML report in a dialog, and lets the user save it as an XML file or
' send it to a fixed support address. The handler is passed to the constructor, stored once, and
' read by both menu actions through the read-only property. Each action catches its own exceptions
' and shows the message in a message box instead of passing them on.
Imports NV.Tools.Extensions

Public Class ExceptionHandlerDialog
    Inherits BaseDialog

    Private _ExceptionHandler As Utility.ExceptionHandler

    Public Sub New(ByVal pExHandler As Utility.ExceptionHandler)
        MyBase.New()
        _ExceptionHandler = pExHandler.Check4ArgumentNull(NameOf(pExHandler), Nothing)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This must come after InitializeComponent, which creates txtMessage.
        txtMessage.Text = ExceptionHandler.Xml.InnerText
        ToolStrip.Renderer = New CustomToolStripProfessionalRenderer()

    End Sub

    Public ReadOnly Property ExceptionHandler() As Utility.ExceptionHandler
        Get
            Return _ExceptionHandler
        End Get
    End Property

    Private Sub DateiSpeichernToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DateiSpeichernToolStripMenuItem.Click
        Try
            Using lFileDialog As New SaveFileDialog
                lFileDialog.Filter = "Fehlemeldungsdateien (XML)|*.xml"
                lFileDialog.DefaultExt = "xml"
                ' The report is written only when the user confirms the dialog; cancelling writes
                ' nothing.
                If lFileDialog.ShowDialog(Me) = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ExceptionHandler.PublishXML(lFileDialog.FileName)
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub InternetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InternetToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            ExceptionHandler.Publish("http://www.vendor-support.example/notify.asp?cmd=Notify")
            ' This message is reached only when Publish returns without throwing.
            MessageBox.Show("Internet-Nachricht erfolgreich versendet!", "Nachricht versendet", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private NotInheritable Class CustomToolStripProfessionalRenderer
        Inherits ToolStripProfessionalRenderer
        ''' <summary>
        ''' The empty override draws no border, while all other painting stays with the base
        ''' renderer.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
            ' not calling the base class to avoid border paint
        End Sub
    End Class

End Class
