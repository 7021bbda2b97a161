Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Extensions
    ''' <summary>
    ''' Provides static methods for the <see cref="Windows.Forms.Control"/> class.
    ''' </summary>
    Public Module ControlExtensions

        <Extension()>
        Public Function IsDesignTime(item As Windows.Forms.Control, designMode As Boolean) As Boolean

            ' DesignMode alone is false inside constructors, and the license usage mode still
            ' reports design time there.
            Return designMode OrElse LicenseManager.UsageMode = LicenseUsageMode.Designtime

        End Function

    End Module

End Namespace
