Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlCaption = New System.Windows.Forms.Panel()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PictureBoxIdle = New System.Windows.Forms.PictureBox()
        Me.PictureBoxRunning = New System.Windows.Forms.PictureBox()
        Me.pnlCaption.SuspendLayout()
        CType(Me.PictureBoxIdle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRunning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCaption
        '
        Me.pnlCaption.Controls.Add(Me.lblCaption)
        Me.pnlCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCaption.Location = New System.Drawing.Point(0, 0)
        Me.pnlCaption.Name = "pnlCaption"
        Me.pnlCaption.Size = New System.Drawing.Size(181, 19)
        Me.pnlCaption.TabIndex = 17
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.lblCaption.Location = New System.Drawing.Point(3, 3)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(175, 13)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(45, 25)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(133, 32)
        Me.lblStatus.TabIndex = 20
        Me.lblStatus.Text = "Bereit"
        '
        'PictureBoxIdle
        '
        Me.PictureBoxIdle.Enabled = False
        Me.PictureBoxIdle.Image = Global.Nova.UI.My.Resources.Resources.idle
        Me.PictureBoxIdle.Location = New System.Drawing.Point(3, 25)
        Me.PictureBoxIdle.Name = "PictureBoxIdle"
        Me.PictureBoxIdle.Size = New System.Drawing.Size(36, 32)
        Me.PictureBoxIdle.TabIndex = 21
        Me.PictureBoxIdle.TabStop = False
        '
        'PictureBoxRunning
        '
        Me.PictureBoxRunning.Enabled = False
        Me.PictureBoxRunning.Image = Global.Nova.UI.My.Resources.Resources.running
        Me.PictureBoxRunning.Location = New System.Drawing.Point(3, 25)
        Me.PictureBoxRunning.Name = "PictureBoxRunning"
        Me.PictureBoxRunning.Size = New System.Drawing.Size(36, 32)
        Me.PictureBoxRunning.TabIndex = 22
        Me.PictureBoxRunning.TabStop = False
        Me.PictureBoxRunning.Visible = False
        '
        'StatusPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PictureBoxRunning)
        Me.Controls.Add(Me.PictureBoxIdle)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pnlCaption)
        Me.Name = "StatusPanel"
        Me.Size = New System.Drawing.Size(181, 64)
        Me.pnlCaption.ResumeLayout(False)
        CType(Me.PictureBoxIdle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRunning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCaption As System.Windows.Forms.Panel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBoxIdle As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxRunning As System.Windows.Forms.PictureBox

End Class
End Namespace
