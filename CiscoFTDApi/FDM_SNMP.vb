' Data classes for SNMP server settings and hosts, backup jobs and archived backups, each with a
' paged list wrapper. An SNMP host points at a manager address and an interface. Its security
' configuration is declared as Object, so any of the v1, v2c or v3 configuration classes at the
' end of the file can be assigned to it. The Imports let the attributes be written as
' JsonProperty.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Newtonsoft.Json
Public Class FDM_SNMPServerList
    <JsonProperty("items")>
    Public items As New List(Of FDM_SNMPServer)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_SNMPServer
    Public version As String
    Public name As String
    Public enabled As Boolean
    Public location As String
    Public contact As String
    Public community As String
    Public listenPort As Integer
    Public traps As List(Of String)
    Public id As String
    Public type As String = "snmpserver"
End Class

Public Class FDM_SNMPHostlist
    <JsonProperty("items")>
    Public items As New List(Of FDM_SNMPHost)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_SNMPHost
    Public version As String
    Public name As String
    Public description As String
    Public managerAddress As FDM_NetworkObject
    ''' <summary>
    ''' Defaults to 162 when a host is built in code. A udpPort in incoming JSON replaces it.
    ''' </summary>
    Public udpPort As Integer = 162
    Public pollEnabled As Boolean
    Public trapEnabled As Boolean
    ''' <summary>
    ''' Declared as Object. When serializing, whichever security configuration class is assigned is
    ''' written with its own fields and type tag. After deserialization this field holds a JObject,
    ''' not one of those classes.
    ''' </summary>
    Public securityConfiguration As Object
    ''' <summary>
    ''' The brackets escape the VB keyword, and the JSON key is still interface.
    ''' </summary>
    Public [interface] As FDM_PhysicalInterface
    Public id As String
    Public type As String = "snmphost"
End Class

Public Class FDM_Backup
    Public version As String
    ''' <summary>
    ''' Defaults to NONE, and BackupLocation defaults to DEFAULT. Both are sent as written unless
    ''' overwritten.
    ''' </summary>
    Public scheduleType As String = "NONE"
    Public user As String
    Public forceOperation As Boolean
    Public jobHistoryUuid As String
    Public ipAddress As String
    Public name As String
    Public description As String
    Public BackupLocation As String = "DEFAULT"
    Public encryptionKey As String
    Public jobName As String
    Public id As String
    Public type As String = "backupimmediate"
    Public links As FDM_links
End Class

Public Class FDM_Backuplist
    <JsonProperty("items")>
    Public items As New List(Of FDM_Backup)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class


Public Class FDM_ArchivedBackup
    Public version As String
    Public name As String
    Public description As String
    Public user As String
    Public startDate As String
    ''' <summary>
    ''' An Integer holds values up to 2,147,483,647. A larger size in the JSON makes deserialization
    ''' fail instead of wrapping.
    ''' </summary>
    Public fileSize As Integer
    Public archiveName As String
    Public originalScheduleType As String
    Public backupLocation As String
    Public model As String
    Public softwareVersion As String
    Public vdbVersion As String
    Public serialNumber As String
    Public modelNumber As String
    Public modelId As String
    Public buildVersion As String
    Public schemaVersion As String
    Public id As String
    Public type As String = "archivedbackup"
    Public links As FDM_links
End Class

Public Class FDM_ArchivedBackuplist
    <JsonProperty("items")>
    Public items As New List(Of FDM_ArchivedBackup)
    <JsonProperty("paging")>
    Public paging As FDMpagingitem
End Class

Public Class FDM_SNMPv1SecurityConfiguration
    Public community As String
    Public type As String = "snmpv1securityconfiguration"
End Class

Public Class FDM_SNMPv2SecurityConfiguration
    Public community As String
    Public type As String = "snmpv2csecurityconfiguration"
End Class

Public Class FDM_SNMPv3SecurityConfiguration
    Public authentication As String
    Public type As String = "snmpv3securityconfiguration"
End Class
