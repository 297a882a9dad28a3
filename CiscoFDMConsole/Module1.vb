Imports System.Net.Mail
Imports CiscoFTDApi
Imports System.IO
Imports System.Net
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' Module holding the session state as public fields. Main fills them from the command line and the
''' console, then hands the connected client to ShowFDMMenu, which reads them for the rest of the
''' run.
''' </summary>
Module Module1
    ''' <summary>
    ''' Gates both the expiry block in Main and the two days-left lines. TrialDays and the file
    ''' creation age have effect only while this is True.
    ''' </summary>
    Public TimeBasedTrial As Boolean = False
    ''' <summary>
    ''' Number of whole days the executable may be used, counted from its own creation time. The
    ''' same value is the base from which the days-left figure is subtracted.
    ''' </summary>
    Public TrialDays As Integer = 30
    ''' <summary>
    ''' Printed in the banner of the usage screen and again in the session banner, so both show the
    ''' same version text.
    ''' </summary>
    Public ApplicationVersion As String = "1.26"
    ''' <summary>
    ''' Starts False and is set to True only by a fourth argument of debug. Nothing in this module
    ''' sets it back.
    ''' </summary>
    Public ApplicationDebug As Boolean = False
    ''' <summary>
    ''' Host, Username and Password start empty and are filled only on the three- or four-argument
    ''' path. They are then passed to the CiscoFTDApiClass constructor in that order.
    ''' </summary>
    Public Host As String = ""
    Public Username As String = ""
    Public Password As String = ""
    ''' <summary>
    ''' Set only on the session path, before the management prompt and the menu. The dump and
    ''' groupdump actions combine it with a fixed file name, so it must be set before ShowFDMMenu
    ''' runs.
    ''' </summary>
    Public Apppath As String
    ''' <summary>
    ''' Filled at the very start of Main from the file system entry of the running executable. It is
    ''' not a stored install date.
    ''' </summary>
    Public FileCreationTime As DateTime
    Public RunningTime As DateTime
    Public SelectedFDMNetworkObjects As FDM_NetworkObjectlist
    Public SelectedTCPPorts, SelectedUDPPorts As FDM_PortObjectlist
    Public SelectedProtocols As FDM_ProtocolObjectlist
    Public SelectedSyslogservers As FDM_SyslogServerlist
    Public SelectedFDMIntrusionPolicies As FDM_IntrusionpolisiesList

    ''' <summary>
    ''' Entry point. Zero arguments print usage and return. Three or four arguments start a session.
    ''' Any other count prints usage in red. In a session the user chooses a management type, and an
    ''' fdm connection that reports success is passed to ShowFDMMenu, which runs until the user
    ''' quits or an error ends it.
    ''' </summary>
    Sub Main()
        ' MainModule.FileName is the full path of the running executable, so the trial age follows
        ' that file's creation time on disk.
        FileCreationTime = IO.File.GetCreationTime(Process.GetCurrentProcess.MainModule.FileName)
        ' The count starts from the executable's file creation time. A file created 31 days ago
        ' gives 31, which is more than TrialDays (30), so it is blocked. At exactly 30 days the
        ' tool still runs.
        Dim InstallationDays As Long = DateDiff(DateInterval.Day, FileCreationTime, DateTime.Now)
        ' TimeBasedTrial is False, so this check and the trial messages below never apply as the
        ' code stands.
        If TimeBasedTrial = True AndAlso (InstallationDays > TrialDays) Then
            ' After this message Main falls through to End Sub without reading any arguments, so
            ' an expired trial cannot reach the connection code.
            Console.WriteLine("Trial License exceeded " & TrialDays & " days.")
        Else
            ' The usage text is shown only when no arguments are given. Any other wrong count is
            ' handled by the Else of the argument check further down.
            If My.Application.CommandLineArgs.Count = 0 Then
                'Show Message
                Console.WriteLine("Evtelin Firepower Management Tools " & ApplicationVersion)
                Console.WriteLine("")
                'Trial Time Message if applicable
                If TimeBasedTrial = True Then
                    ' This line is reached only when InstallationDays is at most TrialDays, so the
                    ' value is never negative. For example, 12 days since creation prints 18 days
                    ' left.
                    Console.WriteLine("Running on Trial license, " & TrialDays - InstallationDays & " days left.")
                End If
                Console.WriteLine("")
                ' The order shown here matches the argument indexes read below: 0 is the address,
                ' 1 the user name and 2 the password.
                Console.WriteLine("ciscopsirt.exe <IPaddress> <username> <password>")
                Console.WriteLine("")
                Console.WriteLine("For debug purpose, add debug as last argument and you will see debug information on the screen.")
                Console.WriteLine("")
                'exit the application
                Exit Sub
            End If
            ' Exactly 3 or 4 arguments are accepted. Any other count, other than zero, prints the
            ' usage text in red.
            If My.Application.CommandLineArgs.Count = 3 Or My.Application.CommandLineArgs.Count = 4 Then
                ' Arguments are taken by position with no format check here. Whatever the first
                ' argument holds becomes the host passed to the API client.
                Host = My.Application.CommandLineArgs(0)
                Username = My.Application.CommandLineArgs(1)
                ' The password is kept in a public module field and is not echoed in the banner,
                ' unlike Host and Username.
                Password = My.Application.CommandLineArgs(2)
                ' With four arguments the first three are still read the same way. The extra
                ' argument only decides the debug flag.
                If (My.Application.CommandLineArgs.Count = 4) Then
                    ' The fourth argument turns on debug only when it equals "debug", ignoring
                    ' case. Any other fourth value is ignored without a message.
                    If (My.Application.CommandLineArgs(3).ToLower.Equals("debug")) Then ApplicationDebug = True
                End If

                'Create connections
                Dim FirePowerDevice As CiscoFTDApiClass
                ' The application directory is printed for reference at startup.
                Apppath = AppContext.BaseDirectory
                Console.WriteLine("Evtelin Cisco Firepower Management tool " & ApplicationVersion)
                Console.WriteLine("Hostname: " & Host)
                ' The banner echoes the host and user name so the operator can confirm the target
                ' before choosing a platform. The password is left out.
                Console.WriteLine("Username: " & Username)
                Console.WriteLine("Application Path: " & Apppath)
                Console.WriteLine("")
                ' Same days-left formula as on the usage screen. It can only be reached once the
                ' expiry check above has passed.
                If TimeBasedTrial = True Then
                    Console.WriteLine("Running on Trial license, " & TrialDays - InstallationDays & " days left.")
                    Console.WriteLine("")
                End If
                ' Debug mode only adds this banner.
                If (ApplicationDebug) = True Then
                    Console.ForegroundColor = ConsoleColor.Blue
                    Console.WriteLine("Debug Mode!")
                    Console.WriteLine("")
                    Console.ResetColor()
                End If

                ' Each coloured block sets ForegroundColor and then calls ResetColor, so the text
                ' that follows goes back to the console's default colour.
                Console.ForegroundColor = ConsoleColor.Green
                Console.Write("Choose fdm or fmc as Management Platform: ")
                Console.ResetColor()
                ' ReadLine returns Nothing when input has ended. The Select below treats Nothing
                ' like any other unknown answer.
                Dim _ManagementType As String = Console.ReadLine
                ' The match is exact and case-sensitive. Only "fdm" opens a connection. Any other
                ' text, or Nothing at end of input, goes to Case Else and exits.
                Select Case _ManagementType
                    Case "fdm"
                        ' The client is built from the three command-line values. No request is
                        ' made until ConnectToFDM is called on the next line.
                        FirePowerDevice = New CiscoFTDApiClass(Host, Username, Password)
                        Dim ConnectResult As ActionResult
                        ' The returned ActionResult carries a Status flag and a StatusText
                        ' message. Only a result with Status True lets the menu open, so every
                        ' menu action works on a client that has connected.
                        ConnectResult = FirePowerDevice.ConnectToFDM()
                        ' If ConnectResult is Nothing, nothing is printed and Main simply returns.
                        If Not IsNothing(ConnectResult) Then
                            If ConnectResult.Status = True Then
                                ShowFDMMenu(FirePowerDevice)
                            Else
                                ' On a failed connection the StatusText from the client is shown,
                                ' and Main ends after the Select without opening the menu.
                                Console.WriteLine("Failed " & ConnectResult.StatusText)
                            End If
                        End If
                    Case Else
                        Console.ForegroundColor = ConsoleColor.Red
                        Console.WriteLine("No management type choosen, exiting!!")
                        Console.ResetColor()
                        Exit Sub
                End Select
            Else
                ' Reached for counts such as 1, 2 or 5. The same usage lines as the zero-argument
                ' screen are printed in red, without the version banner.
                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine("Missing some information......")
                Console.WriteLine("ciscopsirt.exe <IPaddress> <username> <password>")
                Console.WriteLine("")
                Console.WriteLine("For debug purpose, add debug as last argument and you will see debug information on the screen.")
                Console.ResetColor()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every action except accesspolicy and the error paths ends by calling ShowFDMMenu again, so
    ''' each menu round adds a stack frame. Choosing Q returns from the current frame, and every
    ''' caller returns right after its recursive call, so the whole chain unwinds and Main ends. The
    ''' Catch block prints the message of an exception in any action, and the session then ends.
    ''' </summary>
    Public Sub ShowFDMMenu(ByVal API As CiscoFTDApiClass)
        ' Each recursive call has its own Try, so an exception thrown while an action runs is
        ' caught by the frame that ran it. That frame then returns normally, and the frames above
        ' it finish their Select blocks and return in turn.
        Try
            Console.WriteLine("")
            Console.ForegroundColor = ConsoleColor.Yellow
            Console.WriteLine("Cisco Firepower FDM Menu")
            Console.ResetColor()
            Console.WriteLine("")
            ' The section headings and commands printed here are display only. The Select below
            ' also accepts report, natrules and q, which are not listed.
            Console.WriteLine("System Information")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("sysinfo      : Show System Information")
            Console.WriteLine("tokeninfo    : check api token")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Dump to Json")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("dump         : Dump All Access Rules to File (JSon)")
            Console.WriteLine("groupdump    : Dump All Network Object Groups to File (JSon)")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("SNMP")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("createsnmp   : List SNMP Configuration")
            Console.WriteLine("listsnmp     : List SNMP Configuration")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("DHCP Configuration")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("listdhcprelay: List DHCP Relay Service")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Network Objects")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("listnetwork  : List Network Objects")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Network Interfaces")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("listinterfaces : List Interfaces")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Deployment")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("pending      : List Pending Changes")
            Console.WriteLine("postdeploy   : Deploy Changes to the Firewall")
            Console.WriteLine("getdeploy    : Get the list og past and running status of deployments")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Logging")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("createsyslog : Create syslog server")
            Console.WriteLine("listsyslog   : List syslog servers")
            Console.WriteLine("updatesyslog : Update syslog servers")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Access Policy")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("accesspolicy : List Access Policy")
            Console.WriteLine("")
            Console.WriteLine("")
            Console.WriteLine("Backup Information")
            Console.WriteLine("----------------------------------------")
            Console.WriteLine("backupnow    : Backup Immediate")
            Console.WriteLine("backuplist   : Show Immediate Backup Job")
            Console.WriteLine("archivedbackuplist: Show Archived Backups on device")
            Console.WriteLine("")
            Console.WriteLine("")
            ' Write keeps the cursor on the same line, so the command is typed right after the
            ' prompt.
            Console.Write("Select Action : ")
            ' Commands must match exactly, including case, so "Sysinfo" falls to Case Else. Case
            ' Else prints a message and does not show the menu again, so the session ends.
            Select Case Console.ReadLine
                ' FDM_checkTokens is called before the expiry values are read from the client, so
                ' the printed times reflect whatever state that call leaves. Nothing it returns is
                ' used here.
                Case "tokeninfo"
                    API.FDM_checkTokens()
                    Console.WriteLine("Token Info")
                    ' The current local time is printed next to the two expiry values so they can
                    ' be compared by eye.
                    Console.WriteLine("Datetime Now: " & DateTime.Now.ToString)
                    Console.WriteLine("Token Expire: " & API.tokenexpire.ToString)
                    Console.WriteLine("RefreshToken Expire: " & API.refreshtokenexpire.ToString)
                    Console.WriteLine("")
                    Console.WriteLine("")
                    ' The same Q/M prompt and Select close almost every action below. Each M or
                    ' other answer starts one more nested ShowFDMMenu call.
                    Console.Write("Choose Q: Quit, M: Menu ")
                    ' At end of input ReadLine returns Nothing, and calling ToString on it throws.
                    ' The Catch then prints it and ends the session. Any answer other than q or Q,
                    ' including an empty line, shows the menu again.
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Fetches the system information once and prints model, serial, platform, software
                ' and patch data from that single object.
                Case "sysinfo"
                    Dim fdmsysteminformation As FDM_SystemInformation
                    ' A Nothing result goes to the Else branch, which prints an error but has no
                    ' Q/M prompt. The frame therefore returns and the session ends.
                    fdmsysteminformation = API.FDM_getSystemInformation
                    If Not IsNothing(fdmsysteminformation) Then
                        Console.WriteLine("")
                        Console.WriteLine("System Information")
                        Console.WriteLine("")
                        Console.WriteLine("Model: " & fdmsysteminformation.modelNumber)
                        Console.WriteLine("Model ID: " & fdmsysteminformation.modelId)
                        Console.WriteLine("serial Number: " & fdmsysteminformation.serialNumber)
                        Console.WriteLine("")
                        Dim pinfo As FDM_platformInfo
                        ' platformInfo may be Nothing, in which case the CPU and memory section is
                        ' left out.
                        If Not IsNothing(fdmsysteminformation.platformInfo) Then
                            pinfo = fdmsysteminformation.platformInfo
                            Console.WriteLine("CPU & Memory")
                            ' The core count and memory values are printed as the API returns
                            ' them, with no unit conversion.
                            Console.WriteLine("Platform CPU Cores: " & pinfo.coreNumber.value.ToString)
                            Console.WriteLine("Platform Memory: " & pinfo.totalMemory.value.ToString)
                            Console.WriteLine("")
                        End If
                        Console.WriteLine("Platform Model: " & fdmsysteminformation.platformModel)
                        Console.WriteLine("")
                        Console.WriteLine("Software Version " & fdmsysteminformation.softwareVersion)
                        Console.WriteLine("")
                        ' Patch history is printed only when it has at least one entry.
                        If fdmsysteminformation.patchHistory.Count > 0 Then
                            Console.WriteLine("Patch History")
                            Console.WriteLine("")
                            For Each info In fdmsysteminformation.patchHistory
                                ' Each patch history entry is printed as is, one per line.
                                Console.WriteLine("Patch Version: " & info)
                            Next
                            Console.WriteLine("")
                        End If
                        Console.WriteLine("")
                        Console.Write("Choose Q: Quit, M: Menu ")
                        Select Case Console.ReadLine.ToString
                            Case "q", "Q" 'Quit
                                Exit Sub
                            Case "m", "M"
                                ShowFDMMenu(API)
                            Case Else
                                ShowFDMMenu(API)
                        End Select
                    Else
                        Console.WriteLine("")
                        Console.WriteLine("Error: Could not get System Information")
                        Console.WriteLine("")
                    End If
                ' Not listed in the menu. It calls three client methods with a fixed object id and
                ' does not use their return values, so any output comes from inside the client.
                Case "report"
                    API.FDM_getNetworkObjectById("97e6cf55-e1b8-11eb-8aa2-c10996fc1101")
                    API.FDM_getAPIVersion()

                    API.FDM_getSystemInformation()

                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Builds an SNMP v2 host in steps: community, then interface, then manager address
                ' object. It sends the assembled object in one add call.
                Case "createsnmp"
                    Console.WriteLine("")
                    Console.WriteLine("SNMP v2 Host Creation")
                    Console.Write("Select SNMP Community : ")
                    Dim _community As String = Console.ReadLine
                    ' An empty or Nothing community returns before any API call. There is no Q/M
                    ' prompt on this path, so the session ends.
                    If String.IsNullOrEmpty(_community) Then
                        Console.WriteLine("")
                        Console.WriteLine("No Community name added, exiting.....")
                        Console.WriteLine("")
                        Exit Sub
                    End If
                    ' The v2 security configuration holds only the community entered above.
                    Dim snmpsecurity As New FDM_SNMPv2SecurityConfiguration
                    snmpsecurity.community = _community
                    Dim snmphost As New FDM_SNMPHost
                    ' The host's name and its community are set from the same text, so one input
                    ' fills both.
                    snmphost.name = _community
                    ' 162 is the standard UDP port for SNMP traps.
                    snmphost.udpPort = 162
                    ' Polling is switched on. trapEnabled is not set on this object.
                    snmphost.pollEnabled = True
                    snmphost.securityConfiguration = snmpsecurity
                    ' The interface list is fetched fresh each time this action runs, so the
                    ' numbering matches the device's current list.
                    Dim physicalinterfacelist As FDM_PhysicalInterfaceList = API.FDM_getPhysicalInterfaceList
                    For i = 0 To physicalinterfacelist.items.Count - 1
                        ' Interfaces without a name are still listed, as <No Name>, so the
                        ' numbering stays aligned with the item indexes.
                        If Not String.IsNullOrEmpty(physicalinterfacelist.items(i).name) Then
                            ' linkState is printed through ToString next to each interface so the
                            ' user can see which links are up before choosing.
                            Console.WriteLine(i + 1 & " : " & physicalinterfacelist.items(i).name & " " & physicalinterfacelist.items(i).linkState.ToString)
                        Else
                            Console.WriteLine(i + 1 & " : " & "<No Name>" & " " & physicalinterfacelist.items(i).linkState.ToString)
                        End If
                    Next
                    Console.WriteLine("")
                    ' The same _sel variable is reused for both numbered choices in this action.
                    Dim _sel As String = ""
                    Dim selectedinterface As FDM_PhysicalInterface
                    Console.Write("Select Network Interface : ")
                    _sel = Console.ReadLine
                    If Not String.IsNullOrEmpty(_sel) Then
                        ' Choices are shown 1-based, so an answer of 3 picks items(2). Text that
                        ' is not a number makes CDbl throw, and a number outside the list makes
                        ' the indexer throw. Either way the Catch prints it and ends the session.
                        selectedinterface = physicalinterfacelist.items(CDbl(_sel) - 1)
                        ' This check only catches an entry that is itself Nothing. A bad index has
                        ' already thrown before this line.
                        If IsNothing(selectedinterface) Then
                            Console.WriteLine("Failed to retrieve Physical Network Interface")
                        End If
                    End If
                    ' Filters are passed as strings in an ArrayList to FDM_getNetworkObjectsList.
                    Dim filterlist As New ArrayList
                    ' This filter limits the list to host objects, so the manager address picked
                    ' below is a single host.
                    filterlist.Add("subtype:HOST")
                    Dim fdmnetworklist As FDM_NetworkObjectlist = API.FDM_getNetworkObjectsList(filterlist)
                    For i = 0 To fdmnetworklist.items.Count - 1
                        ' Each host object is shown with its name and value, numbered from 1 to
                        ' match the choice read below.
                        Console.WriteLine(i + 1 & " : " & fdmnetworklist.items(i).name & " " & fdmnetworklist.items(i).value)
                    Next
                    Console.WriteLine("")
                    Console.Write("Select Network Object : ")
                    _sel = Console.ReadLine
                    Dim _selectedmanager As FDM_NetworkObject
                    If Not String.IsNullOrEmpty(_sel) Then
                        ' The Double index is converted to Integer by rounding. An answer of 2.6
                        ' gives 1.6, which rounds to 2 and picks the third object.
                        _selectedmanager = fdmnetworklist.items(CDbl(_sel) - 1)
                        If IsNothing(_selectedmanager) Then
                            Console.WriteLine("Could not retrieve Network Object")
                        End If
                    End If
                    ' If either prompt was answered with an empty line, the matching local was
                    ' never assigned and holds Nothing. That Nothing is what is placed on the host
                    ' object.
                    snmphost.managerAddress = _selectedmanager
                    snmphost.interface = selectedinterface
                    Dim result As ActionResult
                    ' The complete host object goes to FDM_addSNMPHost. A Nothing result prints no
                    ' message at all before the Q/M prompt.
                    result = API.FDM_addSNMPHost(snmphost)
                    If Not IsNothing(result) Then
                        If result.Status = True Then
                            Console.WriteLine("Added SNMP Host Successfully")
                        Else
                            Console.WriteLine("Error: " & result.StatusText)
                        End If
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Collects the rules of every access policy into one list and writes them as a
                ' single JSON array to accessrules.json in the application directory.
                Case "dump"
                    Dim accessrules As New List(Of FDM_AccessRule)
                    ' One rules request is made per policy. The combined list keeps policy order
                    ' first and rule order within each policy.
                    For Each policy In API.FDM_getAccessPolicies.items
                        accessrules.AddRange(API.FDM_getAllAccessRulesByAccessPolicyId(policy.id).items)
                    Next
                    Dim dumpfile As String = IO.Path.Combine(Apppath, "accessrules.json")
                    ' WriteAllText replaces any existing accessrules.json. Indented formatting
                    ' puts each property on its own line.
                    IO.File.WriteAllText(dumpfile, JsonConvert.SerializeObject(accessrules, Formatting.Indented))
                    Console.WriteLine("Access Rules written to " & dumpfile)
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "groupdump"
                    Dim groupfile As String = IO.Path.Combine(Apppath, "networkgroups.json")
                    ' Only the items collection is serialized, not the list wrapper, so the file
                    ' holds a plain JSON array. An existing networkgroups.json is replaced.
                    IO.File.WriteAllText(groupfile, JsonConvert.SerializeObject(API.FDM_getNetworkObjectGroups.items, Formatting.Indented))
                    Console.WriteLine("Network Object Groups written to " & groupfile)
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Prints two separate lists: the SNMP host bindings first, then the SNMP server
                ' settings.
                Case "listsnmp"
                    Dim fdmsnmplist As FDM_SNMPHostlist = API.FDM_getSNMPHostList
                    Dim fdmsnmpserver As FDM_SNMPServerList
                    If Not IsNothing(fdmsnmplist) Then
                        Console.WriteLine("SNMP Server Bindings")
                        Console.WriteLine("")
                        ' For each host it prints name, port, poll and trap state, the manager
                        ' address and the interface name, then a blank line.
                        For Each item In fdmsnmplist.items
                            Console.WriteLine("Name: " & item.name)
                            Console.WriteLine("Port: " & item.udpPort)
                            Console.WriteLine("")
                            If item.pollEnabled = True Then
                                Console.WriteLine("Poll Enabled")
                            Else
                                Console.WriteLine("Poll Disabled")
                            End If
                            If item.trapEnabled = True Then
                                Console.WriteLine("Trap Enabled")
                            Else
                                Console.WriteLine("Trap Disabled")
                            End If
                            Console.WriteLine("")
                            Console.WriteLine("Manager Address")
                            ' The binding's managerAddress is used only for its id. The full
                            ' object is fetched so its name and value can be printed.
                            If Not IsNothing(item.managerAddress) Then
                                ' This makes one extra API call per SNMP host to print the
                                ' manager's name and value.
                                Dim snmpmanager As FDM_NetworkObject = API.FDM_getNetworkObjectById(item.managerAddress.id)
                                If Not IsNothing(snmpmanager) Then
                                    Console.WriteLine("  Name: " & snmpmanager.name & " IP: " & snmpmanager.value)
                                End If
                            End If
                            ' The binding's interface name is read directly from the host object,
                            ' with no extra request.
                            Console.WriteLine("Network Interface: " & item.interface.name)
                            Console.WriteLine("")
                        Next
                        Console.WriteLine("")
                    End If

                    ' This list is fetched whether or not the host list above was returned.
                    fdmsnmpserver = API.FDM_getSNMPServerList
                    If Not IsNothing(fdmsnmpserver) Then
                        Console.WriteLine("SNMP Settings")
                        For Each item In fdmsnmpserver.items
                            ' Each server setting prints its name, community, listen port and
                            ' enabled flag on one line, with the community shown as stored.
                            Console.WriteLine("Name:" & item.name & " Community:" & item.community & " Listen Port: " & item.listenPort & " Enabled:" & item.enabled)
                        Next

                    Else
                        ' This message appears only when the list itself is Nothing. An empty list
                        ' prints the heading and no entries.
                        Console.WriteLine("No SNMP Servers on device")
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Every answer is kept as a string and copied onto the new object without parsing,
                ' so the port and protocol are sent as typed.
                Case "createsyslog"
                    Dim _syslogIP, _syslogPort, _syslogname, _syslogProtocol As String
                    _syslogIP = ""
                    _syslogPort = ""
                    _syslogname = ""
                    _syslogProtocol = ""
                    Dim newsyslog As New FDM_Syslogserver
                    Console.WriteLine("Create Syslogserver")
                    Console.WriteLine("")
                    Console.Write("Enter Syslog Server IP: ")
                    ' The IP address is taken as typed. No format check is made before it is sent.
                    _syslogIP = Console.ReadLine
                    Console.WriteLine("")
                    Console.Write("Enter Syslog Port: ")
                    _syslogPort = Console.ReadLine
                    Console.WriteLine("")
                    ' Unlike createsnmp, interfaces without a name are printed with a blank name
                    ' rather than a placeholder.
                    Dim physicalinterfacelist As FDM_PhysicalInterfaceList = API.FDM_getPhysicalInterfaceList
                    ' Numbering is 1-based, matching the choice read below.
                    For i = 0 To physicalinterfacelist.items.Count - 1
                        Console.WriteLine(i + 1 & " : " & physicalinterfacelist.items(i).name & " " & physicalinterfacelist.items(i).linkState.ToString)
                    Next
                    Console.WriteLine("")
                    Dim _sel As String = ""
                    Dim selectedinterface As FDM_PhysicalInterface
                    Console.WriteLine("Select Network Interface : ")
                    _sel = Console.ReadLine
                    If Not String.IsNullOrEmpty(_sel) Then
                        ' Same 1-based mapping as the list above. An answer of 2 picks items(1).
                        selectedinterface = physicalinterfacelist.items(CDbl(_sel) - 1)
                        If IsNothing(selectedinterface) Then
                            Console.WriteLine("Failed to retrieve Physical Network Interface")
                        End If
                    End If
                    Console.Write("Enter syslog server name: ")
                    _syslogname = Console.ReadLine
                    Console.Write("Enter syslog server protocol (TCP or UDP): ")
                    ' The prompt suggests TCP or UDP, but any text, including an empty line, is
                    ' passed on as the protocol.
                    _syslogProtocol = Console.ReadLine
                    newsyslog.deviceInterface = selectedinterface
                    newsyslog.protocol = _syslogProtocol
                    newsyslog.host = _syslogIP
                    newsyslog.port = _syslogPort
                    ' Set to False alongside the chosen deviceInterface, so the request names a
                    ' specific interface.
                    newsyslog.useManagmentInterface = False
                    newsyslog.name = _syslogname
                    ' The client returns an ActionResult. The three branches below cover success,
                    ' failure with a message, and a Nothing result.
                    Dim FDMActionResult As ActionResult = API.FDM_addSyslogServer(newsyslog)
                    If Not IsNothing(FDMActionResult) Then
                        If FDMActionResult.Status = True Then
                            ' On success the StatusText is appended to the confirmation.
                            Console.WriteLine("Syslog server Succesfully created " & FDMActionResult.StatusText)
                        Else
                            Console.WriteLine("Error: " & FDMActionResult.StatusText)
                        End If
                    Else
                        Console.WriteLine("Failes to create Syslogserver")
                    End If

                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Read-only listing. A Nothing list skips straight to the Q/M prompt without any
                ' message.
                Case "listsyslog"
                    Dim syslogserverlist As FDM_SyslogServerlist = API.FDM_getSyslogserversAsList
                    If Not IsNothing(syslogserverlist) Then
                        Console.WriteLine("")
                        Console.ForegroundColor = ConsoleColor.DarkYellow
                        Console.WriteLine("Configured Syslogservers")
                        Console.ResetColor()
                        Console.WriteLine("")
                        If syslogserverlist.items.Count > 0 Then
                            ' Each line shows name, host, protocol/port and the interface name
                            ' with its hardware name.
                            For Each server In syslogserverlist.items
                                ' Each line reads deviceInterface.name and hardwareName from the
                                ' nested interface object of each server.
                                Console.WriteLine("Syslog Server : '" & server.name & "' - " & server.host & " - " & server.protocol & "/" & server.port & " Interface : " & server.deviceInterface.name & " (" & server.deviceInterface.hardwareName & ")")
                            Next
                        Else
                            Console.WriteLine("0 Syslog servers found")
                        End If
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Lists the syslog servers, lets the user pick one by number, then edits its name,
                ' IP and port and sends the whole object back in one update call.
                Case "updatesyslog"
                    Dim syslogserverlist As FDM_SyslogServerlist = API.FDM_getSyslogserversAsList
                    If Not IsNothing(syslogserverlist) Then
                        Console.WriteLine("")
                        Console.ForegroundColor = ConsoleColor.DarkYellow
                        Console.WriteLine("Configured Syslogservers")
                        Console.ResetColor()
                        Console.WriteLine("")
                        If syslogserverlist.items.Count > 0 Then
                            ' The printed numbers start at 1 and are the choices used for the
                            ' selection below.
                            For i = 0 To syslogserverlist.items.Count - 1
                                Console.WriteLine(i + 1 & " Syslog Server : '" & syslogserverlist.items(i).name & "' - " & syslogserverlist.items(i).host & " - " & syslogserverlist.items(i).protocol & "/" & syslogserverlist.items(i).port & " Interface : " & syslogserverlist.items(i).deviceInterface.name & " (" & syslogserverlist.items(i).deviceInterface.hardwareName & ")")
                            Next
                        Else
                            Console.WriteLine("0 Syslog servers found")
                        End If
                    End If
                    ' The selection prompt is shown only when the list exists and has entries.
                    ' With no servers the action goes straight to the Q/M prompt.
                    If Not IsNothing(syslogserverlist) Then
                        If syslogserverlist.items.Count > 0 Then
                            Console.WriteLine("")
                            Console.Write("Choose Syslog Server to update")
                            Dim selserver As String
                            selserver = Console.ReadLine
                            If Not String.IsNullOrEmpty(selserver) Then
                                ' Same 1-based choice as the list above. An answer of 1 picks
                                ' items(0).
                                Dim newsyslogserver As FDM_Syslogserver = syslogserverlist.items(CDbl(selserver) - 1)
                                If IsNothing(newsyslogserver) Then
                                    Console.WriteLine("Failed to retrieve Syslogserver")
                                Else
                                    Console.WriteLine("")
                                    Console.WriteLine("Name: " & newsyslogserver.name)
                                    Console.WriteLine("IP Address: " & newsyslogserver.host)
                                    Console.WriteLine("Port: " & newsyslogserver.port)
                                    Console.WriteLine("")
                                    Dim _newname As String
                                    Dim _newip, _newport As String
                                    Console.Write("Write new Syslog Name: ")
                                    _newname = Console.ReadLine
                                    Console.Write("Write New IP AddressOf: ")
                                    _newip = Console.ReadLine
                                    Console.Write("Write New syslog Port: ")
                                    _newport = Console.ReadLine
                                    ' Only host, port and name are replaced. All other fields keep
                                    ' the values from the list fetched above, so the update sends
                                    ' the existing object with these three changed. An empty
                                    ' answer writes an empty value rather than keeping the old
                                    ' one.
                                    newsyslogserver.host = _newip
                                    newsyslogserver.port = _newport
                                    newsyslogserver.name = _newname
                                    ' Only a failed update is reported. A successful update prints
                                    ' nothing before the Q/M prompt.
                                    Dim _rspobject = API.FDM_updateSyslogServer(newsyslogserver)
                                    If _rspobject.Status = False Then Console.WriteLine("Error: " & _rspobject.StatusText)
                                End If
                            End If
                        End If
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Lists every network object the API returns, with its name, value and subtype.
                Case "listnetwork"
                    Console.WriteLine("")
                    Console.WriteLine("Filter Example")
                    Console.WriteLine("")
                    ' An empty filter list is passed here, unlike the subtype:HOST filter used
                    ' when creating an SNMP host.
                    Dim filter As New ArrayList
                    Dim fdmnetworkobjects As FDM_NetworkObjectlist = API.FDM_getNetworkObjectsList(filter)
                    ' Both the list and its items collection are checked, so a response without
                    ' items prints nothing.
                    If Not IsNothing(fdmnetworkobjects) Then
                        If Not IsNothing(fdmnetworkobjects.items) Then
                            Console.WriteLine("")
                            ' The count is printed before the entries, so the total is visible
                            ' even for long lists.
                            Console.WriteLine("Network Objects: " & fdmnetworkobjects.items.Count)
                            Console.WriteLine("")
                            For Each obj In fdmnetworkobjects.items
                                ' System-defined objects get a dark yellow marker so they stand
                                ' out from user-created ones.
                                If obj.isSystemDefined = True Then
                                    Console.Write(obj.name & " " & obj.value.ToString & " " & obj.subType.ToString)
                                    Console.ForegroundColor = ConsoleColor.DarkYellow
                                    Console.WriteLine(" System Defined")
                                    Console.ResetColor()
                                Else
                                    Console.WriteLine(obj.name & " " & obj.value.ToString & " " & obj.subType.ToString)
                                End If
                            Next
                        End If
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Walks each relay service, then its servers and its agents, indenting the nested
                ' lines under the service name.
                Case "listdhcprelay"
                    Dim dhcplist As FDM_DHCPRelayServiceslist = API.FDM_getDHCPRelayService()
                    ' Prints the number of relay services before listing them.
                    Console.WriteLine("DHCP Relay Services: " & dhcplist.items.Count)
                    For Each service In dhcplist.items
                        Console.WriteLine("Name: " & service.name)
                        For Each server In service.servers
                            ' Each server entry prints the name of its server object and the name
                            ' of the interface it uses.
                            Console.WriteLine("   Server: " & server.server.name & " Interface: " & server.Interface.name)
                        Next
                        For Each agent In service.agents
                            ' enableipv4Relay is printed as True or False for each agent
                            ' interface.
                            Console.WriteLine("   Agent Interface: " & agent.Interface.name & " IPv4 Relay: " & agent.enableipv4Relay)
                        Next
                    Next
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "createdhcpserver", "createdhcprelay"
                ' Prints each deployment on the device with its state and its queued, start and
                ' end times, followed by any status messages.
                Case "getdeploy"
                    Dim deployments As FDM_DeploymentList = API.FDM_getDeploy
                    If Not IsNothing(deployments) Then
                        If deployments.items.Count > 0 Then
                            For Each item In deployments.items
                                ' The state and times are joined using VB's default string
                                ' conversion of each value.
                                Console.WriteLine(item.name & " " & item.state & " Queued: " & item.queuedTime & " Started: " & item.startTime & " Ended: " & item.endTime)
                                ' Status messages that are empty or only whitespace are left out.
                                If Not String.IsNullOrWhiteSpace(item.statusMessage) Then
                                    Console.WriteLine("   Status Message: " & item.statusMessage)
                                End If
                                ' Per-task messages print on indented lines as timestamp, task
                                ' name and message.
                                If item.deploymentStatusMessages.Count > 0 Then
                                    For Each message In item.deploymentStatusMessages
                                        Console.WriteLine("    " & message.timestamp & " " & message.taskName & " " & message.message)
                                    Next
                                End If
                            Next
                        Else
                            ' Shown for an empty list. A Nothing list prints neither this line nor
                            ' any deployment.
                            Console.WriteLine("No deployments running")
                        End If
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "postdeploy"
                    Console.WriteLine("")
                    Console.WriteLine("Deploying changes to the Firewall")
                    Console.WriteLine("")
                    ' No result is read here, so this action prints no success or failure of its
                    ' own. Use getdeploy to follow the deployment.
                    API.FDM_postDeploy()
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "pending"
                    Dim pendingchangelist As FDM_PendingChangeList = API.FDM_getPendingChanges
                    If Not IsNothing(pendingchangelist) Then
                        If pendingchangelist.items.Count > 0 Then
                            Console.WriteLine("")
                            Console.WriteLine("Pending Deployments " & pendingchangelist.items.Count)
                            Console.WriteLine("")
                            ' The count properties of each change are read directly. For example,
                            ' 2 updated values and 1 added value print as Updated 2 Added 1.
                            For Each change In pendingchangelist.items
                                ' The final number, which has no label, is the count of deleted
                                ' values.
                                Console.WriteLine("Pending : " & change.entityName & " " & change.entityType & " Updated " & change.valuesUpdated.Count & " Added " & change.valuesAdded.Count & " RefAdded " & change.referencesAdded.Count & " " & change.valuesDeleted.Count)
                            Next
                        Else
                            Console.WriteLine("Pending Deployment List is Emtpy")
                        End If
                    Else
                        ' Distinguishes a Nothing response from an empty pending list, which has
                        ' its own message above.
                        Console.WriteLine("Pending Deployment List is Failed Nothing")
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' For each access policy, fetches its rules, numbers them and passes the policy
                ' and its numbered rules to FDM_CreateAccessRuleReport.
                Case "accesspolicy"
                    Dim accesspolicies As FDM_AccessPolicyList = API.FDM_getAccessPolicies
                    If Not IsNothing(accesspolicies) Then
                        For Each policy In accesspolicies.items
                            ' Nothing entries in the policy list are skipped, and the remaining
                            ' policies are still reported.
                            If Not IsNothing(policy) Then
                                Dim accessrulelist As FDM_AccessRulesList = API.FDM_getAllAccessRulesByAccessPolicyId(policy.id)
                                If Not IsNothing(accessrulelist) Then
                                    ' Rules are numbered 1..n in the order the API returned them,
                                    ' restarting for each policy. For example, three rules in a
                                    ' policy are numbered 1, 2, 3. The report can then show each
                                    ' rule's position.
                                    Dim _rulenr As Integer = 0
                                    For i = 0 To accessrulelist.items.Count - 1
                                        If Not IsNothing(accessrulelist) Then
                                            _rulenr += 1
                                            ' RuleNr is written onto the fetched rule objects
                                            ' themselves, so the report receives the numbered list
                                            ' without a copy.
                                            accessrulelist.items(i).RuleNr = _rulenr
                                        End If
                                    Next
                                    Console.WriteLine("")
                                    ' This action has no Q/M prompt, so after the reports are
                                    ' printed ShowFDMMenu returns and the program ends.
                                    API.FDM_CreateAccessRuleReport(policy, accessrulelist)
                                End If
                            End If
                        Next
                    End If
                ' Prints the physical interfaces sorted by hardware name. Under each one it lists
                ' its subinterfaces, then the interface's own name, state, id and IPv4 data.
                Case "listinterfaces"
                    Dim fdm_physicalinterfaces As FDM_PhysicalInterfaceList = API.FDM_getPhysicalInterfaceList
                    Dim interfaceList As New FDM_PhysicalInterfaceList
                    If Not IsNothing(fdm_physicalinterfaces) Then
                        ' OrderBy is stable and places interfaces with a Nothing hardwareName
                        ' first. Those interfaces still reach the name block below.
                        fdm_physicalinterfaces.items = fdm_physicalinterfaces.items.OrderBy(Function(i) i.hardwareName).ToList
                        For Each item In fdm_physicalinterfaces.items
                            ' Subinterfaces are looked up only for interfaces with a hardware
                            ' name, using the parent interface's id.
                            If Not String.IsNullOrEmpty(item.hardwareName) Then
                                Console.WriteLine("HardwareName:" & item.hardwareName & " " & item.linkState)
                                ' One API call is made per physical interface to fetch the
                                ' subinterfaces that belong to it.
                                Dim subinterfaces As FDM_SubinterfaceList = API.FDM_getSubInterfaceList(item.id)
                                ' A Nothing or empty subinterface list adds no lines under the
                                ' parent.
                                If Not IsNothing(subinterfaces) Then
                                    If subinterfaces.items.Count > 0 Then
                                        Console.WriteLine("")
                                        For Each [sub] In subinterfaces.items
                                            Console.WriteLine("     HW Name: " & [sub].hardwareName)
                                            Console.WriteLine("     Name: " & [sub].name)
                                            Console.WriteLine("     SubIf: " & [sub].subIntfId)
                                            Console.WriteLine("     Vlan: " & [sub].vlanId)
                                            ' Subinterface address lines appear only when the
                                            ' subinterface has IPv4 data.
                                            If Not IsNothing([sub].ipv4) Then
                                                Console.WriteLine("      IP: " & [sub].ipv4.ipAddress.ipAddress)
                                                Console.WriteLine("      Mask: " & [sub].ipv4.ipAddress.netmask)
                                                Console.WriteLine("      Standby IP: " & [sub].ipv4.ipAddress.standbyIpAddress)
                                            End If
                                            Console.WriteLine("")
                                        Next
                                    End If
                                End If

                            End If
                            ' This block is independent of the hardwareName block above. An
                            ' interface with both values prints both sections.
                            If Not String.IsNullOrEmpty(item.name) Then
                                ' This line also prints the interface's id, which the subinterface
                                ' lookup above uses.
                                Console.WriteLine("      Name: " & item.name & " State: " & item.linkState & " " & item.id)
                                If Not IsNothing(item.ipv4) Then
                                    ' Both the ipv4 block and its address are checked before the
                                    ' three address lines are printed.
                                    If Not IsNothing(item.ipv4.ipAddress) Then
                                        Console.WriteLine("       IP Address " & item.ipv4.ipAddress.ipAddress)
                                        Console.WriteLine("       Netmask " & item.ipv4.ipAddress.netmask)
                                        Console.WriteLine("       IP Standby Address " & item.ipv4.ipAddress.standbyIpAddress)
                                    End If
                                End If
                                interfaceList.items.Add(item)
                            End If
                        Next
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Starts an immediate backup on the device using a name the user types. Its
                ' progress can then be seen with backuplist.
                Case "backupnow"
                    Console.WriteLine("")
                    Console.WriteLine("Backup Cisco FDM to Local Storage")
                    Console.WriteLine("")
                    Console.WriteLine("Define a name for the backup")
                    ' IsNullOrEmpty below treats a Nothing answer at end of input the same as an
                    ' empty name.
                    Dim _backupname As String = Console.ReadLine
                    ' An empty name skips the API call altogether.
                    If Not String.IsNullOrEmpty(_backupname) Then
                        Dim fdmbackup As New FDM_Backup
                        fdmbackup.name = _backupname
                        fdmbackup.description = _backupname
                        ' IMMEDIATE starts the backup now rather than on a schedule. The
                        ' description repeats the name.
                        fdmbackup.scheduleType = "IMMEDIATE"
                        ' Status True is reported as the backup having started. The result does
                        ' not show the job's completion.
                        Dim backupresult As ActionResult = API.FDM_BackupImmediate(fdmbackup)
                        If Not IsNothing(backupresult) Then
                            If backupresult.Status = True Then
                                Console.WriteLine("Backup started succesfully!")
                            Else
                                ' vbCrLf puts the StatusText from the client on its own line under
                                ' the failure message.
                                Console.WriteLine("Backup failed to start, : " & vbCrLf & backupresult.StatusText)
                            End If

                        Else
                            Console.WriteLine("Backup Failed")
                        End If

                    Else
                        Console.WriteLine("Backupname not defined")
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "backuplist"
                    Console.WriteLine("")
                    Console.WriteLine("List running Backup Cisco FDM to Local Storage")
                    Console.WriteLine("")
                    ' Each immediate backup job prints its name, the user who started it, the IP
                    ' it came from and its schedule type.
                    Dim fdmbackupList As FDM_Backuplist = API.FDM_getBackupImmediateList
                    If Not IsNothing(fdmbackupList) Then
                        For Each backup In fdmbackupList.items
                            Console.WriteLine("Backup : " & backup.name & " Initiated by " & backup.user & " From IP: " & backup.ipAddress & " " & backup.scheduleType)
                        Next
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                Case "archivedbackuplist"
                    Console.WriteLine("")
                    Console.WriteLine("Cisco FDM List Archived Backups from Local Storage")
                    Console.WriteLine("")
                    ' Each archived backup prints its name, the user and the file size as the API
                    ' returns it, with no unit conversion.
                    Dim fdmarchivedbackupList As FDM_ArchivedBackuplist = API.FDM_getArchivedBackupList
                    If Not IsNothing(fdmarchivedbackupList) Then
                        For Each backup In fdmarchivedbackupList.items
                            Console.WriteLine("Backup : " & backup.name & " Initiated by " & backup.user & " File Size: " & backup.fileSize)
                        Next
                    End If
                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' Not listed in the menu. It lists the object NAT rules of one named container.
                Case "natrules"
                    Console.WriteLine("")
                    Console.WriteLine("Cisco FDM List NAT Rules")
                    Console.WriteLine("")

                    Dim fdmnatcontainers As FDM_NATRuleContainerList = API.FDM_getObjectNATRuleContainers
                    ' Only the container with exactly this name, compared case-sensitively, is
                    ' listed. NAT rules in any other container are skipped.
                    Dim findnatrulelist As String = "NGFW-Auto-NAT-Policy"
                    For Each container In fdmnatcontainers.items
                        If container.Name = findnatrulelist Then
                            ' The container's ID is used to fetch its object NAT rules. Each rule
                            ' prints one line.
                            Dim objectnatrulelist As FDM_objectNatRuleList = API.FDM_getobjectNATRules(container.ID)
                            For Each nat In objectnatrulelist.items
                                ' The output has four variants. When the translated network is the
                                ' interface, no translated network name is printed. STATIC rules
                                ' also print the original and translated ports.
                                If nat.interfaceInTranslatedNetwork = True Then
                                    'No Translated Network with Interface
                                    If nat.natType = "STATIC" Then
                                        'With Translated Port
                                        Console.WriteLine("Name " & nat.Name & " Type " & nat.natType & " Src Interface " & nat.sourceInterface.name & " Original Network " & nat.originalNetwork.name & " Src Port " & nat.originalPort.name & " Dst Interface " & nat.destinationInterface.name & " Interface Translated Port " & nat.translatedPort.name)
                                    Else
                                        'Without Translated Port
                                        Console.WriteLine("Name " & nat.Name & " Type " & nat.natType & " Src Interface " & nat.sourceInterface.name & " Original Network " & nat.originalNetwork.name & " Dst Interface " & nat.destinationInterface.name & " Interface")
                                    End If
                                Else
                                    ' When the translated network is not the interface, its name
                                    ' is printed without a label after the destination interface
                                    ' name.
                                    If nat.natType = "STATIC" Then
                                        'With Translated Port
                                        Console.WriteLine("Name " & nat.Name & " Type " & nat.natType & " Src Interface " & nat.sourceInterface.name & " Original Network " & nat.originalNetwork.name & " Src Port " & nat.originalPort.name & " Dst Interface " & nat.destinationInterface.name & " " & nat.translatedNetwork.name & " Translated Port " & nat.translatedPort.name)
                                    Else
                                        'Without Translated Port
                                        Console.WriteLine("Name " & nat.Name & " Type " & nat.natType & " Src Interface " & nat.sourceInterface.name & " Original Network " & nat.originalNetwork.name & " Dst Interface " & nat.destinationInterface.name & " " & nat.translatedNetwork.name)
                                    End If

                                End If

                            Next
                        End If
                    Next

                    Console.WriteLine("")
                    Console.Write("Choose Q: Quit, M: Menu ")
                    Select Case Console.ReadLine.ToString
                        Case "q", "Q" 'Quit
                            Exit Sub
                        Case "m", "M"
                            ShowFDMMenu(API)
                        Case Else
                            ShowFDMMenu(API)
                    End Select
                ' q or Q at the main menu returns from this frame and ends the session.
                Case "q", "Q"
                    Exit Sub
                Case Else
                    ' The menu is not shown again after this message.
                    Console.WriteLine("No menu items choosen")
            End Select
        Catch ex As Exception
            ' Only the exception message is printed. This frame then returns normally, so the
            ' frames above it never see the exception.
            Console.WriteLine("Error: " & ex.Message)
        End Try
    End Sub

End Module
