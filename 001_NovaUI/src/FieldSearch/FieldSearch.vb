' Finds rows in a DataView's table whose chosen column, read as text, matches a value, and offers
' them one at a time through RowFound. Callers set DataView, ColumnName, Value, Comparing,
' Direction and Position, then call Search. Search selects rows with a LIKE filter, pairs each
' with its view index, sorts them for the direction and offers the first one beyond Position. If
' nothing lies beyond Position, a second pass starts from the other end, and NoResults is raised
' when that also fails.
Namespace FieldSearch
    ''' <summary>
    ''' Provides the database search logic
    ''' </summary>
    Public Class FieldSearch
#Region " Public Enumerations"
        ''' <summary>
        ''' Specifies the value comparing type
        ''' </summary>
        Public Enum ComparingID
            ''' <summary>
            ''' Picks the LIKE pattern in GetSelectSQL: PartOfField puts % on both sides of the
            ''' value, BeginningOfField only after it, WholeField none.
            ''' </summary>
            PartOfField = 1
            BeginningOfField = 2
            WholeField = 3
        End Enum

        ''' <summary>
        ''' Specifies the search direction
        ''' </summary>
        Public Enum DirectionID
            ''' <summary>
            ''' All behaves exactly like Downwards; only Upwards changes the sort order, the
            ''' comparison against Position and where the second pass starts.
            ''' </summary>
            All = 1
            Downwards = 2
            Upwards = 3
        End Enum
#End Region

#Region "Member variables"
        Private mValue As Object
        ''' <summary>
        ''' Copied from Cancel on each RowFound raised; if still set after the first pass, the
        ''' second pass is skipped.
        ''' </summary>
        Private mbCancel As Boolean
        Private mintPosition As Integer
        Private mstrColumnName As String
        Private mDataView As DataView
        ''' <summary>
        ''' Re-resolved whenever DataView or ColumnName is set, so the two can be assigned in either
        ''' order.
        ''' </summary>
        Private mColumn As DataColumn

#End Region

#Region " Public properties"
        Private menComparing As ComparingID = ComparingID.PartOfField
        Private menDirection As DirectionID = DirectionID.All

        Public Property DataView() As DataView
            Get
                Return mDataView
            End Get
            Set(ByVal Value As DataView)
                mDataView = Value
                mColumn = GetColumn()
            End Set
        End Property

        Public Property ColumnName() As String
            Get
                Return mstrColumnName
            End Get
            Set(ByVal Value As String)
                mstrColumnName = Value
                mColumn = GetColumn()
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return Me.mValue
            End Get
            Set(ByVal Value As Object)
                mValue = Value
            End Set
        End Property

        Public Property Position() As Integer
            Get
                Return Me.mintPosition
            End Get
            Set(ByVal Value As Integer)
                mintPosition = Value
            End Set
        End Property

        Public Property Comparing() As ComparingID
            Get
                Return Me.menComparing
            End Get
            Set(ByVal Value As ComparingID)
                menComparing = Value
            End Set
        End Property

        Public Property Direction() As DirectionID
            Get
                Return Me.menDirection
            End Get
            Set(ByVal Value As DirectionID)
                menDirection = Value
            End Set
        End Property

#End Region

#Region "  Field Search Events "

        Delegate Sub OnRowFound(ByVal sender As Object, ByVal e As FieldSearchRowFoundEventArgs)

        ''' <summary>
        ''' Raised for one candidate at a time; setting Cancel in the handler makes Search offer the
        ''' next candidate instead of stopping.
        ''' </summary>
        Public Event RowFound As OnRowFound

        Delegate Sub OnNoResults(ByVal sender As Object, ByVal e As FieldSearchNoResultsEventArgs)

        Public Event NoResults As OnNoResults

#End Region

#Region "  Field Search Properties "

        Private _Caption As String

        Public Property Caption() As String
            Get
                Return Me._Caption
            End Get
            Set(ByVal Value As String)
                _Caption = Value
            End Set
        End Property

#End Region

#Region " Public methods"
        ''' <summary>
        ''' Example: Downwards, Position 5, matches at view indices 2 and 8: the first pass offers
        ''' 8. With only 2 matching, the first pass finds nothing, so the second pass starts at -1
        ''' and offers 2.
        ''' </summary>
        Public Sub Search()
            Dim alRows As ArrayList

            Try

                If Me.mValue Is Nothing OrElse Me.mValue.ToString.Length = 0 Then
                    Exit Sub
                End If

                ' Select filters the whole table rather than the view, so rows the view hides get
                ' index -1 and are never offered.
                alRows = Me.ToFieldSearchRows(mDataView.Table.Select(GetSelectSQL()))

                If Search(alRows, mintPosition) Then
                    Exit Sub
                End If

                ' True only when the handler cancelled every candidate it was offered, in which
                ' case the second pass and NoResults are skipped.
                If mbCancel Then
                    Exit Sub
                End If

                Select Case Me.menDirection
                    Case DirectionID.All, DirectionID.Downwards
                        ' Starting at -1 lets every indexed row qualify; the pass is skipped when
                        ' Position is 0 or less.
                        If mintPosition > 0 Then
                            If Search(alRows, -1) Then
                                Exit Sub
                            End If
                        End If
                    Case DirectionID.Upwards
                        ' Starting at Count lets every indexed row qualify; the pass is skipped
                        ' when Position is already the last index or beyond.
                        If mintPosition < Me.mDataView.Count - 1 Then
                            If Search(alRows, Me.mDataView.Count) Then
                                Exit Sub
                            End If
                        End If
                End Select

                RaiseEvent NoResults(Me, New FieldSearchNoResultsEventArgs())

            Catch ex As Exception
                Throw
            Finally
                ' Clearing here means a cancel in one call cannot affect the next.
                mbCancel = False
            End Try

        End Sub

