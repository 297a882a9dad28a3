''' <summary>
''' Defines JSON shapes for an access rule's default action with its hit counters, and for URL
''' category matching. Each class other than FDM_TypeCondition presets its type string, so objects
''' created in code serialize with it.
''' </summary>
Public Class FDM_TypeCondition
    Public applicationType As String
    Public type As String
End Class
Public Class FDM_accessdefaultaction
    Public action As String
    Public eventLogAction As String
    Public intrusionPolicy As String
    Public syslogserver As String
    Public hitCount As FDM_Hitcount
    Public type As String = "accessdefaultaction"

End Class
Public Class FDM_Hitcount
    ''' <summary>
    ''' A Long holds counts beyond Integer range; the timestamps stay as unparsed strings.
    ''' </summary>
    Public hitCount As Long
    Public firstHitTimeStamp As String
    Public lastHitTimeStamp As String
    Public lastFetchTimeStamp As String
    Public type As String = "hitcount"


End Class
Public Class FDM_urlCategory
    Public version As String
    Public name As String
    Public id As String
    Public type As String = "urlcategory"


End Class

 Public Class FDM_urlcategorymatcher
    Public urlCategory As FDM_urlCategory
    Public urlReputation As String
    Public includeUnknownUrlReputation As Boolean

    Public type As String = "urlcategorymatcher"
End Class
