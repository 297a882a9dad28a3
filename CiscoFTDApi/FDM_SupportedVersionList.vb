''' <summary>
''' Wraps a list of supported version strings, which stays Nothing until it is assigned or read from
''' JSON.
''' </summary>
Public Class FDM_SupportedVersionList
    Public SupportedVersions As List(Of String)
End Class
