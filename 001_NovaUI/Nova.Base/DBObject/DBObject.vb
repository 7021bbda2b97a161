Imports Nova.DBObject.Context
Imports Nova.Utility

Namespace Nova.DBObject

    ''' <summary>
    ''' One row of a table, read and written by its integer key. A program's classes inherit it,
    ''' name their mapping and have a public constructor taking DBObjectArgs.
    ''' </summary>
    Public MustInherit Class DBObject

        Private ReadOnly mMapping As DBMapping
        Private ReadOnly mDataFactory As DataFactory
        Private mRow As DataRow
        Private mRowBeforeNewRow As DataRow
        Private mIsNewRow As Boolean

        Protected Sub New(args As DBObjectArgs, mapping As DBMapping)
            mMapping = mapping
            If args IsNot Nothing AndAlso args.DataFactory IsNot Nothing Then
                mDataFactory = args.DataFactory
            Else
                Dim declared As DBDataFactory = If(args?.DBDataFactory, DBDataFactory.GetDBDataFactory(Me.GetType()))
                mDataFactory = If(declared Is Nothing, DBApplication.Get().DataFactory, DBApplication.Get().DataFactory(declared.DataFactoryName))
            End If
        End Sub

        Public ReadOnly Property Mapping As DBMapping
            Get
                Return mMapping
            End Get
        End Property

        Public ReadOnly Property DataFactory As DataFactory
            Get
                Return mDataFactory
            End Get
        End Property

        ''' <summary>
        ''' The key; setting it loads that row.
        ''' </summary>
        Public Property ID As Integer
            Get
                Return If(mRow Is Nothing OrElse IsDBNull(mRow(mMapping.PrimaryKey)), 0, CInt(mRow(mMapping.PrimaryKey)))
            End Get
            Set(value As Integer)
                Load(value)
            End Set
        End Property

        ''' <summary>
        ''' True while a row is loaded or a new row is being filled.
        ''' </summary>
        Public ReadOnly Property Exists As Boolean
            Get
                Return mRow IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsNewRow As Boolean
            Get
                Return mIsNewRow
            End Get
        End Property

        Default Public Property Item(fieldName As String) As Object
            Get
                Return mRow(fieldName)
            End Get
            Set(value As Object)
                mRow(fieldName) = If(value, DBNull.Value)
            End Set
        End Property

        Public Sub NewRow(context As INewRowContext)
            If Not mIsNewRow Then mRowBeforeNewRow = mRow
            mRow = LoadTable(-1).NewRow()
            mIsNewRow = True
        End Sub

        ''' <summary>
        ''' Saves the row: INSERT for a new row, which then takes the key the database gave it, else
        ''' UPDATE by key. With refresh the row is read back from the database.
        ''' </summary>
        Public Sub Update(context As IUpdateContext, refresh As Boolean)
            Dim columns = mRow.Table.Columns.Cast(Of DataColumn)().Where(Function(c) c.ColumnName <> mMapping.PrimaryKey).ToList()
            Dim command As IDbCommand
            If mIsNewRow Then
                command = mDataFactory.GetCommand("INSERT INTO " & mMapping.TableName & " (" &
                    String.Join(", ", columns.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                    String.Join(", ", columns.Select(Function(c, i) "@p" & i)) & ")")
                AddValues(command, columns)
                Dim newID = mDataFactory.Execute(command, "SELECT MAX(" & mMapping.PrimaryKey & ") FROM " & mMapping.TableName)
                mRow.Table.Columns(mMapping.PrimaryKey).ReadOnly = False
                mRow(mMapping.PrimaryKey) = CInt(newID)
            Else
                command = mDataFactory.GetCommand("UPDATE " & mMapping.TableName & " SET " &
                    String.Join(", ", columns.Select(Function(c, i) c.ColumnName & " = @p" & i)) &
                    " WHERE " & mMapping.PrimaryKey & " = @ID")
                AddValues(command, columns)
                Nova.Utility.DataFactory.AddParameter(command, "@ID", ID)
                mDataFactory.Execute(command)
            End If
            mIsNewRow = False
            If refresh Then Me.Refresh() Else mRow.AcceptChanges()
        End Sub

        Public Sub Delete(context As IDeleteContext)
            Dim command As IDbCommand = mDataFactory.GetCommand("DELETE FROM " & mMapping.TableName & " WHERE " & mMapping.PrimaryKey & " = @ID")
            Nova.Utility.DataFactory.AddParameter(command, "@ID", ID)
            mDataFactory.Execute(command)
            mRow = Nothing
        End Sub

        ''' <summary>
        ''' Reloads the row from the database, dropping edits.
        ''' </summary>
        Public Sub Refresh()
            Load(ID)
        End Sub

        ''' <summary>
        ''' Drops the edits, or the new row and returns to the row before it.
        ''' </summary>
        Public Sub Cancel()
            If mIsNewRow Then
                mRow = mRowBeforeNewRow
                mIsNewRow = False
            ElseIf mRow IsNot Nothing Then
                mRow.RejectChanges()
            End If
        End Sub

        Private Sub Load(id As Integer)
            Dim table As DataTable = LoadTable(id)
            mRow = If(table.Rows.Count = 0, Nothing, table.Rows(0))
            mIsNewRow = False
        End Sub

        Private Function LoadTable(id As Integer) As DataTable
            Dim command As IDbCommand = mDataFactory.GetCommand(mMapping.DefaultSelect & " WHERE " & mMapping.ToString() & " = @ID")
            Nova.Utility.DataFactory.AddParameter(command, "@ID", id)
            Return mDataFactory.GetDataTable(command, True)
        End Function

        Private Sub AddValues(command As IDbCommand, columns As List(Of DataColumn))
            For i As Integer = 0 To columns.Count - 1
                Nova.Utility.DataFactory.AddParameter(command, "@p" & i, mRow(columns(i)))
            Next
        End Sub

    End Class

End Namespace
