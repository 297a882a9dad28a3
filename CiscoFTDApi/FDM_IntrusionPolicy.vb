''' <summary>
''' Models intrusion policy list responses, where each policy names its base policy and reaches its
''' rules and rule groups only through self links. With no JsonProperty attributes, the fields bind
''' to JSON keys by their own names.
''' </summary>
Public Class FDM_IntrusionpolisiesList
    Public items As List(Of FDM_IntrusionPolicy) = New List(Of FDM_IntrusionPolicy)
    Public paging As FDMpagingitem
End Class

Public Class FDM_IntrusionPolicy
    Public version As String
    Public id As String
    Public name As String
    Public description As String
    Public basePolicy As FDM_basePolicy
    Public rules As FDM_IntrusionPolicy_rules
    Public rulesGroups As FDM_IntrusionPolicy_ruleGroups
    Public inspectionMode As String
    Public isSystemDefined As Boolean
    Public links As FDMLinks
    Public type As String
End Class


Public Class FDM_IntrusionPolicy_rules

    Public links As FDMLinks
End Class

Public Class FDM_IntrusionPolicy_ruleGroups

    Public links As FDMLinks
End Class


Public Class FDM_basePolicy
    Public version As String
    Public name As String
    Public id As String
    ''' <summary>
    ''' Preset so a base policy built in code carries this type when serialized.
    ''' </summary>
    Public type As String = "basePolicy"

End Class
