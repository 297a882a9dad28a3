Imports Xunit

''' <summary>
''' All classes in the device collection share one DeviceFixture, so state changed by one test stays
''' for the next.
''' </summary>
<Collection("device")>
Public Class BackupDhcpTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    <Fact>
    Public Sub BackupnowStartsABackupThatBothListsShow()
        Dim output As String = Device.Menu("backupnow", "nightly", "m", "backuplist", "m", "archivedbackuplist", "q")
        Assert.Contains("Backup started succesfully!", output)
        Assert.Contains("Backup : nightly Initiated by admin From IP: 127.0.0.1 IMMEDIATE", output)
        Assert.Matches("Backup : nightly Initiated by admin File Size: [1-9]", output)
    End Sub

    <Fact>
    Public Sub BackupnowWithoutNameCallsNothing()
        Dim before As Integer = Device.API.FDM_getBackupImmediateList.items.Count
        Assert.Contains("Backupname not defined", Device.Menu("backupnow", "", "q"))
        ' An unchanged count shows that no backup POST was sent for the empty name.
        Assert.Equal(before, Device.API.FDM_getBackupImmediateList.items.Count)
    End Sub

    <Fact>
    Public Sub BackuplistShowsTheBackupJobs()
        Assert.Contains("Backup : weekly Initiated by admin From IP: 192.168.45.20 IMMEDIATE", Device.Menu("backuplist", "q"))
    End Sub

    <Fact>
    Public Sub ArchivedbackuplistShowsTheArchives()
        Assert.Contains("Backup : weekly Initiated by admin File Size: 1843200", Device.Menu("archivedbackuplist", "q"))
    End Sub

    <Fact>
    Public Sub ListdhcprelayShowsServersAndAgents()
        Dim output As String = Device.Menu("listdhcprelay", "q")
        Assert.Contains("DHCP Relay Services: 1", output)
        Assert.Contains("Name: dhcprelay", output)
        Assert.Contains("   Server: dns-server Interface: inside", output)
        Assert.Contains("   Agent Interface: vlan20 IPv4 Relay: True", output)
    End Sub
End Class
