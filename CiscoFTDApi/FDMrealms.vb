' Maps an entity linked to a realm, with its nested realm reference.
Imports Newtonsoft.Json

Public Class FDMRealmEntity
    <JsonProperty("id")>
    Public id As String
    <JsonProperty("name")>
    Public name As String
    <JsonProperty("realm")>
    Public realm As FDMRealm
End Class

Public Class FDMRealm
    <JsonProperty("id")>
    Public id As String
    ''' <summary>
    ''' Preset so a new realm serializes with this type.
    ''' </summary>
    <JsonProperty("type")>
    Public type As String = "Realm"
End Class
