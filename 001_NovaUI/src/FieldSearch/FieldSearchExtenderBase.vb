' Lets designers attach quick-search settings to individual controls: an on/off flag, a column
' name, a caption source control and a caption text. It opens a shared search window when Ctrl+F
' is pressed in one of those controls. Per-control settings live in four maps keyed by the
' control, and turning quick search on hooks KeyDown and GotFocus to the handlers below. On
' Ctrl+F, the lazily created FieldSearch is loaded with the control's caption, column and text,
' then handed to a frmFieldSearch that is created or reused and shown. While that window is
' visible, focusing another enabled control retargets it. RowFound and NoResults from the
' FieldSearch are re-raised with the extender as sender, and subclasses decide which control types
' may be extended.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports Nova.Tools

Namespace FieldSearch
''' <summary>
''' Extender für alle Steuerelemente, die im Zusammenhang mit der automatischen
''' Suche benötigt werden (bisher nur QuickSearch)
''' </summary>
<ProvideProperty("EnableQuickSearch", GetType(Control))> _
<ProvideProperty("ColumnName", GetType(Control))> _
<ProvideProperty("ControlForCaption", GetType(Control))> _
<ProvideProperty("Caption", GetType(Control))> _
Public MustInherit Class FieldSearchExtenderBase
    Inherits Component
    Implements IExtenderProvider

    <DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As IContainer)
        ' Runs the parameterless constructor first so InitializeComponent has set up components,
        ' then registers with the container so the extender is disposed together with it.
        MyClass.New()
        Container.Add(Me)
    End Sub
    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()

        'Initialize objects in this method.
    End Sub
    'Component overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only on explicit disposal are the designer components and the search window released;
        ' during finalization managed objects are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not FieldSearchForm Is Nothing Then
                Me.FieldSearchForm.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose
    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Value used for controls that have no entry in _quickSearch yet; GetEnableQuickSearch stores
    ''' it on first read.
    ''' </summary>
    Private _defaultQuickSearch As Boolean = True
    ''' <summary>
    ''' Hashtables keyed by control reference; reading an unknown key through their indexer yields
    ''' Nothing rather than an exception.
    ''' </summary>
    Private ReadOnly _quickSearch As New Hashtable
    Private ReadOnly _columnName As New Hashtable

    Private ReadOnly _controlForCaption As New Dictionary(Of Control, Control)
    Private ReadOnly _caption As New Dictionary(Of Control, String)

    ''' <summary>
    ''' Held weakly so the extender does not keep the owner form alive; once the form is collected,
    ''' the getter returns Nothing and the search window is shown without an owner.
    ''' </summary>
    Private _form As WeakReference

    ''' <summary>
    ''' Declared WithEvents so its RowFound and NoResults are forwarded by the handlers at the end
    ''' of the class; created lazily through the FieldSearch property.
    ''' </summary>
    Private WithEvents _fieldSearch As FieldSearch

