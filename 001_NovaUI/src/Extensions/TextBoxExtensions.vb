' Lets a TextBox check whether a typed character keeps its text a valid decimal number, by handing
' its current text, caret position and selection length, along with the decimal places, to
' Nova.Tools.IsValidDecimalNumber.
Imports System.Runtime.CompilerServices

Namespace Extensions
    ''' <summary>
    ''' Extends <see cref="TextBox"/>
    ''' </summary>
    Public Module TextBoxExtensions

        <Extension()> _
        Public Function IsValidDecimalNumber(ByVal textBox As TextBox _
        , ByVal character As Char, ByVal decimalPlaces As Integer) As Boolean

            Return Nova.Tools.IsValidDecimalNumber(textBox.Text _
            , character, textBox.SelectionStart, textBox.SelectionLength _
            , decimalPlaces)

        End Function

        ''' <summary>
        ''' Same check, with maxValue also passed on.
        ''' </summary>
        <Extension()> _
        Public Function IsValidDecimalNumber(ByVal textBox As TextBox _
        , ByVal character As Char, ByVal decimalPlaces As Integer, ByVal maxValue As Decimal) As Boolean

            Return Nova.Tools.IsValidDecimalNumber(textBox.Text _
            , character, textBox.SelectionStart, textBox.SelectionLength _
            , decimalPlaces, maxValue)

        End Function

    End Module
End Namespace
