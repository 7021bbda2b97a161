''' <summary>
''' Highlights the control that has focus on a form by changing its background to FocusBackColor and
''' restoring the earlier colour when focus leaves. Assigning Form walks the control tree, collects
''' each supported control that is not excluded, and wires GotFocus and LostFocus to it, so
''' exclusions must be registered before Form is set. The original colour of a focused control is
''' held in mBackColors between GotFocus and LostFocus. A plain TextBox is also followed through
''' ReadOnlyChanged while focused, so the highlight tracks whether it is editable. The form is held
''' through a WeakReference, so this object does not keep it alive.
''' </summary>
Public Class FocusPositionHighlighter
    Implements IDisposable

    Private mFocusBackColor As Color = Color.FromArgb(252, 253, 230)
    Private mExcludeTypes As New List(Of Type)
    Private mExcludeControls As New List(Of Control)
    Private mControls As New List(Of Control)
    ''' <summary>
    ''' Holds, per control type, the BackColor of a newly constructed instance; SetBackColor uses it
    ''' to tell whether a colour is just the type's default.
    ''' </summary>
    Private mControlsDefaultBackColor As New Dictionary(Of Type, Color)
    ''' <summary>
    ''' Holds the colour a control had before it was highlighted, present from GotFocus (or
    ''' ReadOnlyChanged to editable) until the matching restore.
    ''' </summary>
    Private mBackColors As New Dictionary(Of Control, Color)
    Private mForm As WeakReference

#Region " Konstruktor "
    Public Sub New()
        ' Buttons are left unhighlighted by default.
        mExcludeTypes.Add(GetType(System.Windows.Forms.Button))
    End Sub
#End Region

#Region " Public Properties & Methods "
    Public Property FocusBackColor() As Color
        Get
            Return mFocusBackColor
        End Get
        Set(ByVal value As Color)
            mFocusBackColor = value
        End Set
    End Property

    Public Property Form() As Form
        Get
            If mForm Is Nothing Then
                Return Nothing
            Else
                Return mForm.Target
            End If
        End Get
        Set(ByVal value As Form)
            ' Handlers are removed from the previous list before it is cleared, so controls of an
            ' earlier form stop calling back here; the list is then rebuilt from the new form.
            mForm = New WeakReference(value)
            RemoveControlHandler()
            mControls.Clear()
            CreateControlList(Form.Controls)
            AddControlHandler()
        End Set
    End Property

    ''' <summary>
    ''' Takes effect only for lists built afterwards, that is, on the next assignment of Form.
    ''' </summary>
    Public Sub Exclude(ByVal pCtrl As Control)
        mExcludeControls.Add(pCtrl)
    End Sub

    ''' <summary>
    ''' Matched by exact type through List.Contains, so subclasses of an excluded type are still
    ''' collected.
    ''' </summary>
    Public Sub Exclude(ByVal pType As Type)
        mExcludeTypes.Add(pType)
    End Sub
#End Region

