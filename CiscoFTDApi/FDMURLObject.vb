' Maps paged list responses for network and URL objects; each list pairs its items with an
' FDMpagingitem, and FDMURLObject holds one URL entry.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FDMnetworkObjectlist

    ''' <summary>
    ''' Starts as an empty list, so items is not Nothing when a response leaves the key out.
    ''' </summary>
    <JsonProperty("items")>
    Public items As New List(Of FDM_NetworkObject)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class
Public Class FDMURLObjectlist

    <JsonProperty("items")>
    Public items As New List(Of FDMURLObject)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class
Public Class FDMURLObject
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("description")>
    Public Description As String
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("url")>
    Public URL As String
    <JsonProperty("overridable")>
    Public [Overridable] As Boolean
End Class
