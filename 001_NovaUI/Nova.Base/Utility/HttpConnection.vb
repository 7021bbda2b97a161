Namespace Nova.Utility

    ''' <summary>
    ''' The settings of an HTTP connection: address, authentication, proxy and time-out.
    ''' </summary>
    Public Class HttpConnection

        ''' <summary>
        ''' The member names stand as they are; nothing in this class acts on the chosen value.
        ''' </summary>
        Public Enum ProxyUsageID
            Keiner
            IExplorer
            Dynamisch
            Spezifisch
        End Enum

        ''' <summary>
        ''' In both enums Keiner is the first member, value 0, and it is also the default of the
        ''' matching property below.
        ''' </summary>
        Public Enum ProxyAuthentificationUsageID
            Keiner
            Standard
            Benutzerdefiniert
        End Enum

        ''' <summary>
        ''' Every string setting starts as "" rather than Nothing, so callers can read its length or
        ''' concatenate it without a null check.
        ''' </summary>
        Public Property Url As String = ""
        Public Property AuthentificationUser As String = ""
        Public Property AuthentificationPassword As String = ""
        Public Property AuthentificationDomain As String = ""
        ''' <summary>Seconds.</summary>
        Public Property TimeOut As Integer = 20
        Public Property Proxy As ProxyUsageID = ProxyUsageID.Keiner
        Public Property ProxyAuthentification As ProxyAuthentificationUsageID = ProxyAuthentificationUsageID.Keiner
        Public Property ProxyServer As String = ""
        ''' <summary>
        ''' Keeps its default of 8080 even while Proxy is Keiner.
        ''' </summary>
        Public Property ProxyPort As Integer = 8080
        Public Property ProxyUser As String = ""
        Public Property ProxyPassword As String = ""
        Public Property ProxyDomain As String = ""

    End Class

End Namespace
