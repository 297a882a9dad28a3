Imports System.IO
Imports Xunit

<Collection("device")>
Public Class StartTests
    Private ReadOnly Device As DeviceFixture

    Public Sub New(ByVal device As DeviceFixture)
        Me.Device = device
    End Sub

    ''' <summary>
    ''' Runs ciscopsirt.exe as a user would, HOST standing for the stand-in's address.
    ''' </summary>
    <Theory>
    <InlineData("", "", "Evtelin Firepower Management Tools 1.26")>
    <InlineData("HOST admin", "", "Missing some information")>
    <InlineData("HOST admin Admin123", "fdm|q", "Cisco Firepower FDM Menu")>
    <InlineData("HOST admin wrong", "fdm", "Failed Invalid username or password")>
    <InlineData("HOST admin Admin123 debug", "fdm|q", "Debug Mode!")>
    <InlineData("HOST admin Admin123", "fmc", "No management type choosen, exiting!!")>
    Public Sub StartPrints(ByVal args As String, ByVal input As String, ByVal expected As String)
        ' The executable is expected next to the test assembly in the output directory.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ciscopsirt.exe")
        ' The path is quoted so a directory containing spaces stays one argument, and the HOST
        ' token in the test data is replaced with the fixture's host.
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & args.Replace("HOST", Device.Host)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using program As Process = Process.Start(info)
            ' Each "|" in the test data becomes a line break and one more is added, so "fdm|q"
            ' sends two lines and empty input sends a single blank line.
            program.StandardInput.Write(input.Replace("|", vbLf) & vbLf)
            ' Closing standard input gives the program end of input, so it cannot block on a
            ' prompt the test never answers.
            program.StandardInput.Close()
            ' All output is read before WaitForExit, since waiting first could hang once the
            ' redirected output buffer fills.
            Dim output As String = program.StandardOutput.ReadToEnd
            program.WaitForExit()
            Assert.Contains(expected, output)
            ' Starting with no arguments must also print the usage line.
            If args = "" Then Assert.Contains("ciscopsirt.exe <IPaddress> <username> <password>", output)
        End Using
    End Sub
End Class