#End Region

#Region "  Private methods "

        ''' <summary>
        ''' Pairs each selected row with its view index and sorts with FieldSearchRowSort, ascending
        ''' for All and Downwards, descending for Upwards; this order decides which candidate Search
        ''' offers first.
        ''' </summary>
        Private Function ToFieldSearchRows(ByVal pRows() As DataRow) As ArrayList
            Dim alRows As ArrayList
            Dim dr As DataRow

            alRows = New ArrayList
            For Each dr In pRows
                alRows.Add(New FieldSearchRow(dr, Me.IndexOf(mDataView, dr)))
            Next

            Select Case Me.menDirection
                Case DirectionID.All, DirectionID.Downwards
                    alRows.Sort(New FieldSearchRowSort(System.Windows.Forms.SortOrder.Ascending))
                Case DirectionID.Upwards
                    alRows.Sort(New FieldSearchRowSort(System.Windows.Forms.SortOrder.Descending))
            End Select

            Return alRows
        End Function

        Private Function IndexOf(ByVal pDataView As DataView, ByVal pRow As DataRow) As Integer
            Dim intIndex As Integer

            If pDataView Is Nothing Then Return -1

            For intIndex = 0 To pDataView.Count - 1
                If pDataView(intIndex).Row.Equals(pRow) Then Return intIndex
            Next

            Return -1
        End Function

        Private Function GetColumn() As DataColumn
            If mDataView Is Nothing Then Return Nothing
            If mstrColumnName Is Nothing OrElse mstrColumnName.Length = 0 Then Return Nothing
            ' The column collection returns Nothing for an unknown name, so a misspelt ColumnName
            ' leaves the column unresolved.
            Return mDataView.Table.Columns.Item(mstrColumnName)
        End Function

        ''' <summary>
        ''' Converting the column to System.String lets numeric or date columns be matched by their
        ''' text. Example: ColumnName Name, Value ab and BeginningOfField give Convert(Name,
        ''' 'System.String') LIKE 'ab%'.
        ''' </summary>
        Private Function GetSelectSQL() As String
            Dim ReturnValue As String = ""
            Dim strValue As String

            ' Escapes LIKE wildcards and brackets and doubles quotes for the literal. For example,
            ' "50%" becomes "50[%]", "[A]" becomes "[[]A[]]" and "O'Brien" becomes "O''Brien".
            strValue = System.Text.RegularExpressions.Regex.Replace(mValue.ToString, "[\[\]%*]", "[$0]").Replace("'", "''")

            Select Case menComparing
                Case ComparingID.WholeField
                    ReturnValue = "Convert(" & mstrColumnName & ", 'System.String') LIKE '" & strValue & "'"
                Case ComparingID.BeginningOfField
                    ReturnValue = "Convert(" & mstrColumnName & ", 'System.String') LIKE '" & strValue & "%'"
                Case ComparingID.PartOfField
                    ReturnValue = "Convert(" & mstrColumnName & ", 'System.String') LIKE '%" & strValue & "%'"
            End Select

            Return ReturnValue

        End Function

        ''' <summary>
        ''' Offers the first candidate above pintPosition, or below it for Upwards, and returns True
        ''' once a handler accepts; a cancel records mbCancel and moves on. Example: Upwards,
        ''' pintPosition 5, candidates 8, 3, 1: 3 is offered, then 1 if cancelled.
        ''' </summary>
        Private Function Search(ByVal palFieldSearchRows As ArrayList _
         , ByVal pintPosition As Integer) As Boolean
            Dim e As FieldSearchRowFoundEventArgs = Nothing

            For Each fsr As FieldSearchRow In palFieldSearchRows
                If fsr.Position > -1 Then
                    If Me.menDirection = DirectionID.Upwards Then
                        If fsr.Position < pintPosition Then
                            e = New FieldSearchRowFoundEventArgs(fsr.Position, fsr.Row)
                        End If
                    Else
                        If fsr.Position > pintPosition Then
                            e = New FieldSearchRowFoundEventArgs(fsr.Position, fsr.Row)
                        End If
                    End If
                End If
                ' e is cleared after a cancel so a row from an earlier iteration is not raised
                ' again.
                If e IsNot Nothing Then
                    RaiseEvent RowFound(Me, e)
                    mbCancel = e.Cancel
                    If Not e.Cancel Then Return True
                    e = Nothing
                End If
            Next

            Return False
        End Function

#End Region

    End Class
End Namespace
