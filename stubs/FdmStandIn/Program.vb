' Stand-in for the firewall device's REST API (a device can't be had here), so that the console and
' its tests have something to talk to. It serves HTTPS on 127.0.0.1 with a self-signed certificate
' made at start, and keeps the device state read from a JSON file in memory while it runs: "users"
' (name and password), "versions" (the answer of GET /api/versions) and one key per API path (the
' version segment left out) holding a list (a collection) or an object (one resource).
' Start: dotnet run --project stubs/FdmStandIn -- <port> <state.json>
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.Json.Nodes
Imports Microsoft.AspNetCore.Builder
Imports Microsoft.AspNetCore.Hosting
Imports Microsoft.AspNetCore.Http
Imports Microsoft.Extensions.Logging

Module Program
    Private State As JsonObject
    ' Access and refresh tokens, each with its user and the time it runs out.
    Private ReadOnly Tokens As New Dictionary(Of String, (User As String, Expires As DateTime))
    Private ReadOnly RefreshTokens As New Dictionary(Of String, (User As String, Expires As DateTime))
    Private Const TokenSeconds As Integer = 1800
    Private Const RefreshSeconds As Integer = 2400
    Private Const PageSize As Integer = 10

    Sub Main(args As String())
        State = JsonNode.Parse(File.ReadAllText(args(1))).AsObject()
        Dim builder = WebApplication.CreateBuilder()
        builder.Logging.AddFilter("Microsoft.AspNetCore", LogLevel.Warning)
        builder.WebHost.ConfigureKestrel(Sub(options) options.Listen(IPAddress.Loopback, CInt(args(0)), Sub(listen) listen.UseHttps(MakeCertificate())))
        Dim app = builder.Build()
        app.Run(AddressOf Handle)
        app.Run()
    End Sub

    Private Function MakeCertificate() As X509Certificate2
        Dim request As New CertificateRequest("CN=127.0.0.1", RSA.Create(2048), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
        Return request.CreateSelfSigned(DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(1))
    End Function

    Private Async Function Handle(context As HttpContext) As Task
        Dim body As String = Await New StreamReader(context.Request.Body).ReadToEndAsync()
        Dim status As Integer = 200
        Dim result As JsonNode
        SyncLock State
            result = Answer(context, body, status)
        End SyncLock
        context.Response.StatusCode = status
        context.Response.ContentType = "application/json"
        Await context.Response.WriteAsync(result.ToJsonString())
    End Function

    Private Function Message(text As String, ByRef status As Integer, code As Integer) As JsonNode
        status = code
        Return New JsonObject From {{"message", text}}
    End Function

    Private Function Answer(context As HttpContext, body As String, ByRef status As Integer) As JsonNode
        Dim request As HttpRequest = context.Request
        Dim parts As String() = request.Path.Value.Trim("/"c).Split("/"c)
        ' /api/fdm/<version>/<key>: the version segment is ignored.
        Dim key As String = String.Join("/", parts.Skip(3))
        If request.Method = "POST" AndAlso key = "fdm/token" Then Return Token(JsonNode.Parse(body), status)
        Dim bearer As String = request.Headers.Authorization.ToString().Replace("Bearer ", "")
        If Not Tokens.ContainsKey(bearer) OrElse Tokens(bearer).Expires < DateTime.Now Then Return Message("Unauthorized: no valid access token", status, 401)
        If String.Join("/", parts) = "api/versions" Then Return State("versions")
        If key = "operational/deploy" AndAlso request.Method = "POST" Then Return Deploy()

        Dim node As JsonNode = State(key)
        If TypeOf node Is JsonObject AndAlso request.Method = "GET" Then Return node
        If TypeOf node Is JsonArray Then
            If request.Method = "GET" Then Return Page(node.AsArray(), request)
            If request.Method = "POST" Then
                Dim item As JsonObject = JsonNode.Parse(body).AsObject()
                If String.IsNullOrEmpty(item("name")?.ToString()) Then Return Message("The name of the " & key & " item must not be empty", status, 422)
                item("id") = Guid.NewGuid().ToString()
                item("version") = Guid.NewGuid().ToString("N").Substring(0, 12)
                If key = "action/backup" Then
                    ' The device fills in who started the backup and from where, and archives it.
                    item("user") = Tokens(bearer).User
                    item("ipAddress") = context.Connection.RemoteIpAddress.ToString()
                    State("managedentity/archivedbackups").AsArray().Add(New JsonObject From {
                        {"id", Guid.NewGuid().ToString()}, {"name", item("name").ToString()}, {"user", Tokens(bearer).User},
                        {"archiveName", item("name").ToString() & ".tar"}, {"fileSize", State.ToJsonString().Length}, {"type", "archivedbackup"}})
                Else
                    Record(item, "valuesAdded")
                End If
                node.AsArray().Add(item)
                Return item
            End If
        End If

        ' <collection>/<id>: one item of a collection.
        Dim parent As JsonArray = TryCast(State(String.Join("/", parts.Skip(3).SkipLast(1))), JsonArray)
        Dim found As JsonNode = parent?.FirstOrDefault(Function(i) i("id")?.ToString() = parts.Last())
        If IsNothing(found) Then Return Message("No item at " & key, status, 404)
        If request.Method = "PUT" Then
            Dim item As JsonObject = JsonNode.Parse(body).AsObject()
            If String.IsNullOrEmpty(item("name")?.ToString()) Then Return Message("The name of the item must not be empty", status, 422)
            item("id") = parts.Last()
            item("version") = Guid.NewGuid().ToString("N").Substring(0, 12)
            parent(parent.IndexOf(found)) = item
            Record(item, "valuesUpdated")
            Return item
        End If
        ' Any other method, DELETE included, gets the item back with status 200 and removes
        ' nothing, whereas the device's API deletes an object on DELETE.
        Return found
    End Function

    Private Function Token(request As JsonNode, ByRef status As Integer) As JsonNode
        Dim user As String = Nothing
        If request("grant_type")?.ToString() = "password" Then
            Dim name As String = If(request("username")?.ToString(), "")
            Dim password As JsonNode = State("users")(name)
            If IsNothing(password) OrElse password.ToString() <> request("password")?.ToString() Then Return Message("Invalid username or password", status, 400)
            user = name
        ElseIf request("grant_type")?.ToString() = "refresh_token" Then
            Dim refresh As String = If(request("refresh_token")?.ToString(), "")
            If Not RefreshTokens.ContainsKey(refresh) OrElse RefreshTokens(refresh).Expires < DateTime.Now Then Return Message("Invalid refresh token", status, 400)
            user = RefreshTokens(refresh).User
            RefreshTokens.Remove(refresh)
        Else
            Return Message("Unsupported grant_type", status, 400)
        End If
        Dim access As String = Guid.NewGuid().ToString("N")
        Dim renew As String = Guid.NewGuid().ToString("N")
        Tokens(access) = (user, DateTime.Now.AddSeconds(TokenSeconds))
        RefreshTokens(renew) = (user, DateTime.Now.AddSeconds(RefreshSeconds))
        Return New JsonObject From {{"access_token", access}, {"expires_in", TokenSeconds}, {"refresh_token", renew},
            {"refresh_expires_in", RefreshSeconds}, {"token_type", "Bearer"}}
    End Function

    ' A page of a list: filter=field:value[;field:value] (field name in any case), offset, limit.
    Private Function Page(list As JsonArray, request As HttpRequest) As JsonNode
        Dim items As IEnumerable(Of JsonNode) = list
        For Each condition In request.Query("filter").ToString().Split(";"c, StringSplitOptions.RemoveEmptyEntries)
            Dim pair As String() = condition.Split(":"c, 2)
            items = items.Where(Function(i) i.AsObject().Any(Function(field) String.Equals(field.Key, pair(0), StringComparison.OrdinalIgnoreCase) AndAlso field.Value?.ToString() = pair.Last())).ToList()
        Next
        Dim offset As Integer = If(request.Query.ContainsKey("offset"), CInt(request.Query("offset").ToString()), 0)
        Dim limit As Integer = If(request.Query.ContainsKey("limit"), CInt(request.Query("limit").ToString()), PageSize)
        Dim count As Integer = items.Count()
        Return New JsonObject From {
            {"items", New JsonArray(items.Skip(offset).Take(limit).Select(Function(i) i.DeepClone()).ToArray())},
            {"paging", New JsonObject From {{"offset", offset}, {"limit", limit}, {"count", count}, {"pages", Math.Ceiling(count / limit)}}}}
    End Function

    ' Each POST and PUT waits as a pending change until a deployment.
    Private Sub Record(item As JsonObject, kind As String)
        Dim values As New JsonArray
        For Each field In item
            values.Add(New JsonObject From {{"fieldName", field.Key}})
        Next
        State("operational/pendingchanges").AsArray().Add(New JsonObject From {
            {"entityId", item("id").ToString()}, {"entityName", item("name")?.ToString()}, {"entityType", item("type")?.ToString()},
            {kind, values}, {"type", "entityupdate"}})
    End Sub

    ' A deployment finishes at once: it deploys every pending change, one task message each.
    Private Function Deploy() As JsonNode
        Dim pending As JsonArray = State("operational/pendingchanges").AsArray()
        Dim deployments As JsonArray = State("operational/deploy").AsArray()
        Dim now As Long = DateTimeOffset.Now.ToUnixTimeMilliseconds()
        Dim messages As New JsonArray
        For Each change In pending
            messages.Add(New JsonObject From {{"taskName", "Deploy " & change("entityType")?.ToString()}, {"timestamp", now},
                {"message", "Deployed " & change("entityName")?.ToString()}})
        Next
        ' The deployment is stored as DEPLOYED, with its queued, start and end times equal. A
        ' device instead answers the POST with a job that is still queued and runs it afterwards.
        Dim deployment As New JsonObject From {
            {"id", Guid.NewGuid().ToString()}, {"name", "Deployment " & (deployments.Count + 1)}, {"state", "DEPLOYED"},
            {"queuedTime", now}, {"startTime", now}, {"endTime", now},
            {"statusMessage", "Deployed " & pending.Count & " pending changes"}, {"deploymentStatusMessages", messages}, {"type", "deploymentstatus"}}
        deployments.Add(deployment)
        pending.Clear()
        Return deployment.DeepClone()
    End Function
End Module
