Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Datespan
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KwButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ZeitraumBisDateTextBox = New DateTextBox()
        Me.ZeitraumVonDateTextBox = New DateTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'KwButton
        '
        Me.KwButton.BackgroundImage = Global.Nova.UI.My.Resources.Resources.calendar_week
        Me.KwButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.KwButton.Location = New System.Drawing.Point(152, 6)
        Me.KwButton.Name = "KwButton"
        Me.KwButton.Size = New System.Drawing.Size(32, 32)
        Me.KwButton.TabIndex = 9
        Me.KwButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "&bis"
        '
        'ZeitraumBisDateTextBox
        '
        Me.ZeitraumBisDateTextBox.Location = New System.Drawing.Point(34, 26)
        Me.ZeitraumBisDateTextBox.Name = "ZeitraumBisDateTextBox"
        Me.ZeitraumBisDateTextBox.Size = New System.Drawing.Size(112, 20)
        Me.ZeitraumBisDateTextBox.TabIndex = 8
        Me.ZeitraumBisDateTextBox.Value = New Date(CType(0, Long))
        Me.ZeitraumBisDateTextBox.ValueNullable = Nothing
        '
        'ZeitraumVonDateTextBox
        '
        Me.ZeitraumVonDateTextBox.Location = New System.Drawing.Point(34, 0)
        Me.ZeitraumVonDateTextBox.Name = "ZeitraumVonDateTextBox"
        Me.ZeitraumVonDateTextBox.Size = New System.Drawing.Size(112, 20)
        Me.ZeitraumVonDateTextBox.TabIndex = 6
        Me.ZeitraumVonDateTextBox.Value = New Date(CType(0, Long))
        Me.ZeitraumVonDateTextBox.ValueNullable = Nothing
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "&von"
        '
        'Datespan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KwButton)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ZeitraumBisDateTextBox)
        Me.Controls.Add(Me.ZeitraumVonDateTextBox)
        Me.Controls.Add(Me.Label6)
        Me.Name = "Datespan"
        Me.Size = New System.Drawing.Size(193, 45)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KwButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ZeitraumBisDateTextBox As DateTextBox
    Friend WithEvents ZeitraumVonDateTextBox As DateTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
End Namespace
