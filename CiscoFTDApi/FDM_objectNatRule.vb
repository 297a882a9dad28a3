' Maps object NAT rules and their containers from paged list responses. FDM_objectNatRuleList and
' FDM_NATRuleContainerList each pair an item list with an FDMpagingitem. A rule wrapper carries
' interfaces, original and translated networks and ports, several switches and a position. A
' container carries its identity, its own paging and a self link.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FDM_objectNatRuleList
    ''' <summary>
    ''' Initialized empty, so items stays non-Nothing when the key is absent from a response.
    ''' </summary>
    <JsonProperty("items")>
    Public items As List(Of FDM_objectNATRuleWrapper) = New List(Of FDM_objectNATRuleWrapper)

    <JsonProperty("paging")>
    Public paging As FDMpagingitem

End Class

Public Class FDM_objectNATRuleWrapper
    <JsonProperty("version")>
    Public version As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("description")>
    Public Description As String
    <JsonProperty("sourceInterface")>
    Public sourceInterface As FDM_NetworkReference

    <JsonProperty("destinationInterface")>
    Public destinationInterface As FDM_NetworkReference

    <JsonProperty("natType")>
    Public natType As String

    ''' <summary>
    ''' Boolean switches left out of the JSON deserialize as False, the Boolean default.
    ''' </summary>
    <JsonProperty("netToNet")>
    Public netToNet As Boolean

    <JsonProperty("noProxyArp")>
    Public noProxyArp As Boolean

    <JsonProperty("dns")>
    Public dns As Boolean

    <JsonProperty("interfaceIPv6")>
    Public interfaceIPv6 As Boolean

    <JsonProperty("routeLookup")>
    Public routeLookup As Boolean

    <JsonProperty("enabled")>
    Public enabled As Boolean

    <JsonProperty("originalNetwork")>
    Public originalNetwork As FDM_NetworkReference

    <JsonProperty("translatedNetwork")>
    Public translatedNetwork As FDM_NetworkReference

    <JsonProperty("originalPort")>
    Public originalPort As FDM_PortReference

    <JsonProperty("translatedPort")>
    Public translatedPort As FDM_PortReference

    <JsonProperty("interfaceInTranslatedNetwork")>
    Public interfaceInTranslatedNetwork As Boolean

    ''' <summary>
    ''' Kept as an Integer; a missing value reads as 0.
    ''' </summary>
    <JsonProperty("rulePosition")>
    Public rulePosition As Integer


    <JsonProperty("id")>
    Public id As String
    <JsonProperty("type")>
    Public type As String
    <JsonProperty("links")>
    Public links As FDM_links

End Class

Public Class FDM_NATRuleContainerList
    ''' <summary>
    ''' Same empty-list default as in FDM_objectNatRuleList.
    ''' </summary>
    <JsonProperty("items")>
    Public items As List(Of FDM_NATRuleContainer) = New List(Of FDM_NATRuleContainer)

    <JsonProperty("paging")>
    Public paging As FDMpagingitem

End Class

Public Class FDM_NATRuleContainer
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("description")>
    Public Description As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("type")>
    Public Type As String
    ''' <summary>
    ''' Containers carry their own paging block, separate from the list-level paging in
    ''' FDM_NATRuleContainerList.
    ''' </summary>
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
    <JsonProperty("links")>
    Public links As FDMLinks
End Class
