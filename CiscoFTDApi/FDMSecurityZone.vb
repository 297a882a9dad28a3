' Declares JSON shapes for security zones, port objects and an embedded URL filter. Port objects
' and port literals are kept in two separate lists, and the URL filter combines untyped URL
' objects with category matchers.
Imports Newtonsoft.Json
Public Class FDMSecurityZone
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("type")>
    Public Type As String
End Class

Public Class FDMPortObjects
    Public objects As List(Of FDMPortObject)
    Public literals As List(Of FDMPortLiterals)
End Class

Public Class FDMPortLiterals
    <JsonProperty("port")>
    Public Port As String
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("protocol")>
    Public Protocol As String
End Class

Public Class FDMPortObject
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("port")>
    Public Port As String
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("protocol")>
    Public Protocol As String
End Class


Public Class FDM_urlFilter
    Public urlObjects As List(Of Object)
    Public urlCategories As List(Of FDM_urlcategorymatcher)
    ''' <summary>
    ''' Preset so a filter built in code serializes with this type value without the caller setting
    ''' it.
    ''' </summary>
    Public type As String = "embeddedurlfilter"
End Class
