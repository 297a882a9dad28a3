Imports Xunit

<Collection("device")>
Public Class SnmpSyslogTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    <Fact>
    Public Sub CreatesnmpAddsAHostThatListsnmpShows()
        ' Interface 2 is inside; host object 1 of the HOST filter is snmp-manager.
        Dim output As String = Device.Menu("createsnmp", "ro-created", "2", "1", "m", "listsnmp", "q")
        Assert.Contains("Added SNMP Host Successfully", output)
        Assert.Contains("Name: ro-created", output)
    End Sub

    <Fact>
    Public Sub CreatesnmpStopsOnAMissingCommunityOrAWrongChoice()
        ' An empty community name must end the command before the interface prompt, which the
        ' DoesNotContain check confirms even though answers for the later prompts are supplied.
        Dim output As String = Device.Menu("createsnmp", "", "2", "1", "q")
        Assert.Contains("No Community name added", output)
        Assert.DoesNotContain("Select Network Interface", output)
        ' A non-numeric answer where the interface number is expected has to surface as an "Error:
        ' " line.
        Assert.Contains("Error: ", Device.Menu("createsnmp", "ro-typo", "second"))
    End Sub

    <Fact>
    Public Sub ListsnmpShowsHostsAndServers()
        Dim output As String = Device.Menu("listsnmp", "q")
        Assert.Contains("Name: monitoring", output)
        Assert.Contains("  Name: snmp-manager IP: 10.10.10.5", output)
        Assert.Contains("Network Interface: inside", output)
        ' The server line puts no space after the Name, Community and Enabled colons, unlike the
        ' host lines above.
        Assert.Contains("Name:snmpserver Community:public-ro Listen Port: 161 Enabled:True", output)
    End Sub

    <Fact>
    Public Sub CreatesyslogAddsAServerThatListsyslogShows()
        ' The answers are host address, port, interface number, server name and protocol, then "m"
        ' and listsyslog to see the result.
        Dim output As String = Device.Menu("createsyslog", "10.9.9.9", "6514", "2", "new-syslog", "TCP", "m", "listsyslog", "q")
        Assert.Contains("Syslog server Succesfully created", output)
        Assert.Contains("Syslog Server : 'new-syslog' - 10.9.9.9 - TCP/6514 Interface : inside (Ethernet1/2)", output)
    End Sub

    <Fact>
    Public Sub ListsyslogShowsTheServers()
        Assert.Contains("Syslog Server : 'central-syslog' - 10.10.10.6 - UDP/514 Interface : inside (Ethernet1/2)", Device.Menu("listsyslog", "q"))
    End Sub

    <Fact>
    Public Sub UpdatesyslogReplacesNameHostAndPort()
        ' No protocol is entered, so the TCP in the expected line is the protocol the chosen
        ' server already had.
        Dim output As String = Device.Menu("updatesyslog", "2", "updated-syslog", "10.8.8.8", "1514", "m", "listsyslog", "q")
        Assert.Contains("Syslog Server : 'updated-syslog' - 10.8.8.8 - TCP/1514 Interface : inside (Ethernet1/2)", output)
    End Sub
End Class
