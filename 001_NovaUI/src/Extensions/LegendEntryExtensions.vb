' Finds the first legend entry whose ID equals the given one, ignoring case with an ordinal
' comparison, or returns Nothing when none matches.
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices

Namespace Extensions
    ''' <summary>
    ''' Provides extension methods for <see cref="Legend.Entry"/> items.
    ''' </summary>
    Public Module LegendEntryExtensions

        <Extension()>
        Public Function GetItemByID(ByVal plistLegendentries As IEnumerable(Of Legend.Entry), ByVal pstrID As String) As Legend.Entry

            ' An empty sequence also gives Nothing.
            Return plistLegendentries.FirstOrDefault(Function(e) e.ID.Equals(pstrID, StringComparison.OrdinalIgnoreCase))

        End Function

    End Module
End Namespace
