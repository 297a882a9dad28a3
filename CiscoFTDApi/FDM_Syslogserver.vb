''' <summary>
''' Describes a syslog server target and the paged list of such targets. Host, port and protocol are
''' kept as text, alongside a device interface and a flag for using the management interface.
''' </summary>
Public Class FDM_Syslogserver
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
    <Newtonsoft.Json.JsonPropertyAttribute("deviceInterface")>
    Public deviceInterface As FDM_PhysicalInterface
    ''' <summary>
    ''' The attribute, not the field's spelling, sets the JSON key useManagementInterface for both
    ''' reading and writing.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("useManagementInterface")>
    Public useManagmentInterface As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("host")>
    Public host As String
    <Newtonsoft.Json.JsonPropertyAttribute("port")>
    Public port As String
    <Newtonsoft.Json.JsonPropertyAttribute("protocol")>
    Public protocol As String
    Public type As String = "syslogserver"
    <Newtonsoft.Json.JsonPropertyAttribute("links")>
    Public links As FDM_links
End Class
Public Class FDM_SyslogServerlist
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public items As New List(Of FDM_Syslogserver)
    <Newtonsoft.Json.JsonPropertyAttribute("paging")>
    Public paging As FDMpagingitem
End Class
