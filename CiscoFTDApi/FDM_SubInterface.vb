''' <summary>
''' Data classes for physical interfaces, subinterfaces and DHCP relay services, with a paged list
''' wrapper for each. An interface nests FDM_interfaceipv4 and FDM_interfaceipv6 blocks, which hold
''' address records made of a primary and a standby address. A relay service holds server and agent
''' entries that point at servers and interfaces through id, version, type and name references.
''' Several classes carry a fixed type default that is written on serialization and replaced by any
''' type present in incoming JSON.
''' </summary>
Public Class FDM_PhysicalInterfaceList
    ''' <summary>
    ''' Starts empty and is appended to by Newtonsoft, so a missing items key yields an empty list.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_PhysicalInterface)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_SubinterfaceList
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_subinterface)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_DHCPRelayServiceslist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_DHCPRelayServices)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_DHCPRelayServices
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
    <Newtonsoft.Json.JsonPropertyAttribute("ipv4RelayTimeout")>
    Public ipv4RelayTimeout As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("ipv6RelayTimeout")>
    Public ipv6RelayTimeout As Integer
    ''' <summary>
    ''' Both lists start empty, so a relay service built in code serializes with empty servers and
    ''' agents arrays rather than nulls.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("servers")>
    Public servers As New List(Of FDM_DHCPRelayServer)
    <Newtonsoft.Json.JsonPropertyAttribute("agents")>
    Public agents As New List(Of FDM_DHCPRelayAgent)
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "dhcprelayservice"
    <Newtonsoft.Json.JsonPropertyAttribute("links")>
    Public links As FDM_links
End Class

Public Class FDM_DHCPRelayServer
    <Newtonsoft.Json.JsonPropertyAttribute("server")>
    Public server As FDM_DHCPServer
    ''' <summary>
    ''' The attribute pins the lowercase key interface. The brackets only escape the VB keyword in
    ''' the field name.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("interface")>
    Public [Interface] As FDM_DHCPInterface
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "dhcprelayserver"
End Class
''' <summary>
''' FDM_DHCPServer and FDM_DHCPInterface have no type default, so their type must come from JSON or
''' be set before sending.
''' </summary>
Public Class FDM_DHCPServer
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
End Class

Public Class FDM_DHCPInterface
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
End Class

Public Class FDM_DHCPRelayAgent
    <Newtonsoft.Json.JsonPropertyAttribute("enableipv4Relay")>
    Public enableipv4Relay As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("enableipv6Relay")>
    Public enableipv6Relay As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("setRoute")>
    Public setRoute As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("interface")>
    Public [Interface] As FDM_DHCPInterface
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "dhcprelayagent"
End Class

Public Class FDM_PhysicalInterface
    Public version As String
    Public name As String
    Public description As String
    Public hardwareName As String
    Public monitorInterface As Boolean
    ''' <summary>
    ''' Both address blocks default to Nothing, so code that reads ipv4.ipAddress must check each
    ''' level when the JSON omits them.
    ''' </summary>
    Public ipv4 As FDM_interfaceipv4
    Public ipv6 As FDM_interfaceipv6
    Public managementOnly As Boolean
    Public managementInterface As Boolean
    Public mode As String
    Public linkState As String
    Public mtu As Integer
    Public enabled As Boolean
    Public macAddress As String
    Public standbyMacAddress As String
    ''' <summary>
    ''' These Object-typed fields hold whatever Newtonsoft builds from the JSON, such as a JObject,
    ''' and that token is written back as-is when serialized.
    ''' </summary>
    Public pppoe As Object
    Public speedType As String
    Public duplexType As String
    Public switchPortConfig As Object
    Public powerOverEthernet As Object
    Public present As Boolean
    Public tenGigabitInterface As Boolean
    Public gigabitInterface As Boolean
    Public id As String
    Public type As String = "physicalinterface"
    Public links As FDM_links
End Class

Public Class FDM_interfaceipv4
    <Newtonsoft.Json.JsonPropertyAttribute("ipType")>
    Public ipType As String
    <Newtonsoft.Json.JsonPropertyAttribute("defaultRouteUsingDHCP")>
    Public defaultRouteUsingDHCP As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("dhcpoRouteMetric")>
    Public dhcpoRouteMetric As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("ipAddress")>
    Public ipAddress As FDM_IpAddress
    <Newtonsoft.Json.JsonPropertyAttribute("dhcp")>
    Public dhcp As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("addressNull")>
    Public addressNull As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "interfaceipv4"
End Class

Public Class FDM_interfaceipv6
    <Newtonsoft.Json.JsonPropertyAttribute("enabled")>
    Public enabled As Boolean
    ''' <summary>
    ''' These fields have no attribute and use their own names as JSON keys, matched
    ''' case-insensitively when reading.
    ''' </summary>
    Public autoconfig As Boolean
    Public dhcpForManagedConfig As Boolean
    Public dhcpForOtherConfig As Boolean
    Public enableRA As Boolean
    ''' <summary>
    ''' Declared as Int64. An absent key leaves it at 0.
    ''' </summary>
    Public dadAttempts As Int64
    <Newtonsoft.Json.JsonPropertyAttribute("linkLocalAddress")>
    Public linkLocalAddress As FDM_linkLocalAddress
    ''' <summary>
    ''' Typed as Object, so an address list arrives as a JArray token rather than as typed address
    ''' records.
    ''' </summary>
    Public ipAddresses As Object
    Public prefixes As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "interfaceipv6"
End Class

Public Class FDM_IpAddress
    ''' <summary>
    ''' All three address fields are strings, so no IP or netmask format is checked when reading or
    ''' writing.
    ''' </summary>
    Public ipAddress As String
    Public netmask As String
    Public standbyIpAddress As String
    Public type As String = "haipv4address"
End Class

''' <summary>
''' Same shape as FDM_IpAddress without the netmask, and with its own type default.
''' </summary>
Public Class FDM_linkLocalAddress
    Public ipAddress As String
    Public standbyIpAddress As String
    Public type As String = "haipv6address"
End Class


Public Class FDM_subinterface
    Public version As String
    Public name As String
    Public description As String
    Public hardwareName As String
    Public monitorInterface As Boolean
    Public ipv4 As FDM_interfaceipv4
    Public ipv6 As FDM_interfaceipv6
    Public managementOnly As Boolean
    Public managementInterface As Boolean
    Public mode As String
    Public linkState As String
    Public mtu As Integer
    Public enabled As Boolean
    Public macAddress As String
    Public standbyMacAddress As String
    Public pppoe As Object
    Public ctsEnabled As Boolean
    Public fecMode As String
    Public present As Boolean
    Public tenGigabitInterface As Boolean
    Public gigabitInterface As Boolean
    Public id As String
    ''' <summary>
    ''' subIntfId is a number while vlanId is text, and both are copied from and to JSON as given.
    ''' </summary>
    Public subIntfId As Integer
    Public vlanId As String
    Public type As String = "subinterface"
    Public links As FDM_links
End Class
