' Wraps a FieldSearch object in a dialog that can be shown again after use. On activation the form
' reads the object's caption and current value. The user picks a comparing mode and a direction
' from combos built from the FieldSearch enums. On search those choices and the entered text are
' copied back before Search is called. Results arrive through the FieldSearch events, which the
' form re-raises with itself as sender. The combos take their starting selection during Load and
' Refresh reads the object, so the FieldSearch property should be assigned before the form is
' first shown.
Namespace FieldSearch
''' <summary>
''' Search dialog that is kept between uses. A user's close only hides it, and the wrapped
''' FieldSearch holds the caption, value, comparing mode and direction.
''' </summary>
Public Class frmFieldSearch
    

    ''' <summary>
    ''' Declared WithEvents so the NoResults and RowFound handlers below follow whichever instance
    ''' the FieldSearch property assigns; replacing the instance moves the subscriptions to the new
    ''' object.
    ''' </summary>
    Private WithEvents mFieldSearch As FieldSearch
    Public Event RowFound As FieldSearch.OnRowFound
    Public Event NoResults As FieldSearch.OnNoResults
    ''' <summary>
    ''' When False, the text box gets focus only if it is empty; otherwise the search button gets
    ''' focus, so Enter repeats the last search.
    ''' </summary>
    Public Property AlwaysFocusSearchField As Boolean


    Public Property FieldSearch() As FieldSearch
        Get
            Return mFieldSearch
        End Get
        Set(ByVal Value As FieldSearch)
            mFieldSearch = Value
        End Set
    End Property

    Private Sub frmFieldSearch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Refresh pulls the caption and value from the FieldSearch before the focus decision,
            ' so the text length tested below is that of the stored value when one exists.
            Me.Refresh()
            If (Me.AlwaysFocusSearchField) Then
                Me.txtSearch.Focus()
            Else
                If (Me.txtSearch.Text.Length() = 0) Then
                    Me.txtSearch.Focus()
                Else
                    Me.cmdSearch.Focus()
                End If
            End If
        Catch ex As Exception
            Dim Publisher As New Nova.Utility.ExceptionHandler(ex)
            Publisher.Publish()
        End Try
    End Sub

    ''' <summary>
    ''' Closing by the user is cancelled and turned into Hide, so the same instance and its entered
    ''' text survive to be shown again. Any other close, such as the program's exit, goes ahead.
    ''' </summary>
    Private Sub frmFieldSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            MyClass.Hide()
        End If
    End Sub

    Private Sub frmFieldSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The combos are filled on load only; their starting selection comes from the
            ' FieldSearch assigned at that time, or is the first row if none is assigned.
            Call FillComboComparing()
            Call FillComboDirection()
        Catch ex As Exception
            Dim Publisher As New Nova.Utility.ExceptionHandler(ex)
            Publisher.Publish()
        End Try
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            ' SelectedValue is taken from the Integer ID column of the bound table and converted
            ' on assignment; all three values must be set before Search reads them.
            Me.mFieldSearch.Comparing = cboComparing.SelectedValue
            Me.mFieldSearch.Direction = cboDirection.SelectedValue
            Me.mFieldSearch.Value = Me.txtSearch.Text
            Me.mFieldSearch.Search()
        Catch ex As Exception
            Dim Publisher As New Nova.Utility.ExceptionHandler(ex)
            Publisher.Publish()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            MyClass.Hide()
        Catch ex As Exception
            Dim Publisher As New Nova.Utility.ExceptionHandler(ex)
            Publisher.Publish()
        End Try
    End Sub


    Public Overrides Sub Refresh()
        ' Requires mFieldSearch to be set. The value is copied only when it is non-null, so a null
        ' value leaves whatever the user last typed in place.
        Me.Text = "Suchen in [" & Me.mFieldSearch.Caption & "]"
        If (Me.mFieldSearch.Value IsNot Nothing) Then Me.txtSearch.Text = Me.mFieldSearch.Value.ToString()
        MyBase.Refresh()
    End Sub

    Private Sub mFieldSearch_NoResults(ByVal sender As Object, ByVal e As FieldSearchNoResultsEventArgs) Handles mFieldSearch.NoResults
        ' Subscribers run first, so one that sets SuppressMessage on the shared args stops the
        ' message box below.
        RaiseEvent NoResults(Me, e)
        If Not e.SuppressMessage Then
            MsgBox("Die Suche ergab keine Treffer", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub mFieldSearch_RowFound(ByVal sender As Object, ByVal e As FieldSearchRowFoundEventArgs) Handles mFieldSearch.RowFound
        ' Re-raised with the form as sender, so listeners see the dialog rather than the wrapped
        ' FieldSearch.
        RaiseEvent RowFound(Me, e)
    End Sub


    Private Sub FillComboComparing()
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Caption", GetType(String)))
        ' Adds one row per enum member, with the member's Integer value as ID; a member without a
        ' Case below keeps a null Caption.
        For Each Comparing As Integer In [Enum].GetValues(GetType(FieldSearch.ComparingID))
            Dim r As DataRow = dt.NewRow
            dt.Rows.Add(r)
            r("ID") = Comparing
            Select Case Comparing
                Case FieldSearch.ComparingID.PartOfField
                    r("Caption") = "Teil des Feldinhaltes"
                Case FieldSearch.ComparingID.BeginningOfField
                    r("Caption") = "Anfang des Feldinhaltes"
                Case FieldSearch.ComparingID.WholeField
                    r("Caption") = "Ganzes Feld"
            End Select
        Next

        With cboComparing
            ' Value and display members are set before the DataSource, so binding uses these
            ' column names at once.
            .ValueMember = "ID"
            .DisplayMember = "Caption"
            .DataSource = dt
            ' CInt makes the value match the Integer ID column; without an assigned FieldSearch,
            ' the first row stays selected.
            If (Me.mFieldSearch IsNot Nothing) Then .SelectedValue = CInt(Me.mFieldSearch.Comparing)
        End With
    End Sub

    Private Sub FillComboDirection()
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Caption", GetType(String)))
        For Each Direction As Integer In [Enum].GetValues(GetType(FieldSearch.DirectionID))
            Dim r As DataRow = dt.NewRow
            dt.Rows.Add(r)
            r("ID") = Direction
            Select Case Direction
                Case FieldSearch.DirectionID.All
                    r("Caption") = "Alle"
                Case FieldSearch.DirectionID.Downwards
                    r("Caption") = "Abwärts"
                Case FieldSearch.DirectionID.Upwards
                    r("Caption") = "Aufwärts"
            End Select
        Next

        With cboDirection
            .ValueMember = "ID"
            .DisplayMember = "Caption"
            .DataSource = dt
            ' Uses the same selection rule as the comparing combo, based on the Direction value.
            If (Me.mFieldSearch IsNot Nothing) Then .SelectedValue = CInt(Me.mFieldSearch.Direction)
        End With
    End Sub

End Class
End Namespace
