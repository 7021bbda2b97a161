' Supplies a design-time Lock property for controls and uses reflection to switch every flagged
' object between an editable and a locked state. mLock records which objects are flagged, and
' StartLock, EnableControls and DisableControls walk that record, passing each flagged object to
' SetControlLock. An ordinary control is locked through its ReadOnly property when it has one, and
' otherwise through Enabled. An object whose type is named C1TrueDBGrid instead has four Allow
' permissions captured by SaveGridSettings when it is first flagged. Locking clears those
' permissions to False and unlocking restores them from the capture, so SaveGridSettings must run
' before SetControlLock sees a grid.
Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Extender.ControlLock

    ''' <summary>
    ''' The property is offered for any object type, and CanExtend narrows which objects actually
    ''' receive it.
    ''' </summary>
    <System.ComponentModel.ProvideProperty("Lock", GetType(Object))> _
    Public Class ControlLockExtender
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.IExtenderProvider

#Region " Designer Code "

        Friend components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As IContainer)
            Me.New()
            Container.Add(Me)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()
        End Sub

        'Component overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Component Designer
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

#End Region

        Public Enum LockID
            Locked = 1
            UnLocked = 2
        End Enum

        ''' <summary>
        ''' Matches the DefaultValue on StartLock, so a new extender starts in the locked state.
        ''' </summary>
        Private mStartLock As LockID = LockID.Locked
        ''' <summary>
        ''' Keyed by object; True means the object takes part in locking, and False means GetLock
        ''' merely saw it.
        ''' </summary>
        Private mLock As New Dictionary(Of Object, Boolean)
        ''' <summary>
        ''' Holds the grid permissions captured by SaveGridSettings, keyed by grid and then by
        ''' property name.
        ''' </summary>
        Private mGridSettings As New Dictionary(Of Object, Dictionary(Of String, Boolean))
        ''' <summary>
        ''' Changed only by EnableControls and DisableControls, so it stays False until one of them
        ''' runs, even though StartLock begins as Locked.
        ''' </summary>
        Private mbControlsEnabled As Boolean

#Region "---------Properties"

        <DefaultValue(GetType(ControlLockExtender.LockID), "Locked")> _
     Public Property StartLock() As LockID
            Get
                Return mStartLock
            End Get
            Set(ByVal Value As LockID)
                ' The setter applies the new state at once to every object already flagged, while
                ' objects flagged later pick the state up in SetLock.
                mStartLock = Value
                Select Case mStartLock
                    Case LockID.Locked
                        DisableControls()
                    Case LockID.UnLocked
                        EnableControls()
                End Select
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
     Public ReadOnly Property ControlsEnabled() As Boolean
            Get
                Return mbControlsEnabled
            End Get
        End Property

#End Region

#Region "---------Extender Props"

        <Editor(GetType(System.Drawing.Design.UITypeEditor), _
        GetType(System.Drawing.Design.UITypeEditor)), _
        DefaultValue(False), _
        Description("Wird das Kontrol gesperrt?"), _
        Category("Control Locker"), _
        ExtenderProvidedProperty()> _
         Public Function GetLock(ByVal target As Object) As Boolean
            Try
                If mLock.ContainsKey(target) Then
                    Return Nova.Tools.N2Bool(mLock.Item(target))
                Else
                    ' Reading an unknown target registers it with False, so mLock gains an entry
                    ' for every object queried, not only for flagged ones.
                    mLock.Add(target, False)
                    Return False
                End If
            Catch e As Exception
                ' Any failure is rethrown as a plain Exception carrying the original's text, so
                ' callers lose the original exception type.
                Throw New Exception(e.ToString)
            End Try
        End Function

        'Collection dictionary
        Public Sub SetLock(ByVal target As Object, ByVal value As Boolean)
            Try
                ' Replacing the entry keeps one entry per target when the same object is set
                ' repeatedly.
                If mLock.ContainsKey(target) Then
                    mLock.Remove(target)
                    mLock.Add(target, value)
                Else
                    mLock.Add(target, value)
                End If

                ' A False value only records the flag and leaves the object's current editable or
                ' locked state unchanged.
                If value = True Then
                    'real time locking
                    'first do grid code cause this code and the regular control code below don't mix
                    If Me.IsC1Grid(target) Then
                        ' The permissions are captured before locking clears them, so a later
                        ' unlock can restore them, and in design mode the grid itself is not
                        ' modified.
                        SaveGridSettings(target)
                        If DesignMode Then Return
                    End If
                    ' Locked maps to pEnabled False and UnLocked to True, the same mapping the
                    ' StartLock setter uses.
                    Select Case mStartLock
                        Case LockID.Locked
                            SetControlLock(target, False)
                        Case LockID.UnLocked
                            SetControlLock(target, True)
                    End Select
                End If
            Catch e As Exception
                Throw New Exception(e.ToString)
            End Try
        End Sub

#End Region

#Region "---------Public Subs"

        Public Sub EnableControls()
            For Each obj As Object In mLock.Keys
                ' Only objects flagged True are touched, so entries that GetLock added with False
                ' are skipped.
                If mLock.Item(obj) Then _
                    SetControlLock(obj, True)
            Next
            mbControlsEnabled = True
        End Sub

        Public Sub DisableControls()
            For Each obj As Object In mLock.Keys
                If mLock.Item(obj) Then _
                    SetControlLock(obj, False)
            Next
            mbControlsEnabled = False
        End Sub

        Public Sub SetControlLock(ByVal pObject As Object, ByVal pEnabled As Boolean)
            If Me.IsC1Grid(pObject) Then
                Dim lpi As System.Reflection.PropertyInfo
                ' Item throws if the grid never passed through SaveGridSettings, that is, if it
                ' was never given SetLock with True.
                Dim lGridSettings As Dictionary(Of String, Boolean) = mGridSettings.Item(pObject)
                Dim ls As String
                For Each ls In lGridSettings.Keys
                    lpi = pObject.GetType.GetProperty(ls)
                    ' For example, with AllowAddNew saved True and AllowDelete saved False,
                    ' locking sets AllowAddNew to False, unlocking writes True back, and
                    ' AllowDelete stays False both ways.
                    If pEnabled Then
                        If CBool(lpi.GetValue(pObject, Nothing)) <> lGridSettings.Item(ls) Then
                            lpi.SetValue(pObject, lGridSettings.Item(ls), Nothing)
                        End If
                    Else
                        If CBool(lpi.GetValue(pObject, Nothing)) = True Then
                            lpi.SetValue(pObject, False, Nothing)
                        End If
                    End If
                Next
            Else
                ' ReadOnly takes precedence over Enabled, so a TextBox gets ReadOnly True when
                ' locked and keeps Enabled, while a Button without ReadOnly gets Enabled False.
                Dim l_pi As System.Reflection.PropertyInfo = pObject.GetType.GetProperty("ReadOnly")

                If l_pi IsNot Nothing Then
                    ' The property is written only when its value differs, so its setter runs only
                    ' on a real change.
                    If CBool(l_pi.GetValue(pObject, Nothing)) <> Not pEnabled Then _
                        l_pi.SetValue(pObject, Not pEnabled, Nothing)
                Else
                    l_pi = pObject.GetType.GetProperty("Enabled")

                    If l_pi IsNot Nothing Then
                        If CBool(l_pi.GetValue(pObject, Nothing)) <> pEnabled Then _
                              l_pi.SetValue(pObject, pEnabled, Nothing)
                    End If
                End If

            End If
        End Sub

#End Region

#Region "---------Private Subs"
        'helper function 
        Private Function CanLock(ByVal pObject As Object) As Boolean
            If Me.IsC1Grid(pObject) Then
                Return True
            Else
                ' Objects with neither property cannot be handled by SetControlLock's non-grid
                ' path, so they are not offered the Lock property.
                If (pObject.GetType.GetProperty("Enabled") Is Nothing) And _
                   (pObject.GetType.GetProperty("ReadOnly") Is Nothing) Then _
                   Return False
                Return True
            End If
        End Function

        Private Function IsC1Grid(ByVal pObject As Object) As Boolean
            ' The grid is recognised by its simple type name alone, with no reference to the grid
            ' library's types.
            Return pObject.GetType.Name = "C1TrueDBGrid"
        End Function

        Private Sub SaveGridSettings(ByVal pObject As Object)
            Dim l_pi As System.Reflection.PropertyInfo
            Dim lGridSettings As New Dictionary(Of String, Boolean)
            ' Each GetProperty result is used unchecked, so the grid type must expose all four
            ' properties.
            l_pi = pObject.GetType.GetProperty("AllowAddNew")
            lGridSettings.Add("AllowAddNew", CBool(l_pi.GetValue(pObject, Nothing)))
            l_pi = pObject.GetType.GetProperty("AllowDelete")
            lGridSettings.Add("AllowDelete", CBool(l_pi.GetValue(pObject, Nothing)))
            l_pi = pObject.GetType.GetProperty("AllowUpdate")
            lGridSettings.Add("AllowUpdate", CBool(l_pi.GetValue(pObject, Nothing)))
            l_pi = pObject.GetType.GetProperty("AllowUpdateOnBlur")
            lGridSettings.Add("AllowUpdateOnBlur", CBool(l_pi.GetValue(pObject, Nothing)))

            ' Kept from the first mark, so a grid marked again, while locked, keeps its permissions.
            If Not mGridSettings.ContainsKey(pObject) Then mGridSettings.Add(pObject, lGridSettings)

        End Sub

#End Region

#Region "---------Interface iExtenderProvider"

        Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            ' The designer calls this for each component to decide whether to show the Lock
            ' property for it.
            Return Me.CanLock(extendee)
        End Function

#End Region

    End Class

End Namespace
