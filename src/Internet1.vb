Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
''' <summary>
''' Address checks and ping for the Tools panel. Its callers run on BackgroundWorkers.
''' </summary>
Public Class Internet1
    ''' <summary>
    ''' Check that the text is an IP address
    ''' </summary>
    ''' <param name="address">Text to check</param>
    Public Shared Function IsValidIPAddress(ByVal address As String) As Boolean
        Return IPAddress.TryParse(address, Nothing)
    End Function
    ''' <summary>
    ''' Ping once and return the round trip time
    ''' </summary>
    ''' <param name="address">IP address or host name</param>
    Public Shared Function GetPingMs(ByVal address As String) As Long
        Using Pinger As New Ping
            Return Pinger.Send(address).RoundtripTime
        End Using
    End Function
    ''' <summary>
    ''' Check that a host name resolves to an address
    ''' </summary>
    ''' <param name="hostname">Host name</param>
    Public Shared Function ResolveDNS(ByVal hostname As String) As Boolean
        Try
            Return Dns.GetHostAddresses(hostname).Length > 0
        Catch ex As SocketException
            Return False
        End Try
    End Function
End Class
