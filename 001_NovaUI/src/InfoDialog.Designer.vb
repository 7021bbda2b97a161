<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoDialog
    Inherits BaseDialog

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblComputerLabel = New System.Windows.Forms.Label()
        Me.lblUserLabel = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblComputer = New System.Windows.Forms.Label()
        Me.lblLastWrite = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.lblVersionLabel = New System.Windows.Forms.Label()
        Me.lblCustomPart = New System.Windows.Forms.Label()
        Me.lblCustomPartLabel = New System.Windows.Forms.Label()
        Me.lblDOTNetVersion = New System.Windows.Forms.Label()
        Me.lblDOTNetVersionLab = New System.Windows.Forms.Label()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.Location = New System.Drawing.Point(133, 128)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.TabIndex = 38
        Me.picIcon.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.Controls.Add(Me.lblComputerLabel)
        Me.Panel3.Controls.Add(Me.lblUserLabel)
        Me.Panel3.Controls.Add(Me.lblUser)
        Me.Panel3.Controls.Add(Me.lblComputer)
        Me.Panel3.Location = New System.Drawing.Point(120, 288)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(376, 48)
        Me.Panel3.TabIndex = 37
        '
        'lblComputerLabel
        '
        Me.lblComputerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerLabel.Location = New System.Drawing.Point(10, 24)
        Me.lblComputerLabel.Name = "lblComputerLabel"
        Me.lblComputerLabel.Size = New System.Drawing.Size(72, 16)
        Me.lblComputerLabel.TabIndex = 33
        Me.lblComputerLabel.Text = "lblComputerLabel"
        '
        'lblUserLabel
        '
        Me.lblUserLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLabel.Location = New System.Drawing.Point(10, 8)
        Me.lblUserLabel.Name = "lblUserLabel"
        Me.lblUserLabel.Size = New System.Drawing.Size(72, 16)
        Me.lblUserLabel.TabIndex = 32
        Me.lblUserLabel.Text = "lblUserLabel"
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(106, 8)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(254, 16)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "lblUser"
        '
        'lblComputer
        '
        Me.lblComputer.Location = New System.Drawing.Point(106, 24)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(254, 16)
        Me.lblComputer.TabIndex = 1
        Me.lblComputer.Text = "lblComputer"
        '
        'lblLastWrite
        '
        Me.lblLastWrite.Location = New System.Drawing.Point(226, 200)
        Me.lblLastWrite.Name = "lblLastWrite"
        Me.lblLastWrite.Size = New System.Drawing.Size(254, 16)
        Me.lblLastWrite.TabIndex = 36
        Me.lblLastWrite.Text = "lblLastWrite"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(172, 144)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(296, 16)
        Me.lblComments.TabIndex = 35
        Me.lblComments.Text = "lblComments"
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(130, 168)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(296, 16)
        Me.lblCopyright.TabIndex = 34
        Me.lblCopyright.Text = "lblCopyright"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(226, 184)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(254, 16)
        Me.lblVersion.TabIndex = 33
        Me.lblVersion.Text = "lblVersion"
        '
        'lblInfo1
        '
        Me.lblInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo1.Location = New System.Drawing.Point(172, 128)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(296, 16)
        Me.lblInfo1.TabIndex = 32
        Me.lblInfo1.Text = "lblInfo1"
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionLabel.Location = New System.Drawing.Point(130, 184)
        Me.lblVersionLabel.Name = "lblVersionLabel"
        Me.lblVersionLabel.Size = New System.Drawing.Size(90, 16)
        Me.lblVersionLabel.TabIndex = 39
        Me.lblVersionLabel.Text = "lblVersionLabel"
        '
        'lblCustomPart
        '
        Me.lblCustomPart.Location = New System.Drawing.Point(226, 240)
        Me.lblCustomPart.Name = "lblCustomPart"
        Me.lblCustomPart.Size = New System.Drawing.Size(254, 45)
        Me.lblCustomPart.TabIndex = 40
        Me.lblCustomPart.Text = "lblCustomPart"
        Me.lblCustomPart.Visible = False
        '
        'lblCustomPartLabel
        '
        Me.lblCustomPartLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomPartLabel.Location = New System.Drawing.Point(130, 240)
        Me.lblCustomPartLabel.Name = "lblCustomPartLabel"
        Me.lblCustomPartLabel.Size = New System.Drawing.Size(90, 45)
        Me.lblCustomPartLabel.TabIndex = 41
        Me.lblCustomPartLabel.Text = "lblCustomPartLabel"
        Me.lblCustomPartLabel.Visible = False
        '
        'lblDOTNetVersion
        '
        Me.lblDOTNetVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOTNetVersion.Location = New System.Drawing.Point(226, 216)
        Me.lblDOTNetVersion.Name = "lblDOTNetVersion"
        Me.lblDOTNetVersion.Size = New System.Drawing.Size(254, 16)
        Me.lblDOTNetVersion.TabIndex = 42
        Me.lblDOTNetVersion.Text = "lblDOTNetVersion"
        '
        'lblDOTNetVersionLab
        '
        Me.lblDOTNetVersionLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOTNetVersionLab.Location = New System.Drawing.Point(130, 216)
        Me.lblDOTNetVersionLab.Name = "lblDOTNetVersionLab"
        Me.lblDOTNetVersionLab.Size = New System.Drawing.Size(90, 16)
        Me.lblDOTNetVersionLab.TabIndex = 43
        Me.lblDOTNetVersionLab.Text = "lblDOTNetVersionLab"
        '
        'InfoDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(490, 383)
        Me.Controls.Add(Me.lblDOTNetVersionLab)
        Me.Controls.Add(Me.lblDOTNetVersion)
        Me.Controls.Add(Me.lblCustomPartLabel)
        Me.Controls.Add(Me.lblCustomPart)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lblLastWrite)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.lblVersionLabel)
        Me.Name = "InfoDialog"
        Me.Controls.SetChildIndex(Me.lblVersionLabel, 0)
        Me.Controls.SetChildIndex(Me.lblInfo1, 0)
        Me.Controls.SetChildIndex(Me.lblVersion, 0)
        Me.Controls.SetChildIndex(Me.lblCopyright, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.lblLastWrite, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.picIcon, 0)
        Me.Controls.SetChildIndex(Me.lblCustomPart, 0)
        Me.Controls.SetChildIndex(Me.lblCustomPartLabel, 0)
        Me.Controls.SetChildIndex(Me.lblDOTNetVersion, 0)
        Me.Controls.SetChildIndex(Me.lblDOTNetVersionLab, 0)
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picIcon As PictureBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lblComputerLabel As Label
    Friend WithEvents lblUserLabel As Label
    Friend WithEvents lblUser As Label
    Friend WithEvents lblComputer As Label
    Friend WithEvents lblLastWrite As Label
    Friend WithEvents lblComments As Label
    Friend WithEvents lblCopyright As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents lblInfo1 As Label
    Friend WithEvents lblVersionLabel As Label
    Friend WithEvents lblCustomPart As Label
    Friend WithEvents lblCustomPartLabel As Label
    Friend WithEvents lblDOTNetVersion As Label
    Friend WithEvents lblDOTNetVersionLab As Label
End Class
