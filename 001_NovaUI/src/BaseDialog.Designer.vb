<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BaseDialog

  Inherits Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents cmdOK As System.Windows.Forms.Button
  Friend WithEvents AddressNova As Nova.UI.AddressNova
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.AddressNova = New Nova.UI.AddressNova
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.cmdOK = New System.Windows.Forms.Button
    Me.PictureBox2 = New System.Windows.Forms.PictureBox
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.White
    Me.Panel1.Controls.Add(Me.AddressNova)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(120, 383)
    Me.Panel1.TabIndex = 8
    '
    'AddressNova
    '
    Me.AddressNova.Email = "mailto:info@vendor.example"
    Me.AddressNova.Link = "http://www.vendor.example"
    Me.AddressNova.Location = New System.Drawing.Point(8, 236)
    Me.AddressNova.Name = "AddressNova"
    Me.AddressNova.Size = New System.Drawing.Size(104, 144)
    Me.AddressNova.TabIndex = 0
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.Color.White
    Me.Panel2.Controls.Add(Me.PictureBox1)
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(120, 80)
    Me.Panel2.TabIndex = 11
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = Global.Nova.UI.My.Resources.Resources.nova_logo
    Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(120, 80)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PictureBox1.TabIndex = 11
    Me.PictureBox1.TabStop = False
    '
    'cmdOK
    '
    Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.cmdOK.Location = New System.Drawing.Point(376, 352)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(104, 24)
    Me.cmdOK.TabIndex = 27
    Me.cmdOK.Text = "&OK"
    '
    'PictureBox2
    '
    Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.PictureBox2.Image = Global.Nova.UI.My.Resources.Resources.nova_sonne
    Me.PictureBox2.Location = New System.Drawing.Point(-80, 0)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(578, 80)
    Me.PictureBox2.TabIndex = 7
    Me.PictureBox2.TabStop = False
    '
    'BaseDialog
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.cmdOK
    Me.ClientSize = New System.Drawing.Size(490, 383)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.PictureBox2)
    Me.Controls.Add(Me.cmdOK)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = Global.Nova.UI.My.Resources.Resources.nova_icon
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "BaseDialog"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Sample Vendor"
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
