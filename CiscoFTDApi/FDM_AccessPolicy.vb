''' <summary>
''' Plain data classes that Newtonsoft.Json maps to and from the access policy and access rule JSON.
''' The two list wrappers hold one page of results plus paging data. Each rule nests zone, network,
''' port, application, URL, intrusion, file and syslog references, which are mostly small id,
''' version, type and name records, and the application filter nests risk, productivity, tag and
''' category conditions. Fields without a JsonProperty attribute take their JSON key from the field
''' name, which Newtonsoft matches case-insensitively on read, and JSON keys with no matching field
''' are ignored by default.
''' </summary>
Public Class FDM_AccessPolicyList
    ''' <summary>
    ''' Starts as an empty list, so a response without an items key leaves it empty rather than
    ''' Nothing. By default Newtonsoft adds parsed entries into this existing list.
    ''' </summary>
    Public items As New List(Of FDM_AccessPolicy)
    Public paging As FDMpagingitem
End Class

Public Class FDM_AccessRulesList
    Public items As New List(Of FDM_AccessRule)
    Public paging As FDMpagingitem
End Class


Public Class FDM_AccessPolicy
    Public version As String
    Public name As String
    Public defaultAction As FDM_accessdefaultaction
    Public sslPolicy As String
    Public certVisibilityEnabled As Boolean
    Public networkAnalysisPolicy As String
    ''' <summary>
    ''' Typed as Object, so after deserialization this holds whatever Newtonsoft builds for the JSON
    ''' value, such as a JObject, and callers must inspect it dynamically.
    ''' </summary>
    Public advancedSettings As Object
    Public id As String
    Public identityPolicySetting As String
    Public securityIntelligence As String
    ''' <summary>
    ''' Defaults to the type tag for this object. A type value in incoming JSON overwrites it, and
    ''' it is written whenever the object is serialized.
    ''' </summary>
    Public type As String = "accesspolicy"
    Public links As FDM_links
End Class

Public Class FDM_AccessRule
    ''' <summary>
    ''' Excluded from JSON in both directions, so it only carries a number set in code and is lost
    ''' on any round trip through the API.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Public RuleNr As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("version")>
    Public version As String
    <Newtonsoft.Json.JsonPropertyAttribute("links")>
    Public links As FDM_links
    <Newtonsoft.Json.JsonPropertyAttribute("ruleId")>
    Public ruleId As Int64
    ''' <summary>
    ''' The list fields below have no initializer and stay Nothing when their key is absent from the
    ''' response, so check them before iterating.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("sourceZones")>
    Public sourceZones As List(Of FDMSecurityZone)
    <Newtonsoft.Json.JsonPropertyAttribute("destinationZones")>
    Public destinationZones As List(Of FDMSecurityZone)
    <Newtonsoft.Json.JsonPropertyAttribute("sourceNetworks")>
    Public sourceNetworks As List(Of FDM_NetworkReference)
    <Newtonsoft.Json.JsonPropertyAttribute("destinationNetworks")>
    Public destinationNetworks As List(Of FDM_NetworkReference)
    <Newtonsoft.Json.JsonPropertyAttribute("sourcePorts")>
    Public sourcePorts As List(Of FDMPortObject)
    <Newtonsoft.Json.JsonPropertyAttribute("destinationPorts")>
    Public destinationPorts As List(Of FDMPortObject)
    <Newtonsoft.Json.JsonPropertyAttribute("embeddedAppFilter")>
    Public embeddedAppFilter As FDM_embeddedAppFilter
    <Newtonsoft.Json.JsonPropertyAttribute("ruleAction")>
    Public ruleAction As String
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public name As String
    <Newtonsoft.Json.JsonPropertyAttribute("urlFilter")>
    Public urlFilter As FDM_urlFilter
    <Newtonsoft.Json.JsonPropertyAttribute("intrusionPolicy")>
    Public intrusionPolicy As FDMipsPolicy
    <Newtonsoft.Json.JsonPropertyAttribute("filePolicy")>
    Public filePolicy As FDMfilePolicy
    <Newtonsoft.Json.JsonPropertyAttribute("logFiles")>
    Public logFiles As Boolean
    <Newtonsoft.Json.JsonPropertyAttribute("syslogServer")>
    Public syslogServer As FDM_syslogserver_reference
    <Newtonsoft.Json.JsonPropertyAttribute("eventLogAction")>
    Public eventLogAction As String
    ''' <summary>
    ''' Has no JsonProperty attribute, so its JSON key is the field name identitysources, matched
    ''' case-insensitively on read.
    ''' </summary>
    Public identitysources As Object
    <Newtonsoft.Json.JsonPropertyAttribute("sourceDynamicObjects")>
    Public sourceDynamicObjects As List(Of Object)
    <Newtonsoft.Json.JsonPropertyAttribute("destinationDynamicObjects")>
    Public destinationDynamicObjects As List(Of Object)
    <Newtonsoft.Json.JsonPropertyAttribute("timeRangeObjects")>
    Public timeRangeObjects As List(Of Object)
    <Newtonsoft.Json.JsonPropertyAttribute("users")>
    Public users As List(Of FDMRealmEntity)
    <Newtonsoft.Json.JsonPropertyAttribute("id")>
    Public id As String
    <Newtonsoft.Json.JsonPropertyAttribute("type")>
    Public type As String = "accessrule"
End Class

Public Class FDM_embeddedAppFilter
    Public applications As List(Of FDM_application_reference)
    Public applicationFilters As List(Of FDM_applicationFilter_reference)
    Public conditions As List(Of FDM_applicationFilterCondition)
End Class

Public Class FDM_application_reference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class

Public Class FDM_applicationFilter_reference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class


Public Class FDM_tags_reference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class

Public Class FDM_syslogserver_reference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class

Public Class FDM_applicationCategories_reference
    Public id As String
    Public version As String
    Public type As String
    Public name As String
End Class

Public Class FDM_applicationFilterCondition
    Public risks As List(Of FDM_RiskCondition)
    Public productivities As List(Of FDM_ProductivityCondition)
    Public tags As List(Of FDM_tags_reference)
    Public categories As List(Of FDM_applicationCategories_reference)
    Public filter As String
    Public applicationTypes As List(Of FDM_TypeCondition)
    Public type As String
End Class

Public Class FDM_RiskCondition
    Public risk As String
    Public type As String
End Class

Public Class FDM_ProductivityCondition
    Public productivity As String
    Public type As String
End Class
