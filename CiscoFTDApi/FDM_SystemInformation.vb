''' <summary>
''' Model of the system information response. Version and identity strings sit at the top level, and
''' nested objects hold feed, SRU, Snort, database, geolocation, VDB and platform details. Each
''' nested type carries its own id and type strings, and none of the types here sets a type default.
''' Most dates and versions are kept as strings, so no parsing happens when reading them.
''' </summary>
Public Class FDM_SystemInformation
    Public securityIntelligenceFeedsInfo As FDM_securityIntelligenceFeedsInfo
    Public sruVersion As FDM_sruVersion
    Public snortVersion As FDM_snortVersion
    Public databaseInfo As FDM_databaseInfo
    Public geolocationVersion As FDM_geolocationVersion
    Public vdbversion As FDM_vdbVersion
    Public platformInfo As FDM_platformInfo
    Public links As FDM_links
    Public serialNumber As String
    Public ipv4 As String
    Public ipv6 As String
    Public softwareVersion As String
    Public hotFixes As List(Of String)
    Public patchHistory As List(Of String)
    Public platformModel As String
    ''' <summary>
    ''' currentTime and systemUptime are Long, so large counter values fit, and nothing in this code
    ''' fixes their units.
    ''' </summary>
    Public currentTime As Long
    Public modelId As String
    Public modelNumber As String
    Public applianceUuid As String
    Public managementInterfaceName As String
    Public systemUptime As Long
    Public asaVersion As String
    Public id As String
    Public type As String
End Class

Public Class FDM_securityIntelligenceFeedsInfo
    Public version As String
    ''' <summary>
    ''' The only Date field here. Newtonsoft parses an ISO date string into it, and a missing key
    ''' leaves Date.MinValue.
    ''' </summary>
    Public lastFeedUpdateDate As Date
    Public id As String
    Public type As String
End Class

Public Class FDM_sruVersion
    Public version As String
    Public name As String
    Public sruVersion As String
    Public lastSuccessSRUDate As String
    Public soMd5Checksum As String
    Public id As String
    Public type As String
End Class

Public Class FDM_snortVersion
    Public version As String
    Public name As String
    Public snortVersion As String
    Public snortPackage As String
    Public id As String
    Public type As String
End Class

Public Class FDM_databaseInfo
    Public version As String
    Public softwareVersion As String
    Public buildVersion As String
    Public restoredFromBackup As String
    Public schemaVersion As String
    Public configDBVersion As String
    Public firewallConfigChecksum As String
    ''' <summary>
    ''' The key is matched by the name isBootstraSuccessFul, case-insensitively, so the JSON must
    ''' use that same spelling to fill this field.
    ''' </summary>
    Public isBootstraSuccessFul As Boolean
    Public id As String
    Public type As String
End Class

Public Class FDM_geolocationVersion
    Public version As String
    Public name As String
    Public geolocationDbVersion As String
    Public lastSuccessGeolocationData As String
    Public countryCodeMapVerison As String
    Public id As String
    Public type As String
End Class

Public Class FDM_vdbVersion
    Public version As String
    Public name As String
    Public lastSuccessVDBDate As String
    Public vdbCurrentVersion As String
    Public vdbCurrentBuild As String
    Public vdbReleaseDate As String
    Public appIDRevision As String
    Public navlRevision As String
    Public id As String
    Public type As String
End Class

Public Class FDM_platformInfo
    Public totalMemory As FDM_totalmemory
    Public coreNumber As FDM_coreNumber
    Public type As String
End Class

Public Class FDM_totalmemory
    ''' <summary>
    ''' A Decimal value paired with a separate unit string, so the number alone does not say what it
    ''' measures.
    ''' </summary>
    Public value As Decimal
    Public unit As String
    Public type As String
End Class


Public Class FDM_coreNumber
    Public value As Decimal
    Public unit As String
    Public type As String
End Class

Public Class FDM_links
    ''' <summary>
    ''' Holds only the self link string, and other link keys in the JSON are ignored on read.
    ''' </summary>
    Public self As String
End Class
