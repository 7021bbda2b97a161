' Shows the managed MDI child windows as a grouped list, with one icon per window, and lets the
' user activate a window by selecting its entry. Assigning Children rebuilds every item from
' scratch, while RefreshWindowItem only relabels one window's entry in place. An internal flag
' marks changes made from code so that the selection handler ignores the selection changes they
' cause. The active window is held weakly and drawn in red on each rebuild.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WindowList
  Public Class WindowListView
    Inherits UserControl

    ''' <summary>
    ''' Set while items are being changed from code; the selection handler returns at once while it
    ''' is True.
    ''' </summary>
    Private mbChangeIntern As Boolean
    Private mbAlleFensterSchliesend As Boolean
    Private mChildren As Generic.List(Of Form)
    ''' <summary>
    ''' Held weakly so the view does not keep a closed window alive; ActiveWindow returns Nothing
    ''' once the form is collected or if none was set.
    ''' </summary>
    Private mActiveWindow As WeakReference

    <Browsable(False), [ReadOnly](True)> _
    Public Property Children() As Generic.List(Of Form)

      Get
        Return mChildren
      End Get
      Set(ByVal value As Generic.List(Of Form))
        Try
          ' While this flag is set, selection changes raised by clearing or adding items do not
          ' activate windows. Finally resets it even when the rebuild throws.
          mbChangeIntern = True
          mChildren = value
          Me.SuspendLayout()
          SetWindowList()
        Catch ex As Exception
          Throw
        Finally
          Me.ResumeLayout()
          mbChangeIntern = False
        End Try
      End Set
    End Property

    <Browsable(False), [ReadOnly](True)> _
    Public Property ActiveWindow() As Form
      Get
        If mActiveWindow Is Nothing Then Return Nothing
        Return DirectCast(mActiveWindow.Target, Form)
      End Get
      Set(ByVal value As Form)
        mActiveWindow = New WeakReference(value)
      End Set
    End Property

    ''' <summary>
    ''' Finds the item tagged with the given form and copies the form's current title and group onto
    ''' it; a form with no item is ignored.
    ''' </summary>
    Public Sub RefreshWindowItem(ByVal pForm As Form)
      Dim ListItem As ListViewItem
      Dim Text As String
      Dim Group As String
      Try
        mbChangeIntern = True
        Me.SuspendLayout()
        For Each ListItem In lvWindow.Items
          If ListItem.Tag IsNot Nothing Then
            If ListItem.Tag Is pForm Then
              If WindowList.ImplementsIWindowList(pForm.GetType) Then
                With DirectCast(pForm, IWindowList)
                  Group = .WindowList.Group
                  Text = .WindowList.Title
                End With
              Else
                Text = pForm.Text
                Group = "Sonstige"
              End If
              If ListItem.Text <> Text Then ListItem.Text = Text
              ' The header belongs to the whole group, so this renames it for every item in that
              ' group rather than moving the item to another group.
              If ListItem.Group.Header <> Group Then ListItem.Group.Header = Group
            End If
          End If
        Next
      Catch ex As Exception
        Throw
      Finally
        Me.ResumeLayout()
        mbChangeIntern = False
      End Try
    End Sub

    ''' <summary>
    ''' Rebuilds items and groups from mChildren and skips hidden windows. A new group starts
    ''' whenever the group name differs from the previous window's, so only neighbouring windows
    ''' share a header: groups A, A, B, A give three headers.
    ''' </summary>
    Private Sub SetWindowList()
      Dim iCounter As Integer = 1
      Dim Group As ListViewGroup = Nothing
      Dim GroupName As String
      Dim Text As String
      Dim Child As Form

      ClearItems()
      For Each Child In mChildren
        If Child.Visible = True Then
          If WindowList.ImplementsIWindowList(Child.GetType) Then
            With DirectCast(Child, IWindowList)
              GroupName = .WindowList.Group
              Text = .WindowList.Title
            End With
          Else
            Text = Child.Text
            GroupName = "Sonstige"
          End If
          If (Group Is Nothing) OrElse (Group.Header <> GroupName) Then
            Group = New Windows.Forms.ListViewGroup
            Group.Header = GroupName
            lvWindow.Groups.Add(Group)
          End If
          Dim ListItem As ListViewItem
          ListItem = New ListViewItem
          ListItem.Text = Text
          ' Image keys count up from 1 on each rebuild, so the third visible window gets the key
          ' "3".
          SmallImageList.Images.Add(iCounter.ToString, Child.Icon)
          ListItem.ImageKey = iCounter.ToString
          iCounter += 1
          If Child Is ActiveWindow Then
            ListItem.ForeColor = Color.Red
          End If
          ListItem.Tag = Child
          ListItem.Group = Group
          lvWindow.Items.Add(ListItem)
        End If
      Next
    End Sub
    Private Sub ClearItems()
      Try
        mbChangeIntern = True
        ' Walks backwards so that each RemoveAt leaves the indices still to be visited unchanged,
        ' and stops at index 1 so the image at index 0 stays.
        For i As Integer = SmallImageList.Images.Count - 1 To 1 Step -1
          SmallImageList.Images.RemoveAt(i)
        Next
        lvWindow.Items.Clear()
        lvWindow.Groups.Clear()
      Catch ex As Exception
        Throw
      Finally
        mbChangeIntern = False
      End Try
    End Sub

    ''' <summary>
    ''' Activates the window behind a newly selected item, except while items are being changed from
    ''' code.
    ''' </summary>
    Private Sub lvWindow_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvWindow.ItemSelectionChanged
      Try
        ' The item left by the selection raises this event too, and is skipped.
        If mbChangeIntern = True OrElse Not e.IsSelected Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' Activated once this event is over: Activate raises the MDI parent's MdiChildActivate, whose
        ' rebuild replaces the items and recolours them from ActiveWindow.
        e.Item.ForeColor = Color.Red
        BeginInvoke(New MethodInvoker(AddressOf DirectCast(e.Item.Tag, Form).Activate))
      Catch ex As Exception
        ' Errors are published here instead of propagating out of the selection event.
        Dim myExceptionHandler As New Utility.ExceptionHandler(ex)
        myExceptionHandler.Publish()
      End Try
    End Sub

  End Class
End Namespace
