Imports CiscoFTDApi
Imports Xunit

''' <summary>
''' Every class in the device collection gets the same DeviceFixture from xUnit, and xUnit runs
''' those classes one after another rather than in parallel, which matters because some of them
''' change what the device holds.
''' </summary>
<Collection("device")>
Public Class MenuTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    <Fact>
    Public Sub TokeninfoShowsTheTokensExpiry()
        ' The trailing "q" answers the prompt that follows the command, so Menu returns once the
        ' menu quits.
        Dim output As String = Device.Menu("tokeninfo", "q")
        ' The expected text is built from the expiry values the API currently holds, so the test
        ' follows whatever tokens the fixture's login produced instead of fixed times.
        Assert.Contains("Token Expire: " & Device.API.tokenexpire.ToString, output)
        Assert.Contains("RefreshToken Expire: " & Device.API.refreshtokenexpire.ToString, output)
    End Sub

    <Fact>
    Public Sub SysinfoShowsTheDevice()
        Dim output As String = Device.Menu("sysinfo", "q")
        Assert.Contains("Model: FPR-1010", output)
        Assert.Contains("Platform CPU Cores: 4", output)
        Assert.Contains("Patch Version: 7.0.1.1-12", output)
    End Sub

    <Fact>
    Public Sub ReportReachesItsPrompt()
        Assert.Contains("Choose Q: Quit, M: Menu", Device.Menu("report", "q"))
    End Sub

    <Fact>
    Public Sub ListnetworkShowsEveryPage()
        Dim output As String = Device.Menu("listnetwork", "q")
        ' Twelve objects: the device sends ten a page.
        Assert.Contains("Network Objects: 12", output)
        Assert.Contains("dns-server 192.168.45.53 HOST", output)
        Assert.Contains("any-ipv4 0.0.0.0/0 NETWORK System Defined", output)
    End Sub

    <Fact>
    Public Sub ListinterfacesShowsSubinterfaces()
        Dim output As String = Device.Menu("listinterfaces", "q")
        ' The leading spaces in these expectations carry the nesting of interface, subinterface
        ' and address lines, so changing the output's indentation breaks them.
        Assert.Contains("HardwareName:Ethernet1/3 DOWN", output)
        Assert.Contains("     Name: vlan20", output)
        Assert.Contains("      Name: inside State: UP", output)
        Assert.Contains("       IP Standby Address 192.168.45.2", output)
    End Sub
End Class
