Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports CiscoFDMConsole
Imports CiscoFTDApi
Imports Xunit

''' <summary>
''' Starts the built device stand-in on a free port with its sample state and logs in through
''' CiscoFTDApiClass. The console is process-wide, so every test runs in this one collection.
''' </summary>
Public Class DeviceFixture
    Implements IDisposable

    Public ReadOnly Host As String
    Public ReadOnly API As CiscoFTDApiClass
    Private ReadOnly StandIn As Process

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Host = "127.0.0.1:" & port
        Dim root As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(root.FullName, "stubs"))
            root = root.Parent
        Loop
        Dim folder As String = Path.Combine(root.FullName, "stubs", "FdmStandIn")
        Dim dll As String = Directory.GetFiles(Path.Combine(folder, "bin"), "FdmStandIn.dll", SearchOption.AllDirectories).OrderByDescending(Function(f) File.GetLastWriteTime(f)).First
        StandIn = Process.Start(New ProcessStartInfo("dotnet", """" & dll & """ " & port & " """ & Path.Combine(folder, "device.json") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        API = New CiscoFTDApiClass(Host, "admin", "Admin123")
        For i = 1 To 150
            If API.ConnectToFDM().Status Then Exit For
            Threading.Thread.Sleep(200)
        Next
    End Sub

    ''' <summary>
    ''' Runs the menu with the given lines as typed input and gives back what it printed.
    ''' </summary>
    Public Function Menu(ByVal ParamArray lines As String()) As String
        Dim output As New StringWriter
        Dim standard As TextWriter = Console.Out
        Console.SetIn(New StringReader(String.Join(vbLf, lines) & vbLf))
        Console.SetOut(output)
        Try
            Module1.ShowFDMMenu(API)
        Finally
            Console.SetOut(standard)
        End Try
        Return output.ToString
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        StandIn.Kill()
    End Sub
End Class

<CollectionDefinition("device")>
Public Class DeviceCollection
    Implements ICollectionFixture(Of DeviceFixture)
End Class
