' Maps port object group lists and intrusion policy lists together with their metadata. Each group
' holds literals as type and value pairs beside full FDMPortObject references. An
' FDMIntrusionPolicy nests FDMMetadata, which in turn nests an FDMAccessPolicy with its default
' action, so a single response fills the whole chain.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FDMPortobjectgrouplist

    <JsonProperty("items")>
    Public items As New List(Of FDMPortObjectGroupObject)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDMIntrusionpolicylist

    <JsonProperty("items")>
    Public items As New List(Of FDMIntrusionPolicy)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDMIntrusionPolicy
    <JsonProperty("id")>
    Public id As String
    <JsonProperty("name")>
    Public Name As String

    <JsonProperty("type")>
    Public type As String
    ''' <summary>
    ''' Read as a Long; when the key is missing it stays 0.
    ''' </summary>
    <JsonProperty("inlineDrop")>
    Public inlineDrop As Long
    <JsonProperty("metadata")>
    Public metadata As FDMMetadata

End Class

Public Class FDMMetadata
    <JsonProperty("ruleindex")>
    Public ruleindex As Integer
    <JsonProperty("section")>
    Public Section As String
    <JsonProperty("category")>
    Public Category As String
    ''' <summary>
    ''' The timestamp is kept as a raw Long number and is not converted to a date.
    ''' </summary>
    <JsonProperty("timestamp")>
    Public Timestamp As Long
    <JsonProperty("accesspolicy")>
    Public AccessPolicy As FDMAccessPolicy

End Class

Public Class FDMAccessPolicy
    ''' <summary>
    ''' Even without a JsonProperty attribute, the field still binds to the id key through its own
    ''' name.
    ''' </summary>
    Public id As String
    <JsonProperty("name")>
    Public name As String
    <JsonProperty("type")>
    Public type As String


    <JsonProperty("description")>
    Public Description As String

    ''' <summary>
    ''' Created up front, so defaultAction is not Nothing when a response omits it.
    ''' </summary>
    <JsonProperty("defaultAction")>
    Public defaultAction As New FDMdefaultAction

End Class

Public Class FDMdefaultAction
    Public action As String
End Class

Public Class FDMPortObjectGroupObject
    <JsonProperty("id")>
    Public ID As String
    <JsonProperty("description")>
    Public Description As String
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("literals")>
    Public Literals As New List(Of FDMPortObjectGroup)
    <JsonProperty("objects")>
    Public Objects As New List(Of FDMPortObject)
End Class

Public Class FDMPortObjectGroup
    <JsonProperty("type")>
    Public Type As String
    <JsonProperty("value")>
    Public Value As String
End Class
