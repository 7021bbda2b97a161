Namespace WindowList
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WindowListView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WindowListView))
    Me.lvWindow = New System.Windows.Forms.ListView
    Me.SmallImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.SuspendLayout()
    '
    'lvWindow
    '
    Me.lvWindow.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lvWindow.Location = New System.Drawing.Point(0, 0)
    Me.lvWindow.MultiSelect = False
    Me.lvWindow.Name = "lvWindow"
    Me.lvWindow.Size = New System.Drawing.Size(233, 200)
    Me.lvWindow.SmallImageList = Me.SmallImageList
    Me.lvWindow.TabIndex = 0
    Me.lvWindow.UseCompatibleStateImageBehavior = False
    Me.lvWindow.View = System.Windows.Forms.View.SmallIcon
    '
    'SmallImageList
    '
    Me.SmallImageList.ImageStream = My.Resources.WindowsListViewSmallImageList_ImageStream
    Me.SmallImageList.TransparentColor = System.Drawing.Color.Transparent
    Me.SmallImageList.Images.SetKeyName(0, "Checked")
    '
    'WindowListView
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.lvWindow)
    Me.Name = "WindowListView"
    Me.Size = New System.Drawing.Size(233, 200)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lvWindow As System.Windows.Forms.ListView
  Friend WithEvents SmallImageList As System.Windows.Forms.ImageList

End Class
End Namespace
