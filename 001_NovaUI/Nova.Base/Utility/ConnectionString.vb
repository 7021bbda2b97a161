Imports System.Data.Common

Namespace Nova.Utility

    ''' <summary>
    ''' A connection string as "key=value;..." pairs.
    ''' </summary>
    Public Class ConnectionString

        Private ReadOnly mBuilder As New DbConnectionStringBuilder()

        Public Sub New(text As String)
            mBuilder.ConnectionString = text
        End Sub

        ''' <summary>
        ''' A value by key; writing an unknown key adds it.
        ''' </summary>
        Default Public Property Item(key As String) As String
            Get
                Dim value As Object = Nothing
                Return If(mBuilder.TryGetValue(key, value), CStr(value), Nothing)
            End Get
            Set(value As String)
                mBuilder(key) = value
            End Set
        End Property

        Public Function Copy() As ConnectionString
            Return New ConnectionString(ToString())
        End Function

        Public Overrides Function ToString() As String
            Return mBuilder.ConnectionString
        End Function

    End Class

    Public Class Reflector

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The file version data of the assembly's file.
        ''' </summary>
        Public Shared Function Version(assembly As Reflection.Assembly) As FileVersionInfo
            Return FileVersionInfo.GetVersionInfo(assembly.Location)
        End Function

    End Class

End Namespace
