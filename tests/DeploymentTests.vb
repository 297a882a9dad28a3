Imports CiscoFTDApi
Imports Xunit

<Collection("device")>
Public Class DeploymentTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    <Fact>
    Public Sub PendingShowsAChangeMade()
        Device.API.FDM_addSyslogServer(New FDM_Syslogserver With {.name = "pending-syslog", .host = "10.7.7.7", .port = "514", .protocol = "UDP"})
        Dim output As String = Device.Menu("pending", "q")
        Assert.Contains("Pending Deployments ", output)
        ' Contains is used because changes left by other tests in the shared state can appear in
        ' the same list.
        Assert.Contains("Pending : pending-syslog syslogserver Updated 0 Added ", output)
    End Sub

    <Fact>
    Public Sub PostdeployDeploysAndEmptiesThePendingChanges()
        Device.API.FDM_addSyslogServer(New FDM_Syslogserver With {.name = "deployed-syslog", .host = "10.6.6.6", .port = "514", .protocol = "UDP"})
        Dim output As String = Device.Menu("postdeploy", "m", "pending", "m", "getdeploy", "q")
        ' The deployment number depends on how many deployments earlier tests made, hence \d+.
        Assert.Matches("Deployment: Deployment \d+ State: DEPLOYED", output)
        Assert.Contains("Pending Deployment List is Emtpy", output)
        Assert.Contains("Deploy syslogserver Deployed deployed-syslog", output)
    End Sub

    <Fact>
    Public Sub GetdeployShowsPastDeployments()
        Dim output As String = Device.Menu("getdeploy", "q")
        Assert.Contains("Deployment 1 DEPLOYED Queued: 1765800000000 Started: 1765800001000 Ended: 1765800060000", output)
        Assert.Contains("   Status Message: Deployed 3 pending changes", output)
        Assert.Contains("    1765800030000 Deploy networkobject Deployed web-server", output)
    End Sub
End Class
