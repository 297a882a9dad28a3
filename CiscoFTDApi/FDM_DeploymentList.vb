''' <summary>
''' Data classes for deployment history and pending changes. Each list wrapper holds one page of
''' items. Each pending change names an entity and lists its added references and its added, updated
''' and deleted values, each tagged by a fixed type string.
''' </summary>
Public Class FDM_DeployProperties
    Public hideFromUi As Boolean
End Class

Public Class FDM_DeployTask
    Public taskName As String
    Public timestamp As Long
    Public message As String
    Public properties As FDM_DeployProperties
End Class


Public Class FDM_DeploymentList
    <Newtonsoft.Json.JsonProperty("items")>
    Public items As New List(Of FDM_DeploymentItem)
    ''' <summary>
    ''' Bound to the JSON key links, not paging, so this field is filled from and written to links.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("links")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_PendingChangeList
    <Newtonsoft.Json.JsonProperty("items")>
    Public items As New List(Of FDM_PendingChange)
    <Newtonsoft.Json.JsonProperty("links")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_PendingChange
    Public entityId As String
    Public entityType As String
    Public entityName As String
    ''' <summary>
    ''' All four change lists start empty, so a change with only some kinds of edits still has
    ''' non-Nothing lists to iterate.
    ''' </summary>
    Public referencesAdded As New List(Of FDM_ReferenceUpdate)
    Public valuesDeleted As New List(Of FDM_ValueDelete)
    Public valuesAdded As New List(Of FDM_ValueAdd)
    Public valuesUpdated As New List(Of FDM_ValueUpdate)
    Public type As String = "entityupdate"
    Public links As FDM_links
End Class

Public Class FDM_ValueAdd
    Public fieldName As String
    Public newValue As String
    Public type As String = "valueadd"
End Class
Public Class FDM_ValueUpdate
    Public fieldName As String
    Public oldValue As String
    Public newValue As String
    Public type As String = "valueupdate"
End Class

Public Class FDM_ValueDelete
    Public fieldName As String
    Public oldValue As String
    Public type As String = "valuedelete"
End Class

Public Class FDM_ReferenceUpdate
    Public fieldName As String
    Public entityName As String
    Public entityType As String
    Public type As String = "referenceupdate"
End Class
