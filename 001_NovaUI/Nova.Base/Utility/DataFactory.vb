Imports System.Data.Common

Namespace Nova.Utility

    ''' <summary>
    ''' One database: an ADO.NET provider and a connection string.
    ''' </summary>
    Public Class DataFactory

        Private ReadOnly mProvider As DbProviderFactory
        Private ReadOnly mConnectionString As String

        Public Sub New(providerName As String, connectionString As String)
            mProvider = DbProviderFactories.GetFactory(providerName)
            mConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' A table filled from the select, with its columns and types; with addKeyInfo also its key.
        ''' </summary>
        Public Function GetDataTableWithSchema(sql As String, Optional addKeyInfo As Boolean = True) As DataTable
            Return GetDataTable(GetCommand(sql), addKeyInfo)
        End Function

        ''' <summary>
        ''' A command on a new connection to this database.
        ''' </summary>
        Public Function GetCommand(sql As String) As IDbCommand
            Dim connection As DbConnection = mProvider.CreateConnection()
            connection.ConnectionString = mConnectionString
            Dim command As DbCommand = connection.CreateCommand()
            command.CommandText = sql
            Return command
        End Function

        ''' <summary>
        ''' Runs the command with its parameters; the first row of the result, or Nothing.
        ''' </summary>
        Public Function GetFirstDataRow(command As IDbCommand) As DataRow
            Dim table As DataTable = GetDataTable(command, True)
            Return If(table.Rows.Count = 0, Nothing, table.Rows(0))
        End Function

        Public Shared Sub AddParameter(command As IDbCommand, name As String, value As Object)
            Dim parameter As IDbDataParameter = command.CreateParameter()
            parameter.ParameterName = name
            parameter.Direction = ParameterDirection.Input
            parameter.Value = If(value, DBNull.Value)
            command.Parameters.Add(parameter)
        End Sub

        Friend Function GetDataTable(command As IDbCommand, addKeyInfo As Boolean) As DataTable
            Dim table As New DataTable()
            Using adapter As DbDataAdapter = mProvider.CreateDataAdapter()
                adapter.SelectCommand = CType(command, DbCommand)
                If addKeyInfo Then adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
                adapter.Fill(table)
            End Using
            Return table
        End Function

        ''' <summary>
        ''' Runs a statement with its parameters on its own connection; the value of the first column
        ''' of the first row that the following query returns on that connection, if one is given.
        ''' </summary>
        Friend Function Execute(command As IDbCommand, Optional followingQuery As String = Nothing) As Object
            Using connection As IDbConnection = command.Connection
                connection.Open()
                command.ExecuteNonQuery()
                If followingQuery Is Nothing Then Return Nothing
                Using query As IDbCommand = connection.CreateCommand()
                    query.CommandText = followingQuery
                    Return query.ExecuteScalar()
                End Using
            End Using
        End Function

    End Class

End Namespace
