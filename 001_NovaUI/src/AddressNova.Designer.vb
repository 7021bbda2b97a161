<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressNova
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.lblLand = New System.Windows.Forms.Label()
        Me.lblEntwicklungDer = New System.Windows.Forms.Label()
        Me.EmailLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.WebsiteLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.lblTelefon = New System.Windows.Forms.Label()
        Me.lblPLZOrt = New System.Windows.Forms.Label()
        Me.lblStrasse = New System.Windows.Forms.Label()
        Me.lblNova = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLand
        '
        Me.lblLand.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLand.Location = New System.Drawing.Point(0, 72)
        Me.lblLand.Name = "lblLand"
        Me.lblLand.Size = New System.Drawing.Size(104, 16)
        Me.lblLand.TabIndex = 37
        Me.lblLand.Text = "Deutschland"
        '
        'lblEntwicklungDer
        '
        Me.lblEntwicklungDer.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntwicklungDer.ForeColor = System.Drawing.Color.Navy
        Me.lblEntwicklungDer.Location = New System.Drawing.Point(0, 0)
        Me.lblEntwicklungDer.Name = "lblEntwicklungDer"
        Me.lblEntwicklungDer.Size = New System.Drawing.Size(104, 16)
        Me.lblEntwicklungDer.TabIndex = 36
        Me.lblEntwicklungDer.Text = "lblEntwicklungDer"
        '
        'EmailLinkLabel
        '
        Me.EmailLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.EmailLinkLabel.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailLinkLabel.LinkColor = System.Drawing.Color.Navy
        Me.EmailLinkLabel.Location = New System.Drawing.Point(0, 128)
        Me.EmailLinkLabel.Name = "EmailLinkLabel"
        Me.EmailLinkLabel.Size = New System.Drawing.Size(104, 16)
        Me.EmailLinkLabel.TabIndex = 35
        Me.EmailLinkLabel.TabStop = True
        Me.EmailLinkLabel.Text = "info@musterfirma.example"
        Me.EmailLinkLabel.VisitedLinkColor = System.Drawing.Color.Navy
        '
        'WebsiteLinkLabel
        '
        Me.WebsiteLinkLabel.ActiveLinkColor = System.Drawing.Color.Blue
        Me.WebsiteLinkLabel.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebsiteLinkLabel.LinkColor = System.Drawing.Color.Navy
        Me.WebsiteLinkLabel.Location = New System.Drawing.Point(0, 112)
        Me.WebsiteLinkLabel.Name = "WebsiteLinkLabel"
        Me.WebsiteLinkLabel.Size = New System.Drawing.Size(104, 16)
        Me.WebsiteLinkLabel.TabIndex = 34
        Me.WebsiteLinkLabel.TabStop = True
        Me.WebsiteLinkLabel.Text = "www.musterfirma.example"
        Me.WebsiteLinkLabel.VisitedLinkColor = System.Drawing.Color.Navy
        '
        'lblTelefon
        '
        Me.lblTelefon.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefon.Location = New System.Drawing.Point(0, 96)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(112, 16)
        Me.lblTelefon.TabIndex = 33
        Me.lblTelefon.Text = "Tel. +49 (0) 000 000 00-0"
        '
        'lblPLZOrt
        '
        Me.lblPLZOrt.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPLZOrt.Location = New System.Drawing.Point(0, 56)
        Me.lblPLZOrt.Name = "lblPLZOrt"
        Me.lblPLZOrt.Size = New System.Drawing.Size(104, 16)
        Me.lblPLZOrt.TabIndex = 32
        Me.lblPLZOrt.Text = "12345 Musterstadt"
        '
        'lblStrasse
        '
        Me.lblStrasse.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrasse.Location = New System.Drawing.Point(0, 40)
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.Size = New System.Drawing.Size(96, 16)
        Me.lblStrasse.TabIndex = 31
        Me.lblStrasse.Text = "Musterstr. 1"
        '
        'lblNova
        '
        Me.lblNova.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNova.Location = New System.Drawing.Point(0, 24)
        Me.lblNova.Name = "lblNova"
        Me.lblNova.Size = New System.Drawing.Size(104, 16)
        Me.lblNova.TabIndex = 30
        Me.lblNova.Text = "Musterfirma AG"
        '
        'AddressNova
        '
        Me.Controls.Add(Me.lblLand)
        Me.Controls.Add(Me.lblEntwicklungDer)
        Me.Controls.Add(Me.EmailLinkLabel)
        Me.Controls.Add(Me.WebsiteLinkLabel)
        Me.Controls.Add(Me.lblTelefon)
        Me.Controls.Add(Me.lblPLZOrt)
        Me.Controls.Add(Me.lblStrasse)
        Me.Controls.Add(Me.lblNova)
        Me.Name = "AddressNova"
        Me.Size = New System.Drawing.Size(104, 144)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLand As System.Windows.Forms.Label
    Friend WithEvents lblEntwicklungDer As System.Windows.Forms.Label
    Friend WithEvents EmailLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents WebsiteLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents lblPLZOrt As System.Windows.Forms.Label
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents lblNova As System.Windows.Forms.Label

End Class
