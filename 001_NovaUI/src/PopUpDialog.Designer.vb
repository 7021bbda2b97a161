Option Explicit On
Option Infer Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PopUpDialog
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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
		Me.pnlDown = New System.Windows.Forms.Panel()
		Me.lblVer = New System.Windows.Forms.Label()
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.pnlUp = New System.Windows.Forms.Panel()
		Me.picIcon = New System.Windows.Forms.PictureBox()
		Me.lblMessage = New System.Windows.Forms.Label()
		Me.pnlDown.SuspendLayout()
		Me.pnlUp.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlDown
		'
		Me.pnlDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(204, Byte), Integer))
		Me.pnlDown.Controls.Add(Me.lblMessage)
		Me.pnlDown.Controls.Add(Me.lblVer)
		Me.pnlDown.Controls.Add(Me.lblTitle)
		Me.pnlDown.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlDown.Location = New System.Drawing.Point(0, 160)
		Me.pnlDown.Name = "pnlDown"
		Me.pnlDown.Size = New System.Drawing.Size(520, 176)
		Me.pnlDown.TabIndex = 0
		'
		'lblVer
		'
		Me.lblVer.AutoSize = True
		Me.lblVer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVer.ForeColor = System.Drawing.Color.White
		Me.lblVer.Location = New System.Drawing.Point(20, 48)
		Me.lblVer.Name = "lblVer"
		Me.lblVer.Size = New System.Drawing.Size(38, 19)
		Me.lblVer.TabIndex = 1
		Me.lblVer.Text = "lblVer"
		'
		'lblTitle
		'
		Me.lblTitle.AutoSize = True
		Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitle.ForeColor = System.Drawing.Color.White
		Me.lblTitle.Location = New System.Drawing.Point(16, 8)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(90, 36)
		Me.lblTitle.TabIndex = 0
		Me.lblTitle.Text = "lblTitle"
		'
		'pnlUp
		'
		Me.pnlUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.pnlUp.Controls.Add(Me.picIcon)
		Me.pnlUp.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlUp.Location = New System.Drawing.Point(0, 0)
		Me.pnlUp.Name = "pnlUp"
		Me.pnlUp.Size = New System.Drawing.Size(520, 160)
		Me.pnlUp.TabIndex = 1
		'
		'picIcon
		'
		Me.picIcon.Location = New System.Drawing.Point(32, 32)
		Me.picIcon.Name = "picIcon"
		Me.picIcon.Size = New System.Drawing.Size(64, 64)
		Me.picIcon.TabIndex = 0
		Me.picIcon.TabStop = False
		'
		'lblMessage
		'
		Me.lblMessage.ForeColor = System.Drawing.Color.White
		Me.lblMessage.Location = New System.Drawing.Point(24, 144)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(488, 32)
		Me.lblMessage.TabIndex = 2
		Me.lblMessage.Text = "lblMessage"
		'
		'PopUpDialog
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(520, 336)
		Me.Controls.Add(Me.pnlUp)
		Me.Controls.Add(Me.pnlDown)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "PopUpDialog"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmNovaPopUp"
		Me.pnlDown.ResumeLayout(False)
		Me.pnlUp.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents pnlDown As System.Windows.Forms.Panel
	Friend WithEvents pnlUp As System.Windows.Forms.Panel
	Friend WithEvents picIcon As System.Windows.Forms.PictureBox
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblVer As System.Windows.Forms.Label
	Friend WithEvents lblMessage As System.Windows.Forms.Label
End Class
