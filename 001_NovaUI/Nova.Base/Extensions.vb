Imports System.Runtime.CompilerServices

Namespace Nova.Extensions

    Public Module DateTimeExtensions

        Private ReadOnly SqlServerMinDate As New Date(1753, 1, 1)
        Private ReadOnly SqlServerMaxDate As New Date(9999, 12, 31, 23, 59, 59, 997)

        ''' <summary>
        ''' True inside SQL Server's datetime range (1753-01-01 to 9999-12-31).
        ''' </summary>
        <Extension()>
        Public Function IsValidSQLServerDateTime(value As Date) As Boolean
            Return value >= SqlServerMinDate AndAlso value <= SqlServerMaxDate
        End Function

    End Module

End Namespace

Namespace NV.Tools

    ''' <summary>
    ''' Thrown for an enum value that a Select Case has no branch for.
    ''' </summary>
    Public Class UnhandledEnumValueException
        Inherits Exception

        Public Sub New(value As [Enum])
            MyBase.New("Unhandled value " & value.ToString() & " of enum " & value.GetType().FullName & ".")
        End Sub
    End Class

    Public Module Extensions

        ''' <summary>
        ''' Throws ArgumentNullException for paramName when value is Nothing, else returns value.
        ''' </summary>
        <Extension()>
        Public Function Check4ArgumentNull(Of T)(value As T, paramName As String, message As String) As T
            If value Is Nothing Then
                If message Is Nothing Then Throw New ArgumentNullException(paramName)
                Throw New ArgumentNullException(paramName, message)
            End If
            Return value
        End Function

    End Module

End Namespace