#Region " Private Methods "
    Private Sub CreateControlList(ByVal pControls As System.Windows.Forms.Control.ControlCollection)
        Try
            For Each lCtrl As Control In pControls
                Select Case True
                    ' Containers and the types matched by name are searched recursively and are
                    ' not highlighted themselves; their children are collected instead.
                    Case TypeOf lCtrl Is Panel _
                      , TypeOf lCtrl Is UserControl _
                      , TypeOf lCtrl Is GroupBox _
                      , TypeOf lCtrl Is TabControl _
                      , TypeOf lCtrl Is TabPage _
                      , lCtrl.GetType().Name = "C1DockingTab" _
                      , lCtrl.GetType().Name = "C1DockingTabPage" _
                      , lCtrl.GetType().Name = "RadTextBox" _
                      , lCtrl.GetType().Name = "RadMultiColumnComboBox" _
                      , lCtrl.GetType().Name = "RadDropDownList"
                        CreateControlList(lCtrl.Controls)
                    Case Else
                        If IsSupportedControl(lCtrl) AndAlso _
                            Not mExcludeTypes.Contains(lCtrl.GetType) AndAlso _
                            Not mExcludeControls.Contains(lCtrl) Then
                            mControls.Add(lCtrl)
                            If Not mControlsDefaultBackColor.ContainsKey(lCtrl.GetType) Then
                                ' A default instance is built once per type and cached to read the
                                ' BackColor that type starts with; Activator.CreateInstance needs
                                ' a public parameterless constructor for this.
                                Dim lDefCtrl As Control = Activator.CreateInstance(lCtrl.GetType())
                                Dim lDefaultBackColor As Color = lDefCtrl.BackColor
                                mControlsDefaultBackColor.Add(lCtrl.GetType, lDefaultBackColor)
                            End If
                        End If
                End Select
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AddControlHandler()
        For Each lCtrl As Control In mControls
            AddHandler lCtrl.GotFocus, AddressOf GotFocus
            AddHandler lCtrl.LostFocus, AddressOf LostFocus
        Next
    End Sub

    Private Sub RemoveControlHandler()
        For Each lCtrl As Control In mControls
            RemoveHandler lCtrl.GotFocus, AddressOf GotFocus
            RemoveHandler lCtrl.LostFocus, AddressOf LostFocus
        Next
    End Sub

    Private Function IsSupportedControl(ByVal pCtrl As Control) As Boolean
        ' Checked by reflection on the runtime type; a control lacking any of the three members is
        ' skipped.
        If pCtrl.GetType.GetProperty("BackColor") Is Nothing Then Return False
        If pCtrl.GetType.GetEvent("GotFocus") Is Nothing Then Return False
        If pCtrl.GetType.GetEvent("LostFocus") Is Nothing Then Return False
        Return True
    End Function

    Private Function IsReadonly(ByVal pCtrl As Control) As Boolean
        ' The property's Object value is converted to Boolean on return; controls without a
        ' ReadOnly property count as editable.
        Dim lPropertyInfo As Reflection.PropertyInfo = pCtrl.GetType.GetProperty("ReadOnly")
        If lPropertyInfo Is Nothing Then Return False
        Return lPropertyInfo.GetValue(pCtrl, Nothing)
    End Function

    Private Function GetBackColor(ByVal pCtrl As Control) As Color
        ' Types that expose EditorBackColor are read through it instead of BackColor; a null value
        ' yields an empty Color.
        Dim lPropertyInfo As Reflection.PropertyInfo = pCtrl.GetType.GetProperty("EditorBackColor")
        If lPropertyInfo IsNot Nothing Then
            Dim newColor As Object = lPropertyInfo.GetValue(pCtrl, Nothing)
            Return If(newColor Is Nothing, Nothing, DirectCast(newColor, Color))
        Else
            Return pCtrl.BackColor
        End If
    End Function

    Private Sub SetBackColor(ByVal pCtrl As Control, ByVal pColor As Color)
        Dim lPropertyInfo As Reflection.PropertyInfo = pCtrl.GetType.GetProperty("EditorBackColor")
        If lPropertyInfo IsNot Nothing Then
            lPropertyInfo.SetValue(pCtrl, pColor, Nothing)
        Else
            Dim lDefaultBackColor As Color = mControlsDefaultBackColor(pCtrl.GetType)
            ' When the requested colour equals the type's default, BackColor is cleared to
            ' Color.Empty instead of being set, so the control falls back to its inherited colour
            ' rather than holding the default explicitly.
            If lDefaultBackColor.Equals(pColor) Then
                pCtrl.BackColor = Nothing
            Else
                pCtrl.BackColor = pColor
            End If
        End If
    End Sub
#End Region

#Region " Control Handler "
    Private Sub GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim lCtrl As Control = sender
        ' Only controls whose type is exactly TextBox get the ReadOnlyChanged handler; LostFocus
        ' removes it again under the same test.
        If sender.GetType.GetProperty("ReadOnly") IsNot Nothing AndAlso _
           sender.GetType.Equals(GetType(TextBox)) Then
            AddHandler DirectCast(lCtrl, TextBoxBase).ReadOnlyChanged, AddressOf ReadOnlyChanged
        End If
        If Not IsReadonly(sender) Then
            ' The original colour is recorded only once, so a second GotFocus before LostFocus
            ' does not overwrite it with the focus colour. Example: White is stored, the control
            ' turns FocusBackColor, and a repeated GotFocus still keeps White as the colour to
            ' restore.
            If Not mBackColors.ContainsKey(lCtrl) Then mBackColors.Add(lCtrl, GetBackColor(lCtrl))
            SetBackColor(lCtrl, mFocusBackColor)
        End If
    End Sub

    Private Sub LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim lCtrl As Control = sender
        If sender.GetType.GetProperty("ReadOnly") IsNot Nothing AndAlso _
           sender.GetType.Equals(GetType(TextBox)) Then
            RemoveHandler DirectCast(lCtrl, TextBoxBase).ReadOnlyChanged, AddressOf ReadOnlyChanged
        End If
        ' Restores the colour and drops the entry, so the next focus records whatever colour is
        ' current then; read-only controls never got an entry and are left as they are.
        If mBackColors.ContainsKey(lCtrl) Then
            SetBackColor(sender, mBackColors(lCtrl))
            mBackColors.Remove(lCtrl)
        End If
    End Sub

    Private Sub ReadOnlyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lCtrl As TextBox = sender
        Try
            ' While the control is focused, turning read-only returns it to the recorded colour,
            ' and turning editable records the current colour and highlights it again.
            If lCtrl.ReadOnly Then
                If mBackColors.ContainsKey(lCtrl) Then
                    SetBackColor(sender, mBackColors(lCtrl))
                    mBackColors.Remove(lCtrl)
                End If
            Else
                mBackColors.Add(lCtrl, GetBackColor(lCtrl))
                SetBackColor(sender, mFocusBackColor)
            End If
        Catch ex As Exception
            Dim publisher As New Utility.ExceptionHandler(ex)
            publisher.Publish()
        End Try
    End Sub
#End Region

#Region " IDisposable "
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Detaches GotFocus and LostFocus from each collected control, so they no longer call into
        ' this instance.
        RemoveControlHandler()
    End Sub
#End Region

End Class
