' Maps network group list responses; each group mixes inline literals, kept as type and value
' pairs, with references to full network objects.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FDMnetworkgrouplist

    <JsonProperty("items")>
    Public items As List(Of FDMnetworkGroupObject)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class
Public Class FDMnetworkGroupObject
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("description")>
    Public Description As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("type")>
    Public Type As String
    ''' <summary>
    ''' Both lists start empty, so a group whose JSON lacks literals or objects still yields empty
    ''' collections.
    ''' </summary>
    <JsonProperty("literals")>
    Public Literals As New List(Of FDMNetworkGroup)
    <JsonProperty("objects")>
    Public Objects As New List(Of FDM_NetworkObject)
End Class

Public Class FDMNetworkGroup
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("value")>
    Public Value As String
End Class
