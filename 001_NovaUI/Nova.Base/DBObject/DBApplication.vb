Imports System.Configuration
Imports Nova.Utility

Namespace Nova.DBObject

    ''' <summary>
    ''' The one application object: the program's data factories, made from the connection strings
    ''' (name, providerName, connectionString) of its .config file. The appSettings key
    ''' "Nova.DBObject.DefaultDataFactory" names the default one.
    ''' </summary>
    Public Class DBApplication

        Public Const DefaultDataFactorySetting As String = "Nova.DBObject.DefaultDataFactory"

        Private Shared ReadOnly mApplication As New DBApplication()
        Private ReadOnly mFactories As New Dictionary(Of String, DataFactory)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        Public Shared Function [Get]() As DBApplication
            Return mApplication
        End Function

        ''' <summary>
        ''' The data factory of that connection string, or the default one.
        ''' </summary>
        Public ReadOnly Property DataFactory(Optional name As String = Nothing) As DataFactory
            Get
                If name Is Nothing Then name = ConfigurationManager.AppSettings(DefaultDataFactorySetting)
                If name Is Nothing Then
                    Throw New ConfigurationErrorsException("The setting " & DefaultDataFactorySetting & " is missing.")
                End If
                SyncLock mFactories
                    If Not mFactories.ContainsKey(name) Then
                        Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(name)
                        If settings Is Nothing Then
                            Throw New ConfigurationErrorsException("The connection string " & name & " is missing.")
                        End If
                        mFactories.Add(name, New DataFactory(settings.ProviderName, settings.ConnectionString))
                    End If
                    Return mFactories(name)
                End SyncLock
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Names the data factory that a DBObject class uses.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)>
    Public Class DBDataFactory
        Inherits Attribute

        Public Sub New(dataFactoryName As String)
            Me.DataFactoryName = dataFactoryName
        End Sub

        Public ReadOnly Property DataFactoryName As String

        ''' <summary>
        ''' The data factory declared for the class, or Nothing.
        ''' </summary>
        Public Shared Function GetDBDataFactory(type As Type) As DBDataFactory
            Return CType(GetCustomAttribute(type, GetType(DBDataFactory)), DBDataFactory)
        End Function

    End Class

    Public Class DBObjectArgs

        Public Sub New()
        End Sub

        Public Property DataFactory As DataFactory
        Public Property DBDataFactory As DBDataFactory

    End Class

    ''' <summary>
    ''' A DBObject class's table and key column.
    ''' </summary>
    Public Class DBMapping

        Public Sub New(tableName As String, primaryKey As String)
            Me.TableName = tableName
            Me.PrimaryKey = primaryKey
            DefaultSelect = "SELECT * FROM " & tableName
        End Sub

        Public ReadOnly Property TableName As String
        Public ReadOnly Property PrimaryKey As String
        Public ReadOnly Property DefaultSelect As String

        ''' <summary>
        ''' The key column, qualified with its table.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return TableName & "." & PrimaryKey
        End Function

    End Class

    ''' <summary>
    ''' A DataView together with the SQL it came from.
    ''' </summary>
    Public Class DataViewWithSQLSelect

        Public Sub New(dataView As DataView, sqlSelect As String)
            Me.DataView = dataView
            Me.SQLSelect = sqlSelect
        End Sub

        Public ReadOnly Property DataView As DataView
        Public ReadOnly Property SQLSelect As String

    End Class

End Namespace

Namespace Nova.DBObject.Context

    Public Interface INewRowContext
    End Interface

    Public Interface IUpdateContext
    End Interface

    Public Interface IDeleteContext
    End Interface

    Public Class NewRowContext
        Implements INewRowContext
    End Class

    Public Class UpdateContext
        Implements IUpdateContext
    End Class

    Public Class DeleteContext
        Implements IDeleteContext
    End Class

End Namespace
