Imports System.Drawing
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Nova

    ''' <summary>
    ''' General helpers of the Nova libraries.
    ''' </summary>
    Public Module Tools

        ''' <summary>
        ''' Icon sizes; the values are the shell's SHGFI size flags.
        ''' </summary>
        Public Enum IconSize
            Large = &H0
            Small = &H1
            Normal = &H4
        End Enum

        ''' <summary>
        ''' The version data of the running program (the entry assembly, else the calling assembly).
        ''' </summary>
        Public Function GetExeVersion() As FileVersionInfo
            Dim exe As [Assembly] = If([Assembly].GetEntryAssembly(), [Assembly].GetCallingAssembly())
            Return FileVersionInfo.GetVersionInfo(exe.Location)
        End Function

        ''' <summary>
        ''' The icon the system associates with the file, in the asked size.
        ''' </summary>
        Public Function GetAssocIcon(path As String, size As IconSize) As Icon
            Dim pixels As Integer = If(size = IconSize.Small, 16, 32)
            Using associated As Icon = Icon.ExtractAssociatedIcon(path)
                Return New Icon(associated, pixels, pixels)
            End Using
        End Function

        Public Function N2Str(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CStr(value)
        End Function

        Public Function N2Int(value As Object) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return CInt(value)
        End Function

        Public Function N2Bool(value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            Return CBool(value)
        End Function

        ''' <summary>
        ''' True for the default date, which stands for "no date".
        ''' </summary>
        Public Function IsEmptyDate(value As Date) As Boolean
            Return value = Date.MinValue
        End Function

        Public Function IsValidForPattern(text As String, pattern As String) As Boolean
            Return Regex.IsMatch(text, "\A(?:" & pattern & ")\z")
        End Function

        ''' <summary>
        ''' Whether the text, after the character is typed over the selection, is still a decimal
        ''' number of the current culture with at most decimalPlaces decimals.
        ''' </summary>
        Public Function IsValidDecimalNumber(text As String, character As Char, selectionStart As Integer,
                                             selectionLength As Integer, decimalPlaces As Integer) As Boolean
            Return IsValidDecimalNumber(text, character, selectionStart, selectionLength, decimalPlaces, Decimal.MaxValue)
        End Function

        ''' <summary>
        ''' As the overload above; the number's absolute value may also not exceed maxValue.
        ''' </summary>
        Public Function IsValidDecimalNumber(text As String, character As Char, selectionStart As Integer,
                                             selectionLength As Integer, decimalPlaces As Integer, maxValue As Decimal) As Boolean
            If Char.IsControl(character) Then Return True
            Dim format As NumberFormatInfo = NumberFormatInfo.CurrentInfo
            Dim candidate As String = text.Substring(0, selectionStart) & character & text.Substring(selectionStart + selectionLength)
            If candidate = format.NegativeSign OrElse candidate = format.PositiveSign Then Return True

            Dim separator As Integer = candidate.IndexOf(format.NumberDecimalSeparator, StringComparison.Ordinal)
            If separator >= 0 Then
                If decimalPlaces = 0 Then Return False
                If candidate.Length - separator - format.NumberDecimalSeparator.Length > decimalPlaces Then Return False
            End If
            Dim number As Decimal
            If Not Decimal.TryParse(candidate, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, format, number) Then
                Return False
            End If
            Return Math.Abs(number) <= maxValue
        End Function

    End Module

End Namespace
