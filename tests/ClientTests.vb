Imports CiscoFTDApi
Imports Xunit

<Collection("device")>
Public Class ClientTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    <Fact>
    Public Sub RunOutTokenIsRefreshed()
        Dim old As String = Device.API.accesstoken
        ' Backdating the expiry makes FDM_checkTokens take the refresh path.
        Device.API.tokenexpire = DateTime.Now.AddMinutes(-1)
        Device.API.FDM_checkTokens()
        Assert.NotEqual(old, Device.API.accesstoken)
        Assert.True(Device.API.tokenexpire > DateTime.Now)
        Assert.NotNull(Device.API.FDM_getSystemInformation)
    End Sub

    <Fact>
    Public Sub FailedCallsGiveNothingOrTheError()
        ' Nothing listens on port 1, so the connection fails with code 0 and StatusText carries
        ' the error text.
        Dim unreachable As ActionResult = New CiscoFTDApiClass("127.0.0.1:1", "admin", "Admin123").ConnectToFDM()
        Assert.False(unreachable.Status)
        Assert.False(String.IsNullOrEmpty(unreachable.StatusText))
        ' This client never logged in, so its refresh fails and the call is refused, giving
        ' Nothing.
        Assert.Null(New CiscoFTDApiClass(Device.Host, "admin", "Admin123").FDM_getSystemInformation)
        Assert.Null(Device.API.FDM_getNetworkObjectById("no-such-id"))
    End Sub
End Class
