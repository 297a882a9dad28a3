''' <summary>
''' Data classes for network, port and protocol objects and their groups, plus the paged list
''' wrapper returned for each kind. Groups embed full FDM_PortObject or FDM_NetworkObject entries.
''' Slimmer FDM_NetworkReference and FDM_PortReference records hold only id, version, type and name.
''' Attributes fix the JSON key casing on the network object, so its capitalised fields still read
''' and write lowercase keys.
''' </summary>
Public Class FDM_NetworkObjectlist
    ''' <summary>
    ''' Starts empty, so a response without items leaves an empty list, and parsed entries are
    ''' appended to this instance.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_NetworkObject)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_NetworkObjectGroupslist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_NetworkObjectGroup)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_PortObjectGroupslist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_PortObjectGroup)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_PortObjectlist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_PortObject)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_ProtocolObjectlist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_ProtocolObject)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_PortObjectGroup
    Public version As String
    Public name As String
    Public description As String
    Public isSystemDefined As Boolean
    Public id As String
    ''' <summary>
    ''' Starts empty, so a new group can be filled with Add before serialization. Each member is
    ''' written with all of its fields, not as a reference.
    ''' </summary>
    Public objects As New List(Of FDM_PortObject)
    Public type As String = "portobjectgroup"
    Public links As FDM_links
End Class

Public Class FDM_PortObject
    Public id As String
    ''' <summary>
    ''' Has no default, unlike the group's type, so it is Nothing on a newly built object until it
    ''' is set or read from JSON.
    ''' </summary>
    Public type As String
    Public version As String
    Public name As String
    Public description As String
    ''' <summary>
    ''' Kept as text, so whatever value arrives is stored without numeric parsing or range checks.
    ''' </summary>
    Public port As String
    Public isSystemDefined As Boolean
    Public links As FDM_links
End Class


Public Class FDM_ProtocolObject
    Public id As String
    Public type As String
    Public version As String
    Public name As String
    Public description As String
    Public protocol As String
    Public isSystemDefined As Boolean
    Public links As FDM_links
End Class

Public Class FDM_ICMPObject
    Public id As String
    Public type As String
    Public version As String
    Public name As String
    Public description As String
    Public icmpv4Type As String
    Public icmpv4Code As String
    Public isSystemDefined As Boolean
    Public links As FDM_links
End Class

Public Class FDM_NetworkReference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class

Public Class FDM_PortReference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class


Public Class FDM_NetworkObject
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "networkobject"
    <Newtonsoft.Json.JsonPropertyAttribute("subType")>
    Public subType As String
    <Newtonsoft.Json.JsonPropertyAttribute("value")>
    Public value As String
    ''' <summary>
    ''' The attribute sets the wire name, so the capitalised DNSResolution and Description fields
    ''' are written as dnsResolution and description.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("dnsResolution")>
    Public DNSResolution As String
    <Newtonsoft.Json.JsonPropertyAttribute("description")>
    Public Description As String
    <Newtonsoft.Json.JsonPropertyAttribute("isSystemDefined")>
    Public isSystemDefined As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("links")>
    Public links As FDM_links
End Class

Public Class FDM_NetworkObjectGroup
    Public version As String
    Public name As String
    Public description As String
    Public isSystemDefined As Boolean
    Public id As String
    Public objects As New List(Of FDM_NetworkObject)
    Public type As String = "networkobjectgroup"
End Class
