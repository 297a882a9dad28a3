Imports System.IO
Imports CiscoFDMConsole
Imports CiscoFTDApi
Imports Newtonsoft.Json
Imports Xunit

<Collection("device")>
Public Class PolicyTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
        ' The test directory is set in the constructor because xUnit builds a new instance for
        ' each test; dump and groupdump write into this directory, and the tests below build their
        ' expected paths from the same value.
        Module1.Apppath = Path.GetTempPath
    End Sub

    <Fact>
    Public Sub AccesspolicyReportsEveryRule()
        Dim output As String = Device.Menu("accesspolicy")
        Assert.Contains("Access Policy: NGFW-Access-Policy Default Action: DENY", output)
        ' Rules are numbered from 1 in policy order, and each rule's details sit under it indented
        ' by four spaces.
        Assert.Contains("1 : Inside_Outside_Rule PERMIT", output)
        Assert.Contains("    Intrusion Policy: Balanced Security and Connectivity", output)
        Assert.Contains("    Destination Ports: HTTPS", output)
        Assert.Contains("3 : Block_All DENY", output)
    End Sub

    <Fact>
    Public Sub NatrulesShowsTheFourForms()
        Dim output As String = Device.Menu("natrules", "q")
        ' The four rules cover dynamic and static translation, each once to the interface address
        ' and once to a named network, with static ones also showing source and translated ports.
        Assert.Contains("Name InsideOutsideNatRule Type DYNAMIC Src Interface inside Original Network inside-network Dst Interface outside Interface", output)
        Assert.Contains("Name WebPortForward Type STATIC Src Interface inside Original Network web-server Src Port HTTPS Dst Interface outside Interface Translated Port HTTPS", output)
        Assert.Contains("Name DmzPool Type DYNAMIC Src Interface inside Original Network dmz-network Dst Interface outside public-web", output)
        Assert.Contains("Name WebStatic Type STATIC Src Interface inside Original Network web-server Src Port HTTP Dst Interface outside public-web Translated Port HTTP-8080", output)
        ' The rules are read back through the API from the first NAT rule container, so items(0)
        ' needs at least one container to exist.
        Dim rules As FDM_objectNatRuleList = Device.API.FDM_getobjectNATRules(Device.API.FDM_getObjectNATRuleContainers.items(0).ID)
        ' Assert.Equal compares the flags in order, so only the first rule, the
        ' interface-translated dynamic one, may have interfaceIPv6 set.
        Assert.Equal({True, False, False, False}, rules.items.Select(Function(nat) nat.interfaceIPv6))
    End Sub

    <Fact>
    Public Sub DumpWritesTheAccessRules()
        Dim file As String = Path.Combine(Module1.Apppath, "accessrules.json")
        ' The menu prints the full path of the file it wrote, which is then read back and
        ' deserialized to prove its content round-trips.
        Assert.Contains(file, Device.Menu("dump", "q"))
        Dim rules = JsonConvert.DeserializeObject(Of List(Of FDM_AccessRule))(IO.File.ReadAllText(file))
        Assert.Equal({"Inside_Outside_Rule", "Web_In", "Block_All"}, rules.Select(Function(rule) rule.name))
    End Sub

    <Fact>
    Public Sub GroupdumpWritesTheNetworkGroups()
        Dim file As String = Path.Combine(Module1.Apppath, "networkgroups.json")
        Assert.Contains(file, Device.Menu("groupdump", "q"))
        Dim groups = JsonConvert.DeserializeObject(Of List(Of FDMnetworkGroupObject))(IO.File.ReadAllText(file))
        Assert.Equal({"internal-networks", "servers"}, groups.Select(Function(group) group.Name))
    End Sub
End Class