#End Region

    Public Event RowFound As FieldSearch.OnRowFound
    Public Event NoResults As FieldSearch.OnNoResults

    Private _AlwaysFocusSearchField As Boolean
    <Browsable(True)> Public Property AlwaysFocusSearchField() As Boolean
        Get
            Return Me._AlwaysFocusSearchField
        End Get
        Set(ByVal value As Boolean)
            Me._AlwaysFocusSearchField = value
        End Set
    End Property

    ''' <summary>
    ''' Muss als Property eingebunden werden, ansonsten wird der Designer lahmgelegt
    ''' </summary>
    <Browsable(True)> Public Property DefaultQuickSearch() As Boolean
        Get
            Return _defaultQuickSearch
        End Get
        Set(ByVal Value As Boolean)
            _defaultQuickSearch = Value
            ' Dropping every stored flag makes each control pick up the new default the next time
            ' GetEnableQuickSearch reads it.
            _quickSearch.Clear()
        End Set
    End Property

    <Browsable(False), [ReadOnly](True)> Public ReadOnly Property FieldSearch() As FieldSearch
        Get
            If _fieldSearch Is Nothing Then
                _fieldSearch = New FieldSearch
            End If
            Return _fieldSearch
        End Get
    End Property

    Private _FieldSearchForm As frmFieldSearch
    <Browsable(False), [ReadOnly](True)> Public Property FieldSearchForm() As frmFieldSearch
        Get
            Return Me._FieldSearchForm
        End Get
        Set(ByVal value As frmFieldSearch)
            Me._FieldSearchForm = value
        End Set
    End Property

    <Browsable(False), [ReadOnly](True)> Public Property FieldSearchFormOwner() As Form
        Get
            If _form Is Nothing Then
                Return Nothing
            Else
                Return DirectCast(_form.Target, Form)
            End If
        End Get
        Set(ByVal value As Form)
            Me._form = New WeakReference(value)
        End Set
    End Property

    ''' <summary>
    ''' Write-only helper: the getter returns Nothing, and the setter walks the given control's
    ''' children. It enables quick search with DefaultQuickSearch on each child whose exact type
    ''' CanExtend accepts. Other container types are not descended into.
    ''' </summary>
    <Browsable(True), [ReadOnly](False), Description("Aktiviert für alle Untercontrols des übergebenen Controls die QuickSearch-Funktion (WriteOnly)")>
    Public Property EnableControlsAtDesignTime() As Control
        Get
            Return Nothing
        End Get
        Set(ByVal value As Control)
            If Not value Is Nothing Then
                For Each c As Control In value.Controls
                    If TypeOf c Is Panel Then
                        ' Assigning the property from inside its own setter recurses, so controls
                        ' nested in panels and group boxes are handled too.
                        EnableControlsAtDesignTime = c
                    ElseIf TypeOf c Is GroupBox Then
                        EnableControlsAtDesignTime = c
                    ElseIf CanExtend(c) Then
                        SetEnableQuickSearch(c, DefaultQuickSearch)
                        ' A child without a column name gets its own Name as column name; an
                        ' existing non-empty name is kept.
                        If GetColumnName(c) Is Nothing OrElse GetColumnName(c).Length = 0 Then
                            SetColumnName(c, c.Name)
                        End If
                    End If
                Next
            End If
        End Set
    End Property

    <ExtenderProvidedProperty(), Editor(GetType(System.Drawing.Design.UITypeEditor), GetType(System.Drawing.Design.UITypeEditor)), DefaultValue(False), Category("QuickSearch"), Description("Schaltet die Schnell-Suche ein/aus")> Public Function GetEnableQuickSearch(ByVal target As Control) As Boolean
        ' On first read the default is not only returned but stored through SetEnableQuickSearch,
        ' which also hooks the key and focus handlers when the default is True.
        If _quickSearch.Contains(target) Then
            Return CBool(_quickSearch.Item(target))
        Else
            SetEnableQuickSearch(target, _defaultQuickSearch)
            Return _defaultQuickSearch
        End If
    End Function
    Public Sub SetEnableQuickSearch(ByVal target As Control, ByVal value As Boolean)
        Try
            ' Handlers are detached first so repeated calls never subscribe twice, and setting
            ' False leaves the control unhooked.
            RemoveHandler target.KeyDown, AddressOf OnKeyDown
            RemoveHandler target.GotFocus, AddressOf OnGotFocus
            ' Hashtable.Add throws on an existing key, hence remove-then-add to overwrite.
            If _quickSearch.Contains(target) Then
                _quickSearch.Remove(target)
                _quickSearch.Add(target, value)
            Else
                _quickSearch.Add(target, value)
            End If
            If value Then
                AddHandler target.KeyDown, AddressOf OnKeyDown
                AddHandler target.GotFocus, AddressOf OnGotFocus
            End If
        Catch ex As Exception
            ' Failures are rethrown as a plain Exception whose message carries the original
            ' exception's full text; the original exception type is lost.
            Throw New Exception(ex.ToString)
        End Try
    End Sub

    <ExtenderProvidedProperty(), Editor(GetType(System.Drawing.Design.UITypeEditor), GetType(System.Drawing.Design.UITypeEditor)), DefaultValue(""), Category("QuickSearch"), Description("Spaltennamen in dem gesucht werden soll")> Public Function GetColumnName(ByVal target As Control) As String
        Try
            If _columnName.Contains(target) Then
                Return N2Str(_columnName.Item(target))
            Else
                ' Reading an unknown control stores an empty column name for it.
                _columnName.Add(target, "")
                Return ""
            End If
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Function
    Public Sub SetColumnName(ByVal target As Control, ByVal value As String)
        Try
            If _columnName.Contains(target) Then
                _columnName.Remove(target)
                _columnName.Add(target, value)
            Else
                _columnName.Add(target, value)
            End If
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Sub

    <ExtenderProvidedProperty(), Editor(GetType(System.Drawing.Design.UITypeEditor), GetType(System.Drawing.Design.UITypeEditor)), Category("QuickSearch"), Description("Control, dessen Text-Eigenschaft die Bezeichnung für die Control enthält" & vbCrLf & "Die Bezeichnung wird in der Caption des Suchfensters verwendet.")> Public Function GetControlForCaption(ByVal target As Control) As Control
        Try
            Dim lControl As Control = Nothing
            ' Unlike the column name, an unknown control is not stored here; Nothing is returned.
            If _controlForCaption.TryGetValue(target, lControl) Then
                Return lControl
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Function
    Public Sub SetControlForCaption(ByVal target As Control, ByVal value As Control)
        Try
            If _controlForCaption.ContainsKey(target) Then
                _controlForCaption.Remove(target)
            End If
            _controlForCaption.Add(target, value)
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Sub

    <ExtenderProvidedProperty(), Editor(GetType(System.Drawing.Design.UITypeEditor), GetType(System.Drawing.Design.UITypeEditor)), Category("QuickSearch"), Description("Control, dessen Text-Eigenschaft die Bezeichnung für die Control enthält" & vbCrLf & "Die Bezeichnung wird in der Caption des Suchfensters verwendet.")> Public Function GetCaption(ByVal target As Control) As String
        Try
            Dim lCaption As String = Nothing
            If _caption.TryGetValue(target, lCaption) Then
                Return lCaption
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Function
    Public Sub SetCaption(ByVal target As Control, ByVal value As String)
        Try
            If _caption.ContainsKey(target) Then
                _caption.Remove(target)
            End If
            _caption.Add(target, value)
        Catch ex As Exception
            Throw New Exception(ex.ToString)
        End Try
    End Sub

