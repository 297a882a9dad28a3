' Holds paging metadata in two shapes: FDMPaging keeps single prev and next strings, while
' FDMpagingitem keeps next as a list of strings. FDMLinks keeps a self link, and FDMData carries
' page counters alongside a raw JSON string and a response code.
Imports Newtonsoft.Json
Public Class FDMPaging
    <JsonProperty("offset")>
    Public offset As Integer
    <JsonProperty("limit")>
    Public limit As Integer
    <JsonProperty("count")>
    Public count As Integer
    <JsonProperty("pages")>
    Public pages As Integer
    <JsonProperty("prev")>
    Public prev As String
    <JsonProperty("next")>
    Public [next] As String
End Class


Public Class FDMpagingitem
    <JsonProperty("offset")>
    Public offset As Integer
    <JsonProperty("count")>
    Public count As Integer
    <JsonProperty("limit")>
    Public limit As Integer
    <JsonProperty("pages")>
    Public pages As Integer
    <JsonProperty("next")>
    Public [Next] As List(Of String)
End Class
Public Class FDMLinks
    <JsonProperty("self")>
    Public self As String
End Class
Public Class FDMData
    Public Offset As Integer
    Public Limit As Integer
    Public Count As Integer
    Public Pages As Integer
    Public JsonData As String
    Public ResponseCode As String
End Class
