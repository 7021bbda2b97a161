Partial Class ProgramInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblVersionLabel As System.Windows.Forms.Label
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblComputerLabel As System.Windows.Forms.Label
    Friend WithEvents lblUserLabel As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblComputer As System.Windows.Forms.Label
    Friend WithEvents lblLastWrite As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblVersionLabel = New System.Windows.Forms.Label
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.lblComputerLabel = New System.Windows.Forms.Label
        Me.lblUserLabel = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblComputer = New System.Windows.Forms.Label
        Me.lblLastWrite = New System.Windows.Forms.Label
        Me.lblComments = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblInfo1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionLabel.Location = New System.Drawing.Point(40, 80)
        Me.lblVersionLabel.Name = "lblVersionLabel"
        Me.lblVersionLabel.Size = New System.Drawing.Size(88, 16)
        Me.lblVersionLabel.TabIndex = 45
        Me.lblVersionLabel.Text = "lblVersionLabel"
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.Location = New System.Drawing.Point(0, 0)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.TabIndex = 52
        Me.picIcon.TabStop = False
        '
        'lblComputerLabel
        '
        Me.lblComputerLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblComputerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerLabel.Location = New System.Drawing.Point(40, 176)
        Me.lblComputerLabel.Name = "lblComputerLabel"
        Me.lblComputerLabel.Size = New System.Drawing.Size(72, 16)
        Me.lblComputerLabel.TabIndex = 33
        Me.lblComputerLabel.Text = "lblComputerLabel"
        '
        'lblUserLabel
        '
        Me.lblUserLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblUserLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLabel.Location = New System.Drawing.Point(40, 160)
        Me.lblUserLabel.Name = "lblUserLabel"
        Me.lblUserLabel.Size = New System.Drawing.Size(72, 16)
        Me.lblUserLabel.TabIndex = 32
        Me.lblUserLabel.Text = "lblUserLabel"
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Location = New System.Drawing.Point(120, 160)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(176, 16)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "lblUser"
        '
        'lblComputer
        '
        Me.lblComputer.BackColor = System.Drawing.Color.Transparent
        Me.lblComputer.Location = New System.Drawing.Point(120, 176)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(176, 16)
        Me.lblComputer.TabIndex = 1
        Me.lblComputer.Text = "lblComputer"
        '
        'lblLastWrite
        '
        Me.lblLastWrite.BackColor = System.Drawing.Color.Transparent
        Me.lblLastWrite.Location = New System.Drawing.Point(120, 96)
        Me.lblLastWrite.Name = "lblLastWrite"
        Me.lblLastWrite.Size = New System.Drawing.Size(176, 16)
        Me.lblLastWrite.TabIndex = 50
        Me.lblLastWrite.Text = "lblLastWrite"
        '
        'lblComments
        '
        Me.lblComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblComments.BackColor = System.Drawing.Color.Transparent
        Me.lblComments.Location = New System.Drawing.Point(40, 16)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(296, 16)
        Me.lblComments.TabIndex = 49
        Me.lblComments.Text = "lblComments"
        '
        'lblCopyright
        '
        Me.lblCopyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Location = New System.Drawing.Point(40, 40)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(296, 16)
        Me.lblCopyright.TabIndex = 48
        Me.lblCopyright.Text = "lblCopyright"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Location = New System.Drawing.Point(120, 80)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(176, 16)
        Me.lblVersion.TabIndex = 47
        Me.lblVersion.Text = "lblVersion"
        '
        'lblInfo1
        '
        Me.lblInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo1.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo1.Location = New System.Drawing.Point(40, 0)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(296, 16)
        Me.lblInfo1.TabIndex = 46
        Me.lblInfo1.Text = "lblInfo1"
        '
        'ProgramInfo
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblLastWrite)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.lblVersionLabel)
        Me.Controls.Add(Me.lblComputer)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblUserLabel)
        Me.Controls.Add(Me.lblComputerLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "ProgramInfo"
        Me.Size = New System.Drawing.Size(336, 192)
        Me.ResumeLayout(False)

    End Sub

End Class
