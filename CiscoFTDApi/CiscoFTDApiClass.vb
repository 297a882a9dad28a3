Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Client of the device manager's REST API (https://Host/api/fdm/latest/). It logs in with the
''' user's password, sends the access token on every call and refreshes it when it runs out. Lists
''' are read page by page until every item is in. The device's certificate is self-signed, so any
''' certificate is accepted.
''' </summary>
Public Class CiscoFTDApiClass
    Public Host As String
    Public Username As String
    Public Password As String
    Public accesstoken As String
    Public refreshtoken As String
    ''' <summary>
    ''' tokenexpire is local time. Until the first login it holds DateTime.MinValue, so a client
    ''' that never logged in tries a refresh grant with no refresh token before its first call.
    ''' </summary>
    Public tokenexpire As DateTime
    Public refreshtokenexpire As DateTime

    Public Sub New(ByVal Host As String, ByVal Username As String, ByVal Password As String)
        Me.Host = Host
        Me.Username = Username
        Me.Password = Password
    End Sub

    Public Function ConnectToFDM() As ActionResult
        ' This uses the password grant. The tokens are stored only when Status is True; a refused
        ' login leaves all token fields as they were.
        Return FDM_getToken(New With {.grant_type = "password", .username = Username, .password = Password})
    End Function

    ''' <summary>
    ''' Gets a new access token with the refresh token once the access token has run out.
    ''' </summary>
    Public Sub FDM_checkTokens()
        ' Only the access token's time is checked. When the refresh is refused, the token fields
        ' keep their old values and the caller's request goes out with the old access token.
        If DateTime.Now >= tokenexpire Then FDM_getToken(New With {.grant_type = "refresh_token", .refresh_token = refreshtoken})
    End Sub

    Private Function FDM_getToken(ByVal body As Object) As ActionResult
        Dim response As FDMData = FDM_Request("POST", "fdm/token", body)
        Dim result As ActionResult = FDM_Result(response)
        If result.Status = True Then
            Dim token As JObject = JObject.Parse(response.JsonData)
            accesstoken = token.Value(Of String)("access_token")
            refreshtoken = token.Value(Of String)("refresh_token")
            ' expires_in counts seconds from when the answer is read, so 1800 sets tokenexpire
            ' thirty minutes from now.
            tokenexpire = DateTime.Now.AddSeconds(token.Value(Of Double)("expires_in"))
            refreshtokenexpire = DateTime.Now.AddSeconds(token.Value(Of Double)("refresh_expires_in"))
        End If
        Return result
    End Function

    Public Function FDM_getAPIVersion() As FDM_SupportedVersionList
        ' The leading slash makes FDM_Request take /api/versions from the host's root instead of
        ' adding it to the API base.
        Return FDM_getObject(Of FDM_SupportedVersionList)("/api/versions")
    End Function

    Public Function FDM_getSystemInformation() As FDM_SystemInformation
        Return FDM_getObject(Of FDM_SystemInformation)("operational/systeminfo/default")
    End Function

    ''' <summary>
    ''' Each filter entry is field:value, for example subtype:HOST; an empty list reads every object.
    ''' </summary>
    Public Function FDM_getNetworkObjectsList(ByVal filter As ArrayList) As FDM_NetworkObjectlist
        If filter.Count = 0 Then Return FDM_getList(Of FDM_NetworkObjectlist)("object/networks")
        ' For the filter subtype:HOST and name:web, the joined text subtype:HOST;name:web is
        ' escaped to subtype%3AHOST%3Bname%3Aweb. Because the path then holds a ?, FDM_getList
        ' appends &offset=0.
        Return FDM_getList(Of FDM_NetworkObjectlist)("object/networks?filter=" & Uri.EscapeDataString(String.Join(";", filter.ToArray)))
    End Function

    Public Function FDM_getNetworkObjectById(ByVal id As String) As FDM_NetworkObject
        Return FDM_getObject(Of FDM_NetworkObject)("object/networks/" & id)
    End Function

    Public Function FDM_getPhysicalInterfaceList() As FDM_PhysicalInterfaceList
        Return FDM_getList(Of FDM_PhysicalInterfaceList)("devices/default/interfaces")
    End Function

    Public Function FDM_getSubInterfaceList(ByVal id As String) As FDM_SubinterfaceList
        Return FDM_getList(Of FDM_SubinterfaceList)("devices/default/interfaces/" & id & "/subinterfaces")
    End Function

    Public Function FDM_getSNMPHostList() As FDM_SNMPHostlist
        Return FDM_getList(Of FDM_SNMPHostlist)("object/snmphosts")
    End Function

    Public Function FDM_addSNMPHost(ByVal snmphost As FDM_SNMPHost) As ActionResult
        Return FDM_Result(FDM_Request("POST", "object/snmphosts", snmphost))
    End Function

    Public Function FDM_getSNMPServerList() As FDM_SNMPServerList
        Return FDM_getList(Of FDM_SNMPServerList)("devicesettings/default/snmpservers")
    End Function

    Public Function FDM_getSyslogserversAsList() As FDM_SyslogServerlist
        Return FDM_getList(Of FDM_SyslogServerlist)("object/syslogalerts")
    End Function

    Public Function FDM_addSyslogServer(ByVal syslogserver As FDM_Syslogserver) As ActionResult
        Return FDM_Result(FDM_Request("POST", "object/syslogalerts", syslogserver))
    End Function

    Public Function FDM_updateSyslogServer(ByVal syslogserver As FDM_Syslogserver) As ActionResult
        ' The URL id comes from the object itself, so the object must be one read from the device.
        ' The whole object, id included, is sent as the body.
        Return FDM_Result(FDM_Request("PUT", "object/syslogalerts/" & syslogserver.id, syslogserver))
    End Function

    Public Function FDM_getDHCPRelayService() As FDM_DHCPRelayServiceslist
        Return FDM_getList(Of FDM_DHCPRelayServiceslist)("devicesettings/default/dhcprelayservices")
    End Function

    Public Function FDM_getPendingChanges() As FDM_PendingChangeList
        Return FDM_getList(Of FDM_PendingChangeList)("operational/pendingchanges")
    End Function

    ''' <summary>
    ''' Starts a deployment of the pending changes and prints the deployment the device started, or
    ''' the device's message when it refuses.
    ''' </summary>
    Public Function FDM_postDeploy() As FDM_DeploymentItem
        Dim response As FDMData = FDM_Request("POST", "operational/deploy", Nothing)
        ' Any status code not starting with 2 counts as refused, including 0 for a connection that
        ' failed, and the method gives Nothing.
        If Not response.ResponseCode.StartsWith("2") Then
            Console.WriteLine("Deployment failed: " & FDM_Result(response).StatusText)
            Return Nothing
        End If
        Dim deployment As FDM_DeploymentItem = JsonConvert.DeserializeObject(Of FDM_DeploymentItem)(response.JsonData)
        ' If prints the id when the deployment has no name.
        Console.WriteLine("Deployment: " & If(deployment.name, deployment.id) & " State: " & deployment.state)
        Return deployment
    End Function

    Public Function FDM_getDeploy() As FDM_DeploymentList
        Return FDM_getList(Of FDM_DeploymentList)("operational/deploy")
    End Function

    Public Function FDM_getAccessPolicies() As FDM_AccessPolicyList
        Return FDM_getList(Of FDM_AccessPolicyList)("policy/accesspolicies")
    End Function

    Public Function FDM_getAllAccessRulesByAccessPolicyId(ByVal id As String) As FDM_AccessRulesList
        Return FDM_getList(Of FDM_AccessRulesList)("policy/accesspolicies/" & id & "/accessrules")
    End Function

    ''' <summary>
    ''' Prints the policy's name and default action, then each rule with its RuleNr. Zones, networks
    ''' and ports are printed by name; a kind the rule doesn't have is left out.
    ''' </summary>
    Public Sub FDM_CreateAccessRuleReport(ByVal policy As FDM_AccessPolicy, ByVal rules As FDM_AccessRulesList)
        ' defaultAction?.action gives Nothing when the policy has no default action, and that
        ' prints as empty text.
        Console.WriteLine("Access Policy: " & policy.name & " Default Action: " & policy.defaultAction?.action)
        Console.WriteLine("")
        For Each rule In rules.items
            Console.WriteLine(rule.RuleNr & " : " & rule.name & " " & rule.ruleAction)
            FDM_WriteNames("Source Zones", rule.sourceZones, Function(zone) zone.Name)
            FDM_WriteNames("Destination Zones", rule.destinationZones, Function(zone) zone.Name)
            FDM_WriteNames("Source Networks", rule.sourceNetworks, Function(network) network.name)
            FDM_WriteNames("Destination Networks", rule.destinationNetworks, Function(network) network.name)
            FDM_WriteNames("Source Ports", rule.sourcePorts, Function(port) port.Name)
            FDM_WriteNames("Destination Ports", rule.destinationPorts, Function(port) port.Name)
            If Not IsNothing(rule.intrusionPolicy) Then Console.WriteLine("    Intrusion Policy: " & rule.intrusionPolicy.Name)
            If Not String.IsNullOrEmpty(rule.eventLogAction) Then Console.WriteLine("    Logging: " & rule.eventLogAction)
            If Not IsNothing(rule.syslogServer) Then Console.WriteLine("    Syslog Server: " & rule.syslogServer.name)
            Console.WriteLine("")
        Next
    End Sub

    Private Sub FDM_WriteNames(Of T)(ByVal label As String, ByVal list As List(Of T), ByVal name As Func(Of T, String))
        ' Zones inside and dmz print as "    Source Zones: inside, dmz". A null or empty list
        ' prints no line at all.
        If Not IsNothing(list) AndAlso list.Count > 0 Then Console.WriteLine("    " & label & ": " & String.Join(", ", list.Select(name)))
    End Sub

    Public Function FDM_getObjectNATRuleContainers() As FDM_NATRuleContainerList
        Return FDM_getList(Of FDM_NATRuleContainerList)("policy/objectnatpolicies")
    End Function

    Public Function FDM_getobjectNATRules(ByVal id As String) As FDM_objectNatRuleList
        Return FDM_getList(Of FDM_objectNatRuleList)("policy/objectnatpolicies/" & id & "/objectnatrules")
    End Function

    Public Function FDM_getNetworkObjectGroups() As FDMnetworkgrouplist
        Return FDM_getList(Of FDMnetworkgrouplist)("object/networkgroups")
    End Function

    Public Function FDM_BackupImmediate(ByVal backup As FDM_Backup) As ActionResult
        Return FDM_Result(FDM_Request("POST", "action/backup", backup))
    End Function

    Public Function FDM_getBackupImmediateList() As FDM_Backuplist
        Return FDM_getList(Of FDM_Backuplist)("action/backup")
    End Function

    Public Function FDM_getArchivedBackupList() As FDM_ArchivedBackuplist
        Return FDM_getList(Of FDM_ArchivedBackuplist)("managedentity/archivedbackups")
    End Function

    ''' <summary>
    ''' Reads one resource; Nothing when the device doesn't have it or refuses the call.
    ''' </summary>
    Private Function FDM_getObject(Of T)(ByVal path As String) As T
        Dim response As FDMData = FDM_Request("GET", path, Nothing)
        ' Any status outside the 200s gives Nothing instead of a parsed body, for example 404 for
        ' an unknown id, 401 for a missing token or 0 for no connection.
        If Not response.ResponseCode.StartsWith("2") Then Return Nothing
        Return JsonConvert.DeserializeObject(Of T)(response.JsonData)
    End Function

    ''' <summary>
    ''' Reads a list page after page, from the offset of the items read so far, until paging's count
    ''' is reached; Nothing when the device refuses a page.
    ''' </summary>
    Private Function FDM_getList(Of T)(ByVal path As String) As T
        Dim items As New JArray
        Dim paging As FDMpagingitem
        Do
            ' The offset is the number of items collected so far. A collection of 23 served 10 per
            ' page is asked for at offsets 0, 10 and 20, and the loop ends once 23 are in.
            Dim response As FDMData = FDM_Request("GET", path & If(path.Contains("?"), "&", "?") & "offset=" & items.Count, Nothing)
            If Not response.ResponseCode.StartsWith("2") Then Return Nothing
            Dim page As JObject = JObject.Parse(response.JsonData)
            ' An empty page ends the loop before paging is read. So an empty collection gives an
            ' empty items list, and a count that is never reached stops once the offset passes the
            ' last item.
            If page("items").Count = 0 Then Exit Do
            For Each item In page("items")
                items.Add(item)
            Next
            paging = page("paging").ToObject(Of FDMpagingitem)()
        Loop While items.Count < paging.count
        ' Only items is filled in the returned object. Its paging field stays unset, since the
        ' pages are merged into one list.
        Return New JObject(New JProperty("items", items)).ToObject(Of T)()
    End Function

    Private Function FDM_Result(ByVal response As FDMData) As ActionResult
        Dim result As New ActionResult
        result.Status = response.ResponseCode.StartsWith("2")
        Try
            ' On success StatusText is the answer's id, on failure its message; a key that is
            ' absent gives Nothing.
            result.StatusText = JObject.Parse(response.JsonData).Value(Of String)(If(result.Status, "id", "message"))
        Catch ex As JsonReaderException
            ' A body that is not JSON, such as the error text stored for a failed connection, is
            ' copied into StatusText as it is.
            result.StatusText = response.JsonData
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Sends one call and gives back the answer's body and status code, also for an error status.
    ''' A connection that fails gives code 0 and the error's text. A path starting with / is taken
    ''' from the host's root, any other from the API's base.
    ''' </summary>
    Private Function FDM_Request(ByVal method As String, ByVal path As String, ByVal body As Object) As FDMData
        ' The token call must skip this check. FDM_checkTokens calls FDM_getToken, which calls
        ' this method, so with an expired token the calls would repeat without end.
        If path <> "fdm/token" Then FDM_checkTokens()
        ' The code stays 0 only when no answer arrives at all.
        Dim result As New FDMData With {.ResponseCode = "0"}
        Dim request As HttpWebRequest = WebRequest.Create("https://" & Host & If(path.StartsWith("/"), path, "/api/fdm/latest/" & path))
        request.Method = method
        request.Accept = "application/json"
        request.ServerCertificateValidationCallback = Function(sender, certificate, chain, errors) True
        ' The token call goes without a Bearer header, because it is the call that obtains the
        ' token.
        If path <> "fdm/token" Then request.Headers.Add("Authorization", "Bearer " & accesstoken)
        Try
            If Not IsNothing(body) Then
                request.ContentType = "application/json"
                ' The body is serialized with Json.NET's default settings, so unset members are
                ' sent as null or as their type's default.
                Using writer As New StreamWriter(request.GetRequestStream)
                    writer.Write(JsonConvert.SerializeObject(body))
                End Using
            ElseIf method <> "GET" Then
                ' A POST or PUT without a body, such as the deploy call, declares Content-Length
                ' 0.
                request.ContentLength = 0
            End If
            ' GetResponse throws WebException both for an error status and for a failed
            ' connection, so both cases end in the handler below.
            FDM_ReadResponse(request.GetResponse, result)
        Catch ex As WebException
            result.JsonData = ex.Message
            ' Without a response the exception's text stays as the body. With an error status, the
            ' device's body and numeric code replace it.
            If Not IsNothing(ex.Response) Then FDM_ReadResponse(ex.Response, result)
        End Try
        Return result
    End Function

    Private Sub FDM_ReadResponse(ByVal response As HttpWebResponse, ByVal result As FDMData)
        Using reader As New StreamReader(response.GetResponseStream)
            ' The numeric status, for example 201 for a created object, becomes the text that
            ' callers test with StartsWith("2").
            result.ResponseCode = CInt(response.StatusCode).ToString
            result.JsonData = reader.ReadToEnd
        End Using
        response.Close()
    End Sub
End Class