#Region "Event Methods"
    Public Sub OnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Only Ctrl+F opens the search; all other keys pass through untouched.
        If e.Control AndAlso e.KeyCode = Keys.F Then
            ' Reading Me.FieldSearch creates _fieldSearch if needed, so the field can be used
            ' directly below. Without a DataView to search in, the user is told and no window
            ' opens.
            If Me.FieldSearch.DataView Is Nothing Then
                MsgBox("Die aktuelle Auswahl lässt keine Suche zu.", MsgBoxStyle.Information)
                e.SuppressKeyPress = False
            Else
                ' One window is reused across controls; a new one is made only when none exists or
                ' the previous one was closed and disposed.
                If FieldSearchForm Is Nothing OrElse FieldSearchForm.IsDisposed Then
                    FieldSearchForm = New frmFieldSearch
                End If
                _fieldSearch.Caption = GetEffectiveCaption(DirectCast(sender, Control))
                ' For a sender without a stored column name, the Hashtable indexer returns Nothing
                ' rather than throwing.
                _fieldSearch.ColumnName = N2Str(_columnName.Item(sender))
                ' Non-empty control text becomes the search value; with empty text, the value from
                ' an earlier search is left in place.
                If DirectCast(sender, Control).Text.Length > 0 Then
                    _fieldSearch.Value = DirectCast(sender, Control).Text
                End If
                Me.FieldSearchForm.FieldSearch = _fieldSearch
                FieldSearchForm.AlwaysFocusSearchField = Me.AlwaysFocusSearchField
                ' Showing is skipped when the window is already visible, and BringToFront raises
                ' it either way. With a live owner, the window stays above that form.
                If Not FieldSearchForm.Visible Then
                    If FieldSearchFormOwner Is Nothing Then
                        FieldSearchForm.Show()
                    Else
                        FieldSearchForm.Show(FieldSearchFormOwner)
                    End If
                End If
                FieldSearchForm.BringToFront()
                e.SuppressKeyPress = False
            End If
        End If
    End Sub
    Public Sub OnGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Only while the search window is open does moving focus to another enabled control switch
        ' the search target. The window then follows the focused field without Ctrl+F being
        ' pressed again.
        If Me.FieldSearchForm IsNot Nothing AndAlso Not Me.FieldSearchForm.IsDisposed AndAlso Me.FieldSearchForm.Visible Then
            Me._fieldSearch.Caption = Me.GetEffectiveCaption(DirectCast(sender, Control))
            Me._fieldSearch.ColumnName = N2Str(_columnName.Item(sender))
            Me.FieldSearchForm.FieldSearch = Me._fieldSearch
            Me.FieldSearchForm.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Caption precedence is the explicit Caption, then the Text of the ControlForCaption, then the
    ''' column name, and blank or whitespace values fall through. For example, with no Caption and a
    ''' label reading "Name", "Name" is used; if that label is empty, the column name is used.
    ''' </summary>
    Public Function GetEffectiveCaption(control As Control) As String
        Dim lCaption As String = GetCaption(control)
        If String.IsNullOrWhiteSpace(lCaption) Then
            Dim lControlForCaption As Control = GetControlForCaption(control)
            If lControlForCaption Is Nothing OrElse String.IsNullOrWhiteSpace(lControlForCaption.Text) Then
                Return GetColumnName(control)
            Else
                Return lControlForCaption.Text
            End If
        Else
            Return lCaption
        End If
    End Function
#End Region

    ''' <summary>
    ''' Subclasses list the control types they support; CanExtend, and through it
    ''' EnableControlsAtDesignTime, depend on this list.
    ''' </summary>
    Protected MustOverride Function GetAllowedControlTypes() As IEnumerable(Of Type)
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Compares exact runtime types, so a class derived from a listed type is not extended.
        Return GetAllowedControlTypes().Any(Function(ByVal type As Type) extendee.GetType() = type)
    End Function

    ''' <summary>
    ''' Re-raised with the extender as sender so form code can subscribe to the component instead of
    ''' the inner FieldSearch.
    ''' </summary>
    Private Sub _fieldSearch_NoResults(ByVal sender As Object, ByVal e As FieldSearchNoResultsEventArgs) Handles _fieldSearch.NoResults
        RaiseEvent NoResults(Me, e)
    End Sub

    Private Sub _fieldSearch_RowFound(ByVal sender As Object, ByVal e As FieldSearchRowFoundEventArgs) Handles _fieldSearch.RowFound
        RaiseEvent RowFound(Me, e)
    End Sub
End Class

End Namespace
