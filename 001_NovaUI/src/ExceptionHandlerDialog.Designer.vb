<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExceptionHandlerDialog
    Inherits BaseDialog

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExceptionHandlerDialog))
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.OptionenToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InternetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateiSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessage.Location = New System.Drawing.Point(128, 88)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(368, 256)
        Me.txtMessage.TabIndex = 0
        Me.txtMessage.Text = "txtMessage"
        '
        'ToolStrip
        '
        Me.ToolStrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionenToolStripDropDownButton})
        Me.ToolStrip.Location = New System.Drawing.Point(128, 352)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(120, 25)
        Me.ToolStrip.TabIndex = 1
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'OptionenToolStripDropDownButton
        '
        Me.OptionenToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendenToolStripMenuItem, Me.DateiSpeichernToolStripMenuItem})
        Me.OptionenToolStripDropDownButton.Image = CType(resources.GetObject("OptionenToolStripDropDownButton.Image"), System.Drawing.Image)
        Me.OptionenToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptionenToolStripDropDownButton.Name = "OptionenToolStripDropDownButton"
        Me.OptionenToolStripDropDownButton.Size = New System.Drawing.Size(86, 22)
        Me.OptionenToolStripDropDownButton.Text = "Optionen"
        '
        'SendenToolStripMenuItem
        '
        Me.SendenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InternetToolStripMenuItem})
        Me.SendenToolStripMenuItem.Name = "SendenToolStripMenuItem"
        Me.SendenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SendenToolStripMenuItem.Text = "Senden"
        '
        'InternetToolStripMenuItem
        '
        Me.InternetToolStripMenuItem.Name = "InternetToolStripMenuItem"
        Me.InternetToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.InternetToolStripMenuItem.Text = "Internet"
        '
        'DateiSpeichernToolStripMenuItem
        '
        Me.DateiSpeichernToolStripMenuItem.Name = "DateiSpeichernToolStripMenuItem"
        Me.DateiSpeichernToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DateiSpeichernToolStripMenuItem.Text = "Als Datei speichern"
        '
        'ExceptionHandlerDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 383)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.txtMessage)
        Me.Name = "ExceptionHandlerDialog"
        Me.Controls.SetChildIndex(Me.txtMessage, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OptionenToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InternetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateiSpeichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
