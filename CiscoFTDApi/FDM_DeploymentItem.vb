''' <summary>
''' Holds one deployment job: its state, status and CLI error messages, its queued, start and end
''' times as Long values, and per-task FDM_DeployTask messages.
''' </summary>
Public Class FDM_DeploymentItem
    Public id As String
    Public statusMessage As String
    Public statusMessages As List(Of String)
    Public modifiedObjects As Object
    Public cliErrorMessage As String
    Public queuedTime As Long
    Public startTime As Long
    Public endTime As Long
    Public state As String
    Public name As String
    Public forceRefreshDeploymentData As Boolean
    Public deploymentStatusMessages As List(Of FDM_DeployTask)
End Class
