' Declares name, id and type references for an intrusion policy and a file policy, which have
' identical shapes.
Imports Newtonsoft.Json
Public Class FDMipsPolicy
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("id")>
    Public Id As String
    <JsonProperty("type")>
    Public Type As String
End Class

Public Class FDMfilePolicy
    <JsonProperty("name")>
    Public Name As String
    <JsonProperty("id")>
    Public Id As String
    <JsonProperty("type")>
    Public Type As String
End Class
