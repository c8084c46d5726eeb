''' <summary>
''' The Tools panel's Ping / DNS job, through the calls that its BackgroundWorkers make.
''' </summary>
Public Class Internet1Tests
    <Fact>
    Public Sub IsValidIPAddressAcceptsAnAddressOnly()
        Assert.True(Internet1.IsValidIPAddress("127.0.0.1"))
        Assert.False(Internet1.IsValidIPAddress("300.1.2.3"))
        Assert.False(Internet1.IsValidIPAddress(""))
    End Sub

    <Fact>
    Public Sub ResolveDNSTellsWhetherANameResolves()
        Assert.True(Internet1.ResolveDNS("localhost"))
        Assert.False(Internet1.ResolveDNS("no-such-host.invalid"))
    End Sub

    <Fact>
    Public Sub GetPingMsGivesTheRoundTripOfAPingToLoopback()
        Dim Milliseconds As Long = Internet1.GetPingMs("127.0.0.1")
        Assert.InRange(Milliseconds, 0L, 1000L)
    End Sub
End Class
