' Main window of the tool. On its first timer tick it connects to the server through two HSCF TCP
' clients and hands the server proxy to the compiled VB and C# script assemblies. It then keeps
' the form alive in its own DoEvents loop until the connection drops or shutdown is requested.
' Script discovery parses each .vb and .cs file in the script folders with Roslyn, filling the
' shared Scripts table (keyed "Class.Method") and the Exports table (class body lines); reflection
' on the compiled script assemblies then attaches each entry's runtime type. The file, class and
' method combo boxes cascade through their SelectedIndexChanged handlers from Scripts, and the run
' button or AutoScriptEvent shapes the parameter text and calls RunScript, which creates the type
' and invokes the method by reflection. Per-method parameter text, last selections, window
' position and option checkboxes persist in My.Settings, and MyLog writes each step to the
' collapsible log list.
Imports HomeSeerAPI
Imports System.Threading
Imports System.Diagnostics
Imports System.Reflection
Imports HSCF.Communication.ScsServices.Client
Imports HSCF.Communication.ScsServices.Service
Imports System.Linq
Imports System.Collections.Generic
Imports System.Xml
Imports System.Resources
Imports System.IO
Imports System.Configuration
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.CSharp
Imports Microsoft.CodeAnalysis.VisualBasic

''' <summary>
''' Handlers here share the module-level values hs, callback, Scripts, Exports, ProjectFiles and
''' StartupComplete; handlers that read Scripts or hs rely on tmrStartup_Tick having filled them
''' first.
''' </summary>
Public Class belviTix
    ''' <summary>
    ''' Declared WithEvents so client_Disconnected runs when the server link drops; its
    ''' CommunicationState also drives the main wait loop in tmrStartup_Tick.
    ''' </summary>
    Public WithEvents client As IScsServiceClient(Of IHSApplication)

    ''' <summary>
    ''' Second connection to the same host and port, typed for the callback API; it is connected,
    ''' disconnected and disposed alongside client.
    ''' </summary>
    Private WithEvents clientCallback As IScsServiceClient(Of IAppCallbackAPI)
    ''' <summary>
    ''' Proxy taken from client.ServiceProxy once connected, then copied into hs for the rest of the
    ''' code.
    ''' </summary>
    Private host As IHSApplication
    ''' <summary>
    ''' Object handed to both HSCF clients to receive calls from the server; it gets a
    ''' back-reference to this form through MainForm.
    ''' </summary>
    Public plugin As HSPI

    Friend FreezeEvents As Boolean = False
    Friend FreezeLog As Boolean = False

    ''' <summary>
    ''' When True, MyLog only appends to the list and skips the auto-scroll and the console echo.
    ''' </summary>
    Friend ScriptingLog As Boolean = False
    Friend ScriptTable As ArrayList
    ''' <summary>
    ''' Notepad process started by btnDebugLogs_Click, kept so a later click can close it before
    ''' opening a fresh one.
    ''' </summary>
    Friend DebugLogProccess As Process

    Friend LogRecordReceived As Boolean = False

    ''' <summary>
    ''' Only starts the timer, so the real startup in tmrStartup_Tick begins after the form is shown
    ''' and the message loop is running.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Util.StartupComplete = False
        tmrStartup.Start()
    End Sub

    ''' <summary>
    ''' Setting bShutDown ends the wait loop in tmrStartup_Tick, which then runs the disconnect and
    ''' close sequence.
    ''' </summary>
    Private Sub client_Disconnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles client.Disconnected
        HSPI.bShutDown = True
        Console.WriteLine("client_Disconnected:  belviTix has been disconnected from HS3")
    End Sub

    ''' <summary>
    ''' Blocks the UI thread for the given number of seconds without pumping messages, so the form
    ''' does not repaint meanwhile.
    ''' </summary>
    Private Sub Wait(ByVal secs As Integer)
        System.Threading.Thread.Sleep(secs * 1000)
    End Sub

    ''' <summary>
    ''' The whole application lifetime runs inside this one tick: settings upgrade, UI setup,
    ''' connection with retry, script discovery, then a 10 ms DoEvents loop that lasts until the
    ''' link drops or bShutDown is set, followed by disconnect, disposal and Me.Close. The Return
    ''' after a failed connection leaves the form open with no server link.
    ''' </summary>
    Private Sub tmrStartup_Tick(sender As Object, e As EventArgs) Handles tmrStartup.Tick
        Dim vbInit As VBscripts.VBinit = New VBscripts.VBinit

        ' Stopped first because the DoEvents loops below keep pumping messages; a running timer
        ' would raise this handler again while it is still executing.
        tmrStartup.Stop()
        MyLog("belviTix Starting")

        ' UpgradeSettings is True only in a fresh settings file, so Upgrade copies the previous
        ' version's user settings once; clearing and saving the flag stops that from repeating on
        ' later runs.
        If My.Settings.UpgradeSettings Then
            My.Settings.Upgrade()
            My.Settings.UpgradeSettings = False
            My.Settings.Save()
            MyLog("New Version Detected.  Settings copied from prior version.")
        End If

        ' StartupComplete is still False here, so the CheckedChanged handler does not write this
        ' value straight back to settings.
        chkUseHsEventsForLog.Checked = My.Settings.UseTenHsEvents

        ' The log list is laid over the selection area and enlarged so startup messages are
        ' visible; it is hidden again once initialization completes.
        lstLog.Top = cboFiles.Top - 5
        lstLog.Height = 170
        lstLog.Show()
        lstLog.BringToFront()

        Me.Text = Me.Text & "  v" & Version()

        Me.Top = My.Settings.FormTop
        Me.Left = My.Settings.FormLeft

        ' Instance stays empty and is passed to host.Connect below; theMainForm lets other code,
        ' such as CheckForProgramUpdates, reach this window.
        Instance = ""
        theMainForm = Me
        lblDeviceName.Text = ""

        ' Also set before StartupComplete, so chkProcessAsHsParms_CheckedChanged skips saving.
        chkProcessAsHsParms.Checked = My.Settings.ProcessAsHsParms

        Dim appConfig As System.Configuration.Configuration
        Dim appPath As String
        'get location of configuration folder; store in appPath
        Try
            ' Only used to log where the per-user config file lives; a failure is logged and
            ' startup continues.
            appConfig = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
            appPath = appConfig.FilePath
            MyLog("garvaTro Configuration Settings stored in folder:")
            MyLog("    " & appPath)
        Catch ex As Exception
            MyLog("Error getting location of PerUserRoamingAndLocal config folder")
            MyLog("  EX: " & ex.Message)
        End Try

        btnNewVersion.Hide()
        Dim Msg As String
        ' CheckForProgramUpdates shows btnNewVersion itself, so the returned version text is not
        ' needed here.
        If My.Settings.AutoUpdates Then
            Msg = CheckForProgramUpdates()
        End If

        btnRunTenScriptAid.Visible = False
        Dim tenScriptAidLocation As String = ""
        Try
            ' SavedLocation names a text file holding the helper tool's executable path; the
            ' button appears only when both that file and the path it contains exist.
            If File.Exists(SavedLocation) Then
                tenScriptAidLocation = System.IO.File.ReadAllText(SavedLocation, System.Text.Encoding.ASCII)
                If File.Exists(tenScriptAidLocation) Then btnRunTenScriptAid.Visible = True
            End If
            MyLog("Found tenScriptAid at: " & tenScriptAidLocation)
        Catch ex As Exception
            MyLog("Error Retrieving tenScriptAid Location from File")
            MyLog("Ex: " & ex.Message)
        End Try

        ' Server host name from settings; both HSCF clients below connect to it.
        Dim pHost As String = My.Settings.HsComputer

        MyLog("Plugin:  belviTix starting...")

        AboutBelviTix010ToolStripMenuItem.Text = "belviTix Version: " & Version()
        ' Make TCP/IP connection to Homeseer...
        Dim port As Integer = 10400
        ' Homeseer port if omitted (recommended), 10400

        ' Implemented the IAppCallBackAPI interface
        plugin = New HSPI

        'Add reference to main frm
        plugin.MainForm = Me

        ' Client will make callbacks on IHSApplication interface
        client = ScsServiceClientBuilder.CreateClient(Of IHSApplication)(New HSCF.Communication.Scs.Communication.EndPoints.Tcp.ScsTcpEndPoint(pHost, port), plugin)

        ' Client AppCallBackAPI interface
        clientCallback = ScsServiceClientBuilder.CreateClient(Of IAppCallbackAPI)(New HSCF.Communication.Scs.Communication.EndPoints.Tcp.ScsTcpEndPoint(pHost, port), plugin)

        ' Only an error whose message contains "timeout occurred." earns another try, and attempt
        ' < 3 allows two tries in all. Trace: attempt 1 times out, attempt becomes 2 and the loop
        ' repeats; attempt 2 times out, attempt becomes 3, and the code falls through to the
        ' connection dialog. Any other error goes straight to the dialog.
        Dim attempt As Integer = 1

        Do
            Try

                MyLog("Connecting to server at " & pHost & "...")

                ' Both clients must connect before their ServiceProxy objects are read; the
                ' APIVersion calls are the first real round trips to the server.
                client.Connect()
                clientCallback.Connect()
                host = client.ServiceProxy
                Console.WriteLine("client ApiVersion: " & host.APIVersion.ToString)
                callback = clientCallback.ServiceProxy
                Console.WriteLine("callback ApiVersion: " & callback.APIVersion.ToString)

            Catch ex As Exception
                Console.WriteLine("Cannot connect attempt " & attempt.ToString & ": " & ex.Message)

                MyLog("Cannot connect attempt " & attempt.ToString & ": " & ex.Message)
                If ex.Message.ToLower.Contains("timeout occurred.") Then
                    attempt += 1
                    If attempt < 3 Then Continue Do
                End If

                ' After the connection dialog closes, both clients are disposed and the handler
                ' returns, so nothing below runs in this session.
                frmConnection.ShowDialog()
                If Not client Is Nothing Then
                    client.Dispose()
                    client = Nothing
                End If
                If Not clientCallback Is Nothing Then
                    clientCallback.Dispose()
                    clientCallback = Nothing
                End If
                Wait(4)
                Return
            End Try
            Exit Do
        Loop

        Try
            ' Registers this client with the server under the given name and Instance; if this
            ' throws, the process ends through End after a two-second pause.
            Dim result As Boolean = host.Connect("belviTix", Instance)
            Console.WriteLine("host connect result: " & result.ToString)

            callback = callback
            ' hs is the shared server reference used everywhere else; both script assemblies
            ' receive it (VBinit.SetHsObject and the CSinit static field) so compiled scripts can
            ' call the server.
            hs = host
            vbInit.SetHsObject(hs)
            CSscripts.CSinit.hsobject = hs
            MyLog("Connected, waiting to be initialized...")
        Catch ex As Exception
            MyLog("Cannot connect(2): " & ex.Message)

            Wait(2)
            End
            Return
        End Try


        MyLog("Getting Scripts")
        ' Exports is cleared before scanning because GetVbClasses and GetCsClasses treat any class
        ' name already present as a duplicate.
        Util.Exports.Clear()
        GetVbScripts()
        GetCsScripts()
        ' Setting SelectedIndex raises cboFiles_SelectedIndexChanged, which fills the class list
        ' and in turn the method list, so Scripts must already be populated. LastFile is selected
        ' when it is in the list; otherwise the first file stays selected.
        If cboFiles.Items.Count > 0 Then
            cboFiles.SelectedIndex = 0
            For i As Integer = 0 To cboFiles.Items.Count - 1
                If cboFiles.Items.Item(i).ToString = My.Settings.LastFile Then
                    cboFiles.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If
        cboFiles.Refresh()

        ' ProjectFiles lists the files the project files mark for compiling; btnRunSubMain_Click
        ' refuses to run a script whose file is not in it.
        Util.ProjectFiles.Clear()
        GetVbProjectFiles()
        GetCsProjectFiles()

        MenuStrip1.Visible = True
        ' Deletes the previous composite debug log before setting DebugMode to 15, then shows the
        ' viewer button.
        If My.Settings.DebugLoggingEnabled Then
            DeleteDebugLog()
            hs.DebugMode = 15
            btnDebugLogs.Visible = True
        End If

        MyLog("Homeseer Connection Successful")
        lblConnected.Text = "Connected"
        picHS.Visible = True
        Me.Refresh()
        btnRunSubMain.Enabled = True
        ' From here on the CheckedChanged handlers save changes to settings.
        StartupComplete = True
        MyLog("belviTix Initialization Complete")
        hs.WriteLog("belviTix", "belviTix:" & Instance & " Started")

        lstLog.Hide()
        btnOpenClose.Text = "Open"
        ' Main eventloop
        Console.WriteLine("Waiting for belviTix to exit")

        ' Pumps messages every 10 ms while client is connected and bShutDown is False;
        ' client_Disconnected and ExitbelviTix both end this loop by setting bShutDown.
        Do
            Thread.Sleep(10)
            Application.DoEvents()
        Loop While client.CommunicationState = HSCF.Communication.Scs.Communication.CommunicationStates.Connected And HSPI.bShutDown = False

        Console.WriteLine("bShutDown now True, complete termination Of belviTix")

        ' The termination form is shown and painted before the blocking Wait calls below.
        Dim frmTermination As New frmTerminating
        frmTermination.Show()
        frmTermination.Refresh()
        Application.DoEvents()


        Console.WriteLine("Connection to HS3 lost, belviTix is exiting")
        Console.WriteLine("HSPI.bshutDown=" & HSPI.bShutDown.ToString)
        Wait(1)
        Console.WriteLine("Disconnecting from HS3")
        ' Both links are disconnected, then messages are pumped until neither reports Connected,
        ' and only then are the clients disposed.
        client.Disconnect()
        clientCallback.Disconnect()

        Do
            Thread.Sleep(10)
            Application.DoEvents()
        Loop While client.CommunicationState = HSCF.Communication.Scs.Communication.CommunicationStates.Connected Or clientCallback.CommunicationState = HSCF.Communication.Scs.Communication.CommunicationStates.Connected
        Console.WriteLine("Now Disconnected from HS3")

        ' plugin and both clients are released and the form is closed, which ends the application.
        plugin = Nothing
        client.Dispose()
        clientCallback.Dispose()
        client = Nothing
        clientCallback = Nothing
        Wait(1)
        Console.WriteLine("Now terminating garvatro.exe")
        frmTermination.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works in two passes. First, each .cs file in the CSscripts folder except the two globals
    ''' files (compared in upper case) is added to cboFiles and parsed by GetCsClasses into Scripts
    ''' and Exports. Then reflection over the compiled C# script assembly attaches the runtime type
    ''' to each Scripts entry whose key matches a compiled type name and public method name.
    ''' </summary>
    Private Sub GetCsScripts()
        Dim FileNames() As String = {"VBGLOBALS.VB", "CSGLOBALS.CS"}

        Dim myAssemblies As [Assembly]
        Dim loadedModules() As [Module]
        Dim firstModule As [Module]
        Dim classTypes() As Type
        Dim mInfoArray() As MethodInfo

        Dim sData As ScriptData

        Dim AppLocation As String = My.Application.Info.DirectoryPath
        ' The folder is derived from the executable path: the text is cut 14 characters before the
        ' first "bin" and "CSscripts\" is appended, so the scripts folder must sit at that fixed
        ' place relative to the build output. If "bin" is absent, IndexOf gives -1 and Substring
        ' throws.
        Dim I As Integer = AppLocation.IndexOf("bin")
        AppLocation = AppLocation.Substring(0, I - 14) & "CSscripts" & Path.DirectorySeparatorChar
        Dim di As IO.DirectoryInfo
        Dim aryFi() As IO.FileInfo
        Dim fi As IO.FileInfo

        di = New IO.DirectoryInfo(AppLocation)

        aryFi = di.GetFiles()
        For Each fi In aryFi
            If fi.Extension.ToUpper = ".CS" Then
                I = Array.IndexOf(FileNames, fi.Name.ToUpper)
                If I = -1 Then
                    'Add program file to the list for scripting
                    cboFiles.Items.Add(fi.Name)

                    'Run through the classes in the program file adding their methods to the script table
                    MyLog("Getting Classes for: " & fi.FullName)
                    GetCsClasses(fi.FullName)
                End If
            End If
        Next fi

        'Now, find the new scripts and add their missing info
        myAssemblies = System.Reflection.Assembly.GetAssembly(GetType(CSscripts.CSinit))
        ' The assembly containing CSinit is the compiled C# script project; only its first loaded
        ' module is searched.
        loadedModules = myAssemblies.GetLoadedModules()
        firstModule = loadedModules(0)
        classTypes = firstModule.GetTypes()

        For Each [cType] As Type In classTypes
            mInfoArray = [cType].GetMethods()
            For Each mInfo As MethodInfo In mInfoArray
                ' The key is the bare type name plus the method name, the same "Class.Method" form
                ' GetCsClasses stored, so overloads and inherited methods with one name share a
                ' key. Entries with no compiled match keep the type given when they were created.
                If Scripts.ContainsKey([cType].Name & "." & mInfo.Name) Then
                    sData = Scripts.Item([cType].Name & "." & mInfo.Name)
                    sData.oType = [cType] 'We now have the info to add to the script
                    MyLog("Loaded Method " & sData.ClassName.ToUpper & "." & sData.MethodName.ToUpper)
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Same two-pass scan as GetCsScripts, for .vb files in the VBscripts folder and the assembly
    ''' that contains VBinit.
    ''' </summary>
    Private Sub GetVbScripts()
        Dim FileNames() As String = {"VBGLOBALS.VB", "CSGLOBALS.CS"}

        Dim myAssemblies As [Assembly]
        Dim loadedModules() As [Module]
        Dim firstModule As [Module]
        Dim classTypes() As Type
        Dim mInfoArray() As MethodInfo

        Dim sData As ScriptData

        Dim AppLocation As String = My.Application.Info.DirectoryPath
        Dim I As Integer = AppLocation.IndexOf("bin")
        ' Same path rule as GetCsScripts: cut 14 characters before the first "bin" and append
        ' "VBscripts\".
        AppLocation = AppLocation.Substring(0, I - 14) & "VBscripts" & Path.DirectorySeparatorChar
        Dim di As IO.DirectoryInfo
        Dim aryFi() As IO.FileInfo
        Dim fi As IO.FileInfo

        di = New IO.DirectoryInfo(AppLocation)

        aryFi = di.GetFiles()
        For Each fi In aryFi
            If fi.Extension.ToUpper = ".VB" Then
                I = Array.IndexOf(FileNames, fi.Name.ToUpper)
                If I = -1 Then
                    'Add program file to the list for scripting
                    cboFiles.Items.Add(fi.Name)

                    'Run through the classes in the program file adding their methods to the script table
                    MyLog("Getting Classes for: " & fi.FullName)
                    GetVbClasses(fi.FullName)
                End If
            End If
        Next fi

        'Now, find the new scripts and add their missing info
        myAssemblies = System.Reflection.Assembly.GetAssembly(GetType(VBscripts.VBinit))
        loadedModules = myAssemblies.GetLoadedModules()
        firstModule = loadedModules(0)
        classTypes = firstModule.GetTypes()

        For Each [cType] As Type In classTypes
            mInfoArray = [cType].GetMethods()
            For Each mInfo As MethodInfo In mInfoArray
                ' Matching on "TypeName.MethodName" attaches the compiled type to entries that
                ' GetVbClasses added from source.
                If Scripts.ContainsKey([cType].Name & "." & mInfo.Name) Then
                    sData = Scripts.Item([cType].Name & "." & mInfo.Name)
                    sData.oType = [cType] 'We now have the info to add to the script
                    MyLog("Loaded Method " & sData.ClassName.ToUpper & "." & sData.MethodName.ToUpper)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reads VBscripts.vbproj line by line and records the quoted file name of each Compile Include
    ''' line, upper-cased, as both key and value in ProjectFiles. Example: a line including
    ''' "Lights.vb" yields LIGHTS.VB. An include with a folder prefix is stored with that prefix,
    ''' while btnRunSubMain_Click compares bare file names.
    ''' </summary>
    Friend Sub GetVbProjectFiles()
        Dim AppLocation As String = My.Application.Info.DirectoryPath
        Dim I As Integer = AppLocation.IndexOf("bin")
        AppLocation = AppLocation.Substring(0, I - 14)
        Dim sProjectFile As String = Path.Combine(AppLocation, "VBscripts", "VBscripts.vbproj")
        Dim strReader As System.IO.StreamReader = File.OpenText(sProjectFile)
        Dim Line As String

        Dim ProjectLine As String
        Dim ProjectFilePath As String
        Dim ProjectFileName As String
        While Not strReader.EndOfStream
            Line = strReader.ReadLine()

            ' The test ignores case by upper-casing the line, but the attribute must follow
            ' "<Compile" with one space and no space before '='.
            If Line.Trim.ToUpper.Contains("<COMPILE INCLUDE=") Then
                ' The name is the text between the first and second double quotes on the line.
                I = Line.IndexOf("""")
                ProjectLine = Line.Substring(I + 1, Line.Length - I - 1)
                I = ProjectLine.IndexOf("""")
                ProjectFileName = ProjectLine.Substring(0, I)
                Util.ProjectFiles.Add(ProjectFileName.ToUpper, ProjectFileName.ToUpper)
            End If
        End While
        strReader.Close()

    End Sub

    ''' <summary>
    ''' C# twin of GetVbProjectFiles, reading CSscripts.csproj; both add to the same ProjectFiles
    ''' table, which tmrStartup_Tick clears first.
    ''' </summary>
    Friend Sub GetCsProjectFiles()
        Dim AppLocation As String = My.Application.Info.DirectoryPath
        Dim I As Integer = AppLocation.IndexOf("bin")
        AppLocation = AppLocation.Substring(0, I - 14)
        Dim sProjectFile As String = Path.Combine(AppLocation, "CSscripts", "CSscripts.csproj")
        Dim strReader As System.IO.StreamReader = File.OpenText(sProjectFile)
        Dim Line As String

        Dim ProjectLine As String
        Dim ProjectFilePath As String
        Dim ProjectFileName As String
        While Not strReader.EndOfStream
            Line = strReader.ReadLine()

            If Line.Trim.ToUpper.Contains("<COMPILE INCLUDE=") Then
                I = Line.IndexOf("""")
                ProjectLine = Line.Substring(I + 1, Line.Length - I - 1)
                I = ProjectLine.IndexOf("""")
                ProjectFileName = ProjectLine.Substring(0, I)
                Util.ProjectFiles.Add(ProjectFileName.ToUpper, ProjectFileName.ToUpper)
            End If
        End While
        strReader.Close()

    End Sub

    ''' <summary>
    ''' Compares the published version for "belviTix" with Version() as numbers. When the
    ''' published one is newer, it shows btnNewVersion and returns the new version string; otherwise
    ''' it returns "". Example: published "3.2" and running "3.1" gives 3.2 &gt; 3.1, so the button
    ''' reads "Version 3.2 is Available". When the version file cannot be loaded, GetCurrentVersion
    ''' returns "0", which never exceeds the running version; a non-numeric value makes CDbl throw
    ''' and the error is logged.
    ''' </summary>
    Friend Function CheckForProgramUpdates() As String

        Dim NewVersion As String = ""

        theMainForm.btnNewVersion.Hide()
        Try
            Dim versData() As String = GetCurrentVersion("belviTix")
            Dim thisVersion As String = Version()

            If CDbl(versData(0)) > CDbl(thisVersion) Then
                theMainForm.btnNewVersion.Text = "Version " & versData(0).Trim & " is Available"
                theMainForm.btnNewVersion.Show()
                NewVersion = versData(0).Trim
            End If
        Catch ex As Exception
            MyLog("Error comparing program version to current version")
            MyLog("  ex: " & ex.Message)
            Return ""
        End Try
        Return NewVersion
    End Function

    ''' <summary>
    ''' Opens the product's published URL in the default browser only if IsWebUrl accepts it; a
    ''' missing URL (Nothing) is logged and ignored.
    ''' </summary>
    Friend Sub GoToWebForUpdates(ByVal ProgramName As String)
        Dim currVer() As String = GetCurrentVersion(ProgramName)
        Dim url As String = currVer(1)
        If Not IsWebUrl(url) Then
            MyLog("Update URL is not a web address: " & url)
            Return
        End If
        Process.Start(url)
    End Sub

    ''' <summary>
    ''' Accepts only absolute http or https URIs; empty or relative text, or any other scheme such
    ''' as a file path, returns False.
    ''' </summary>
    Private Function IsWebUrl(ByVal url As String) As Boolean
        Dim parsed As System.Uri = Nothing
        If String.IsNullOrEmpty(url) Then Return False
        If Not System.Uri.TryCreate(url, UriKind.Absolute, parsed) Then Return False
        Return parsed.Scheme = System.Uri.UriSchemeHttp OrElse parsed.Scheme = System.Uri.UriSchemeHttps
    End Function

    ''' <summary>
    ''' Builds each character's Asc code in decimal, followed by a space; for example, "AB" gives
    ''' "65 66 ".
    ''' </summary>
    Public Function StringToHex(ByVal text As String) As String

        Dim result As String = ""
        For i As Integer = 0 To text.Length - 1
            result &= Asc(text.Substring(i, 1)).ToString.ToUpper & " "
        Next
        Return result

    End Function

    ''' <summary>
    ''' Parses one C# file with Roslyn and walks only the compilation unit's direct children. Using
    ''' directives are collected; each top-level class adds its body lines to Exports and its public
    ''' methods to Scripts. A class declared inside a namespace block is a child of that namespace
    ''' node, so it never reaches this Select and is not listed. Using directives seen before a
    ''' class are put in front of that class's Exports lines.
    ''' </summary>
    Friend Sub GetCsClasses(fn As String)

        Dim methodParms As New Specialized.StringCollection

        Dim ClassName As String = ""
        Dim MethodName As String

        Dim UsingDirectives As New Specialized.StringCollection

        Dim programText As String = My.Computer.FileSystem.ReadAllText(fn).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Dim tree As SyntaxTree = CSharpSyntaxTree.ParseText(programText)

        Dim root As CSharpSyntaxNode = tree.GetRoot()

        Dim classNodes As IEnumerable(Of SyntaxNode) = root.ChildNodes()

        Dim ClassNode As CSharpSyntaxNode
        Dim nodeKind As String
        Dim nodeToken As SyntaxToken
        Dim tokenKind As String
        Dim MethodKind As String
        Dim ClassToken As SyntaxToken

        Dim startClass As Integer
        Dim openBrace As Integer
        Dim closeBrace As Integer

        Dim fromText As CSharpSyntaxNode
        Dim classMethods As IEnumerable(Of SyntaxNode)
        Dim classTokens As IEnumerable(Of SyntaxToken)

        Dim classText As String
        Dim searchText As String
        Dim linePos As Integer
        Dim bracesText As String
        Dim classStart As Integer
        Dim keyLength As Integer
        Dim stringbreak As Integer = 0
        Dim classLength As Integer
        Dim tc As CSharpSyntaxNode
        Dim sd As ScriptData
        Dim isPublic As Boolean = False

        For Each cls As CSharpSyntaxNode In classNodes
            nodeKind = cls.Kind.ToString()

            Select Case nodeKind.ToUpper.Trim

                Case "CLASSDECLARATION"

                    startClass = cls.Span.Start

                    classTokens = cls.ChildTokens

                    ' Among the class's own tokens, the identifier is the class name and the brace
                    ' tokens give the absolute positions of '{' and '}'; base lists and members
                    ' are child nodes, so their tokens are not seen here.
                    For Each ct As SyntaxToken In classTokens
                        tokenKind = CType(ct.RawKind, Microsoft.CodeAnalysis.CSharp.SyntaxKind).ToString()

                        If tokenKind.ToUpper.Trim = "IDENTIFIERTOKEN" Then ClassName = ct.Text

                        If tokenKind.ToUpper.Trim = "OPENBRACETOKEN" Then
                            openBrace = ct.Span.Start
                        End If

                        If tokenKind.ToUpper.Trim = "CLOSEBRACETOKEN" Then
                            closeBrace = ct.Span.Start
                        End If

                    Next

                    fromText = cls
                    classText = fromText.ToString()
                    ' The offsets turn absolute spans into positions inside classText, which
                    ' starts at startClass. Example: startClass 100, '{' at 120 and '}' at 200
                    ' give classStart 20 and classLength 200 - 20 - 100 - 3 = 77, so Substring(23,
                    ' 77) takes absolute positions 123 to 199: it skips the brace and the two
                    ' line-break characters after it and stops before '}'.
                    classStart = openBrace - startClass
                    classLength = closeBrace - classStart - startClass - 3
                    bracesText = classText.Substring(classStart + 3, classLength)
                    methodParms = New Specialized.StringCollection

                    ' Splits bracesText on CRLF into one entry per line; text after the last CRLF,
                    ' normally the indentation before '}', is not added. Example: "a", CRLF, "b",
                    ' CRLF, two spaces gives "a" and "b".
                    linePos = 0
                    Do
                        keyLength = 0
                        stringbreak = bracesText.IndexOf(vbNewLine, linePos)
                        If stringbreak < 0 Then
                            Exit Do
                        End If
                        classText = bracesText.Substring(linePos, stringbreak - linePos)
                        methodParms.Add(classText)
                        linePos = stringbreak + 2
                        If linePos > bracesText.Length - 1 Then Exit Do

                    Loop

                    ' Each directive is inserted at index 0, so the directives end up first in
                    ' reverse order: usings A then B give B, A, then the body lines.
                    For Each Directive As String In UsingDirectives
                        methodParms.Insert(0, Directive)
                    Next

                    Try
                        ' A class name already in Exports is reported with the file of the first
                        ' Scripts entry for that class, or "????" when there is none, and the
                        ' earlier body is kept. The method scan below still runs for the repeated
                        ' class, so its public methods are still offered to Scripts.Add.
                        If Exports.ContainsKey(ClassName) Then
                            searchText = "????"
                            For Each s In Scripts.Values
                                If s.ClassName = ClassName Then
                                    searchText = s.Filename
                                    Exit For
                                End If
                            Next
                            MsgBox("Scanning all of your Script Files (.cs)" & vbCrLf & vbCrLf & _
                                   "  Currently scanning file: " & fn & vbCrLf & vbCrLf & _
                                   "  Found duplicate Script (Class): " & ClassName & vbCrLf & vbCrLf & _
                                   "  This definition of " & ClassName & " will be ignored" & vbCrLf & vbCrLf & _
                                   "The first defintion of " & ClassName & " was found in File: " & searchText, _
                                   MsgBoxStyle.OkOnly, "Found duplicate Script (Class)")
                        Else
                            Exports.Add(ClassName, methodParms)
                        End If
                    Catch ex As Exception
                        ' Any failure while storing the class body logs these lines and ends the
                        ' whole process through End.
                        MyLog("Exception Processing Class: " & ClassName)
                        MyLog("Suspect you have defined the Class more than once")
                        MyLog("This could be duplicates in multiple files in the project directory, even if they are not defined in the project itself.")
                        MyLog("Script Processing Truncated for " & ClassName)
                        MyLog("Exception: " & ex.Message)
                        End
                    End Try

                    MyLog("--Found Class " & ClassName.ToUpper)
                    Console.WriteLine("Getting Methods for: " & ClassName)
                    ' Only direct children of kind MethodDeclaration are examined; properties,
                    ' constructors and nested types are skipped.
                    classMethods = cls.ChildNodes()

                    For Each ClassNode In classMethods

                        MethodKind = ClassNode.Kind.ToString.ToUpper
                        Select Case MethodKind

                            Case "METHODDECLARATION"
                                classTokens = ClassNode.ChildTokens
                                MethodName = ""
                                isPublic = False
                                ' The identifier token gives the method name, and a public keyword
                                ' among the modifiers marks it runnable; non-public methods are
                                ' only logged.
                                For Each mt As SyntaxToken In classTokens
                                    tokenKind = CType(mt.RawKind, Microsoft.CodeAnalysis.CSharp.SyntaxKind).ToString()
                                    If tokenKind.ToUpper.Trim = "IDENTIFIERTOKEN" Then MethodName = mt.Text

                                    If tokenKind.ToUpper.Trim = "PUBLICKEYWORD" Then isPublic = True

                                Next
                                MyLog("----Found Sub " & MethodName.ToUpper & " in " & ClassName)

                                If isPublic Then
                                    ' The key is "Class.Method", the format used by RunScript, the
                                    ' reflection pass and the combo handlers; an Add failure is
                                    ' logged and scanning continues with the next method.
                                    sd = New ScriptData(fn, ClassName, MethodName, Me.GetType)
                                    Try
                                        Scripts.Add(sd.ClassName & "." & sd.MethodName, sd)
                                    Catch ex As Exception
                                        MyLog("Exception Processing Method: " & sd.ClassName & "." & sd.MethodName)
                                        MyLog("Suspect you have defined the Class and/or Method more than once")
                                        MyLog("This could be duplicates in multiple files in the project directory, even if they are not defined in the project itself.")
                                        MyLog("Script Processing Truncated for " & sd.ClassName & "." & sd.MethodName)
                                        MyLog("   Exception: " & ex.Message)

                                    End Try
                                Else
                                    MyLog("------Not declared PUBLIC, so method " & MethodName & " skipped")
                                End If

                        End Select
                    Next

                Case "USINGDIRECTIVE"

                    ' ToFullString includes the trailing line break, and dropping the last two
                    ' characters turns "using System;" plus CRLF into "using System;". The
                    ' collected directives are applied to each class that follows in the file.
                    Dim dirs As String = cls.ToFullString
                    dirs = dirs.Substring(0, dirs.Length - 2)
                    UsingDirectives.Add(dirs)

            End Select
        Next

    End Sub


    ''' <summary>
    ''' VB counterpart of GetCsClasses. It collects the file's top-level Imports statements, then
    ''' for each top-level ClassBlock stores the lines between the Class and End Class statements in
    ''' Exports, prefixed with the imports, and adds each public Sub to Scripts. Classes inside
    ''' Namespace blocks and Modules are not ClassBlock children of the root, and Functions are
    ''' FunctionBlock nodes, so none of these are listed.
    ''' </summary>
    Friend Sub GetVbClasses(ByVal fn As String)
        Dim methodParms As New Specialized.StringCollection
        Dim ClassName As String = ""
        Dim MethodName As String
        Dim searchText As String

        Dim ImportsDirectives As New Specialized.StringCollection

        Dim programText As String = My.Computer.FileSystem.ReadAllText(fn).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Dim tree As SyntaxTree = VisualBasicSyntaxTree.ParseText(programText)

        Dim root As VisualBasicSyntaxNode = tree.GetRoot()

        Dim classNodes As List(Of VisualBasicSyntaxNode)
        Dim importNodes As List(Of VisualBasicSyntaxNode) = GetChildNodes(root, "ImportsStatement")
        Dim ClassNode As VisualBasicSyntaxNode
        Dim nodeKind As String
        Dim nodeToken As SyntaxToken
        Dim tokenKind As String
        Dim MethodKind As String
        Dim ClassToken As SyntaxToken

        ImportsDirectives.Clear()
        ' Same two-character trim as for the C# using directives, which requires each Imports line
        ' to end with CRLF.
        For Each importStmt In importNodes
            tokenKind = importStmt.ToFullString
            tokenKind = tokenKind.Substring(0, tokenKind.Length - 2)
            ImportsDirectives.Add(tokenKind)
        Next

        classNodes = GetChildNodes(root, "ClassBlock")

        'Text Manipulation
        Dim startClass As Integer
        Dim openBrace As Integer
        Dim closeBrace As Integer
        Dim classTokens As IEnumerable(Of SyntaxToken)

        For Each cls As VisualBasicSyntaxNode In classNodes

            startClass = cls.Span.Start

            ' Each ClassBlock is expected to have its ClassStatement and EndClassStatement as
            ' direct children; indexing with (0) throws if either is missing.
            Dim EndText = GetChildNodes(cls, "EndClassStatement")(0)

            Dim closeClass As Integer = EndText.Span.Start
            Dim Ecl As Integer = EndText.Span.Length

            Dim classStmt = GetChildNodes(cls, "ClassStatement")(0)

            Dim openClass As Integer = classStmt.Span.Start
            Dim ocl As Integer = classStmt.Span.Length

            ' The first IdentifierToken of the Class statement is taken as the class name.
            Dim ids = GetChildTokens(classStmt, "IdentifierToken")

            For Each ct As SyntaxToken In ids
                tokenKind = CType(ct.RawKind, Microsoft.CodeAnalysis.VisualBasic.SyntaxKind).ToString()

                If tokenKind.ToUpper.Trim = "IDENTIFIERTOKEN" Then
                    ClassName = ct.Text
                    Exit For
                End If

            Next

            Dim fromText As VisualBasicSyntaxNode = cls
            Dim classText As String = fromText.ToString()

            'Remove the 'Class' text
            Dim cStart As Integer = openClass - startClass
            ' cStart is where the Class statement begins inside classText; skipping its length
            ' plus two line-break characters drops the header line. Example: the header "Public
            ' Class Lights" (19 characters) at offset 0 gives Substring(21). The next line then
            ' cuts the End Class text, Ecl characters long, from the end.
            classText = classText.Substring(cStart + ocl + 2)   'To remove cariage returns
            classText = classText.Substring(0, classText.Length - Ecl)

            Dim bracesText As String = classText

            'Compose functionText into a string collection
            Dim linePos As Integer = 0
            methodParms = New Specialized.StringCollection
            Dim keyLength As Integer
            Dim stringbreak As Integer
            ' Same CRLF split as in GetCsClasses; text after the last line break, the indentation
            ' before End Class, is not added.
            Do
                keyLength = 0
                stringbreak = bracesText.IndexOf(vbNewLine, linePos)
                If stringbreak < 0 Then
                    Exit Do
                End If
                classText = bracesText.Substring(linePos, stringbreak - linePos)
                methodParms.Add(classText)
                linePos = stringbreak + 2
                If linePos > bracesText.Length - 1 Then Exit Do

            Loop

            ' The Imports lines end up first in reverse order, as with the C# usings.
            For Each Directive As String In ImportsDirectives
                methodParms.Insert(0, Directive)
            Next

            Try
                ' Duplicate class names behave as in GetCsClasses: the first body is kept, a
                ' message names the file of the first matching Scripts entry, and any exception
                ' ends the process.
                If Exports.ContainsKey(ClassName) Then
                    searchText = "????"
                    For Each s In Scripts.Values
                        If s.ClassName = ClassName Then
                            searchText = s.Filename
                            Exit For
                        End If
                    Next
                    MsgBox("Scanning all of your Script Files (.vb)" & vbCrLf & vbCrLf & _
                           "  Currently scanning file: " & fn & vbCrLf & vbCrLf & _
                           "  Found duplicate Script (Class): " & ClassName & vbCrLf & vbCrLf & _
                           "  This definition of " & ClassName & " will be ignored" & vbCrLf & vbCrLf & _
                           "The first defintion of " & ClassName & " was found in File: " & searchText, _
                           MsgBoxStyle.OkOnly, "Found duplicate Script (Class)")
                Else
                    Exports.Add(ClassName, methodParms)
                End If
            Catch ex As Exception
                MyLog("Exception Processing Class: " & ClassName)
                MyLog("Suspect you have defined the Class more than once")
                MyLog("This could be duplicates in multiple files in the project directory, even if they are not defined in the project itself.")
                MyLog("Script Processing Truncated for " & ClassName)
                MyLog("Exception: " & ex.Message)
                End
            End Try

            'Get the methods (Subs)
            MyLog("--Found Class " & ClassName.ToUpper)
            Console.WriteLine("Getting Methods for: " & ClassName)
            Dim classMethods As IEnumerable(Of SyntaxNode) = fromText.ChildNodes()

            ' Only SubBlock children are examined, and inside them only the SubStatement, whose
            ' tokens give the name and the Public modifier.
            For Each child As VisualBasicSyntaxNode In classMethods

                MethodKind = child.Kind.ToString.ToUpper
                Select Case MethodKind

                    Case "SUBBLOCK"
                        Dim oldChildren = child.ChildNodes()

                        Dim tokenDesc As String
                        For Each ccn As VisualBasicSyntaxNode In oldChildren

                            tokenDesc = ccn.Kind.ToString.ToUpper

                            Select Case tokenDesc

                                Case "SUBSTATEMENT"

                                    classTokens = ccn.ChildTokens
                                    MethodName = ""
                                    Dim isPublic As Boolean = False
                                    For Each mt As SyntaxToken In classTokens
                                        tokenKind = CType(mt.RawKind, Microsoft.CodeAnalysis.VisualBasic.SyntaxKind).ToString()
                                        If tokenKind.ToUpper.Trim = "IDENTIFIERTOKEN" Then MethodName = mt.Text

                                        If tokenKind.ToUpper.Trim = "PUBLICKEYWORD" Then isPublic = True
                                    Next
                                    MyLog("----Found Sub " & MethodName.ToUpper & " in " & ClassName)

                                    If isPublic Then
                                        ' Stored under "Class.Method"; an Add failure is logged
                                        ' and the scan continues.
                                        Dim sd As ScriptData = New ScriptData(fn, ClassName, MethodName, Me.GetType)
                                        Try
                                            Scripts.Add(sd.ClassName & "." & sd.MethodName, sd)
                                        Catch ex As Exception
                                            MyLog("Exception Processing Method: " & sd.ClassName & "." & sd.MethodName)
                                            MyLog("Suspect you have defined the Class and/or Method more than once")
                                            MyLog("This could be duplicates in multiple files in the project directory, even if they are not defined in the project itself.")
                                            MyLog("Script Processing Truncated for " & sd.ClassName & "." & sd.MethodName)
                                            MyLog("   Exception: " & ex.Message)

                                        End Try
                                    Else
                                        MyLog("------Not declared PUBLIC, so method " & MethodName & " skipped")
                                    End If

                            End Select

                        Next

                End Select
            Next

        Next   'End of class definition

    End Sub


    ''' <summary>
    ''' Returns the direct children whose SyntaxKind name matches Kind, ignoring case; for example,
    ''' "ClassBlock" on the root returns top-level classes only. An empty list comes back when
    ''' nothing matches.
    ''' </summary>
    Friend Function GetChildNodes(ParentNode As VisualBasicSyntaxNode, Kind As String) As List(Of VisualBasicSyntaxNode)

        Dim ChildNodes As IEnumerable(Of SyntaxNode)
        Dim ReturnCollection As New List(Of VisualBasicSyntaxNode)
        ChildNodes = ParentNode.ChildNodes
        ReturnCollection.Clear()

        For Each child As VisualBasicSyntaxNode In ChildNodes
            If child.Kind.ToString.ToUpper = Kind.ToUpper Then
                ReturnCollection.Add(child)
            End If
        Next

        Return ReturnCollection

    End Function


    ''' <summary>
    ''' Token counterpart of GetChildNodes: it compares the VB SyntaxKind name of each direct child
    ''' token with Kind, ignoring case.
    ''' </summary>
    Friend Function GetChildTokens(ParentNode As VisualBasicSyntaxNode, Kind As String) As List(Of SyntaxToken)

        Dim ChildTokens As IEnumerable(Of SyntaxToken)
        Dim ReturnCollection As New List(Of SyntaxToken)
        ChildTokens = ParentNode.ChildTokens
        ReturnCollection.Clear()
        Dim tokenKind As String

        For Each child As SyntaxToken In ChildTokens
            tokenKind = CType(child.RawKind, Microsoft.CodeAnalysis.VisualBasic.SyntaxKind).ToString()
            If tokenKind.ToUpper = Kind.ToUpper Then
                ReturnCollection.Add(child)
            End If
        Next

        Return ReturnCollection

    End Function


    ''' <summary>
    ''' Removes Debug_Composite.Log from the configured debug folder, adding a trailing backslash
    ''' first; a missing folder or a failed delete is only logged. The path setting must not be
    ''' empty, since the last-character check reads index Length - 1.
    ''' </summary>
    Friend Sub DeleteDebugLog()
        Dim dbgFolder As String = My.Settings.DebugLogPath
        If dbgFolder.Substring(dbgFolder.Length - 1, 1) <> Path.DirectorySeparatorChar Then dbgFolder = dbgFolder & Path.DirectorySeparatorChar

        If Directory.Exists(dbgFolder) Then
            Try
                If File.Exists(dbgFolder & "Debug_Composite.Log") Then
                    File.Delete(dbgFolder & "Debug_Composite.Log")
                    MyLog("Deleted: " & dbgFolder & "Debug_Composite.Log")
                End If
            Catch ex As Exception
                MyLog("Exception Trying to Delete Debug Log: " & dbgFolder & "Debug_Composite.Log")
                MyLog("... " & ex.Message)
            End Try
        Else
            MyLog("Debug Log Directory Not Found: " & dbgFolder)
        End If
    End Sub

    ''' <summary>
    ''' The button caption shows the call that will run: class Lights, method Main and parameters
    ''' a,b give Lights.Main("a,b"). With no methods listed, the caption is only the parenthesised
    ''' parameter text.
    ''' </summary>
    Private Sub SetRunButtonText()
        Dim rScript As String
        If cboMethods.Items.Count > 0 Then
            rScript = cboClasses.Items(cboClasses.SelectedIndex).ToString & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString
        Else
            rScript = ""
        End If

        Dim rPrm As String = """" & txtParms.Text & """"
        btnRunSubMain.Text = rScript & "(" & rPrm & ")"

    End Sub

    ''' <summary>
    ''' Runs the selected Class.Method after checking that its file is compiled into the project. It
    ''' saves the selections and the parameter text in settings, then shapes txtParms into a
    ''' one-element argument array for RunScript.
    ''' </summary>
    Private Sub btnRunSubMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunSubMain.Click

        Dim ctmp As String
        Dim scriptName As String
        Dim parms(0) As Object

        scriptName = cboFiles.Items(cboFiles.SelectedIndex).ToString
        ' ProjectFiles keys are upper-cased file names from the project files, so this comparison
        ' ignores case.
        If Not ProjectFiles.Keys.Contains(scriptName.ToUpper) Then
            MsgBox("You cannot Run " & scriptName & vbCrLf & vbCrLf & _
                    "It was not included in the Project and was not compiled" _
                     & vbCrLf & vbCrLf & "Add it to the Project using VS Menu item Project/Add Existing Item...", _
                    , "belviTix")
            Exit Sub
        End If

        My.Settings.LastFile = cboFiles.Items(cboFiles.SelectedIndex).ToString
        My.Settings.LastClass = cboClasses.Items(cboClasses.SelectedIndex).ToString
        My.Settings.LastMethod = cboMethods.Items(cboMethods.SelectedIndex).ToString
        My.Settings.Save()

        scriptName = cboClasses.Items(cboClasses.SelectedIndex).ToString & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString
        Dim parmName As String

        ' Parms holds "CLASS.METHOD=text" entries; the entry whose prefix matches, ignoring case,
        ' is removed and a fresh one is added. Example: for Lights.Main, an old "LIGHTS.MAIN=on"
        ' matches on its first 12 characters and is replaced by "LIGHTS.MAIN=" plus the current
        ' text. The length check keeps Substring from running past short entries, and Exit For
        ' stops the loop once RemoveAt has shifted the indexes.
        For I As Integer = 0 To My.Settings.Parms.Count - 1
            parmName = My.Settings.Parms.Item(I)
            If Not scriptName.Length + 1 > parmName.Length Then
                If parmName.Substring(0, scriptName.Length + 1).ToUpper = scriptName.ToUpper & "=" Then
                    My.Settings.Parms.RemoveAt(I)
                    Exit For
                End If
            End If
        Next

        My.Settings.Parms.Add(scriptName.ToUpper & "=" & txtParms.Text.ToString)
        My.Settings.Save()
        ctmp = txtParms.Text.ToString
        'parms is now either a string, or a string array depending on the setting of chkProcessAsHsParms

        If My.Settings.ProcessAsHsParms Then
            'strip off everything after the first comma at the top level, 
            'leaving parms(0) to  hold everything before the first comma . . .that is PARM1 in normal HS usage
            If ctmp.IndexOf(",") >= 0 Then
                ' With ProcessAsHsParms, only the text before the first comma is passed, as one
                ' string: "a,b,c" gives "a".
                ctmp = ctmp.Substring(0, ctmp.IndexOf(","))
            End If
            parms(0) = ctmp
        Else

            ' Otherwise the single argument is a String array split on commas: "a,b" gives {"a",
            ' "b"} and empty text gives {""}. The invoked method must take one parameter of a
            ' compatible type.
            Dim tmpParms() As String = ctmp.Split(Convert.ToChar(","))
            parms(0) = tmpParms
        End If

        ' Runs synchronously on the UI thread, so the form does not respond until the script
        ' returns.
        RunScript(cboClasses.Items(cboClasses.SelectedIndex).ToString, cboMethods.Items(cboMethods.SelectedIndex).ToString, parms)

        ' When the tenHsEvents option is on, the executable path read from SavedLocation2 is
        ' started with REFRESHLOG after the run. An invalid path shows a message and returns
        ' early, after hiding the running label and showing the export button.
        If My.Settings.UseTenHsEvents Then
            If File.Exists(SavedLocation2) Then
                ctmp = System.IO.File.ReadAllText(SavedLocation2, System.Text.Encoding.ASCII)
                If Not File.Exists(ctmp) Then
                    MsgBox("Invalid saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
                              & "Make sure that you have run tenHsEvents at least once", , "belviTix")
                    lblScriptRunning.Visible = False
                    btnExportThisScript.Show()
                    Return
                End If
                Process.Start(ctmp, "REFRESHLOG")
                Wait(1)
            End If
        End If

        lblScriptRunning.Visible = False
        btnExportThisScript.Show()

    End Sub

    ''' <summary>
    ''' Looks up "Class.Method" in Scripts, creates an instance of the stored type and invokes the
    ''' method by reflection, bracketing the call with start and end markers in the server log.
    ''' Script exceptions are logged with their inner message and stack trace, and the log panel is
    ''' opened.
    ''' </summary>
    Friend Sub RunScript(ByVal pClass As String, ByVal pMethod As String, ByVal pParms As Object())
        Dim theScript As ScriptData
        Dim theMethod As String
        Dim theObject As Object
        Dim theType As Type

        ' Warns when the name is another casing of "Main", such as "main" or "MAIN"; the run still
        ' goes ahead.
        If pMethod.ToUpper = "MAIN" And Not pMethod = "Main" Then
            MyLog("Warning:  Method name= " & pMethod & _
                  "   HS will only find 'Main' as a default method")

            MsgBox("Warning:  Method name= " & pMethod & _
                  "   HS will only find 'Main' as a default method", , "belviTix")


        End If

        btnDebugLogs.Visible = False
        btnExportThisScript.Hide()
        ' Refresh paints the running label now, since the synchronous call below blocks painting.
        lblScriptRunning.Visible = True
        lblScriptRunning.Refresh()

        theMethod = pClass & "." & pMethod
        ' An unknown key shows a message and leaves without invoking anything.
        If Not Scripts.Keys.Contains(theMethod) Then
            MsgBox("Attempt to run a script that is not defined to belviTix: " & theMethod, , "belviTix")
            Exit Sub
        End If

        theScript = Scripts.Item(theMethod)

        theType = theScript.oType
        ' Activator.CreateInstance needs a public parameterless constructor; it runs outside the
        ' Try, so a failure here goes back to the caller.
        theObject = Activator.CreateInstance(theType)

        MyLog("Running " & theScript.ClassName & "." & theScript.MethodName)
        hs.WriteLog("belviTix", "****************************** Debug Started for " & theScript.ClassName & "." & theScript.MethodName)
        Try

            ' Binding looks for a public instance method by name, ignoring case, and pParms must
            ' fit its parameter list. Exceptions thrown by the script arrive wrapped in a
            ' TargetInvocationException, which is why the inner exception carries the script's own
            ' message.
            theType.InvokeMember(theScript.MethodName, BindingFlags.Public Or BindingFlags.IgnoreCase Or BindingFlags.InvokeMethod Or BindingFlags.Instance, Nothing, theObject, pParms, Nothing, Nothing, Nothing)
        Catch ex As Exception
            MyLog(">>> Exception")
            MyLog(">>> " & ex.Message)
            If Not IsNothing(ex.InnerException) Then
                MyLog(">>>>> " & ex.InnerException.Message)
                MyLog(">>>>> " & ex.InnerException.StackTrace)
            End If
            Beep()
            MsgBox("Execution Error in " & theScript.ClassName & "." & theScript.MethodName & ", see belviTix Log")
            btnOpenClose.Text = "Close"
            lstLog.Show()
            lstLog.BringToFront()

        Finally
            ' Runs whether or not the script threw, so the end marker is written after every start
            ' marker, and the debug button returns to match the setting.
            hs.WriteLog("belviTix", "****************************** Debug Ended for " & theScript.ClassName & "." & theScript.MethodName)
            btnDebugLogs.Visible = My.Settings.DebugLoggingEnabled
        End Try

        MyLog(theScript.ClassName & "." & theScript.MethodName & " Finished")

    End Sub

    ''' <summary>
    ''' Keeps the run button caption in step with the parameter text.
    ''' </summary>
    Private Sub txtParms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParms.TextChanged
        SetRunButtonText()
    End Sub

    ''' <summary>
    ''' Saves the window position, sets DebugMode back to 0 and logs the close, then sets bShutDown
    ''' so the main loop in tmrStartup_Tick runs the disconnect sequence. Exceptions in these steps
    ''' are swallowed.
    ''' </summary>
    Private Sub ExitbelviTix()

        Try
            My.Settings.FormLeft = Me.Left
            My.Settings.FormTop = Me.Top
            My.Settings.Save()

            MyLog("belviTix Closing")
            If Not hs Is Nothing Then
                hs.DebugMode = 0
                hs.WriteLog("belviTix", "belviTix Closing")
            End If
            HSPI.bShutDown = True
        Catch ex As Exception

        End Try
        Console.WriteLine("ExitbelviTix set bShutdown=True")

    End Sub

    ''' <summary>
    ''' Exports through the shared ExportForm with FastExport False. Its file list is filled from
    ''' cboFiles with the same selection and cleared after the modal dialog closes, so repeated
    ''' openings do not pile up entries.
    ''' </summary>
    Private Sub ExportScriptsToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportScriptsToolStripMenuItem.Click

        FastExport = False
        For Each itm As String In cboFiles.Items
            ExportForm.cboFiles.Items.Add(itm)
        Next

        ExportForm.cboFiles.SelectedIndex = theMainForm.cboFiles.SelectedIndex

        ExportForm.ShowDialog()
        ExportForm.cboFiles.Items.Clear()

    End Sub

    Private Sub DonationToCysticFibrosisFoundationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim myurl As String = "http://www.scripts-vendor.example/CharityWare/"
        System.Diagnostics.Process.Start(myurl)

    End Sub

    Public Function Version() As String
        Dim fvi As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim ver As String = fvi.FileMajorPart & "." & fvi.FileMinorPart
        Return ver
    End Function

    ''' <summary>
    ''' Shows the debug settings dialog preloaded from settings, then applies the stored choice:
    ''' DebugMode 25 when logging is enabled and 0 otherwise, with the log button visible to match.
    ''' </summary>
    Private Sub mnuHsLogSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuHsLogSettings.Click

        Dim dbgFrm As frmDebugSettings = New frmDebugSettings

        dbgFrm.chkEnableDebugLog.Checked = My.Settings.DebugLoggingEnabled
        dbgFrm.txtDebugLogPath.Visible = My.Settings.DebugLoggingEnabled
        dbgFrm.lblDebugLogPath.Visible = My.Settings.DebugLoggingEnabled
        dbgFrm.txtDebugLogPath.Text = My.Settings.DebugLogPath

        dbgFrm.ShowDialog()

        btnDebugLogs.Visible = My.Settings.DebugLoggingEnabled
        If My.Settings.DebugLoggingEnabled = True Then
            hs.DebugMode = 25
        Else
            hs.DebugMode = 0
        End If
        dbgFrm = Nothing

    End Sub

    Private Sub CFFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CFFToolStripMenuItem.Click
        Dim myurl As String = "http://www.scripts-vendor.example/products/CharityWare.aspx"
        System.Diagnostics.Process.Start(myurl)
    End Sub

    ''' <summary>
    ''' Shows the connection dialog modally; this handler does not reconnect afterwards.
    ''' </summary>
    Private Sub ConnectionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConnectionToolStripMenuItem.Click

        Dim ConnectionForm As frmConnection = New frmConnection

        ConnectionForm.ShowDialog()
        ConnectionForm = Nothing

    End Sub

    ''' <summary>
    ''' Handles cboMethods despite its name. It loads the remembered parameters for Class.Method
    ''' from Parms: an entry "LIGHTS.MAIN=on,5" fills txtParms with "on,5", and without a match the
    ''' box is left empty.
    ''' </summary>
    Private Sub cboScripts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMethods.SelectedIndexChanged

        Dim scriptName As String = cboClasses.Items(cboClasses.SelectedIndex).ToString & "." & cboMethods.Items(cboMethods.SelectedIndex).ToString

        Dim parmName As String
        txtParms.Text = ""

        For Each parmName In My.Settings.Parms
            If Not scriptName.Length + 1 > parmName.Length Then
                If parmName.Substring(0, scriptName.Length + 1).ToUpper = scriptName.ToUpper & "=" Then
                    txtParms.Text = parmName.Substring(scriptName.Length + 1)
                    Exit For
                End If
            End If
        Next

        SetRunButtonText()

    End Sub


    ''' <summary>
    ''' Fills cboClasses with the distinct class names of Scripts entries whose file name, without
    ''' folder and ignoring case, equals the selected file, in the order they occur in Scripts.
    ''' </summary>
    Private Sub cboFiles_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFiles.SelectedIndexChanged

        Dim fn As String
        Dim cbItem As String = cboFiles.Items(cboFiles.SelectedIndex).ToString.ToUpper

        cboClasses.Items.Clear()

        For Each scr As ScriptData In Scripts.Values
            fn = System.IO.Path.GetFileName(scr.Filename).ToUpper

            If fn = cbItem Then
                Dim ClassAlreadyPresent As Boolean = False
                For Each itm As String In cboClasses.Items
                    If itm = scr.ClassName Then
                        ClassAlreadyPresent = True
                        Exit For
                    End If
                Next
                If Not ClassAlreadyPresent Then cboClasses.Items.Add(scr.ClassName)
            End If
        Next

        ' Selecting LastClass when present, or else the first class, raises
        ' cboClasses_SelectedIndexChanged, which fills the methods.
        If cboClasses.Items.Count > 0 Then
            cboClasses.SelectedIndex = 0
            For i As Integer = 0 To cboClasses.Items.Count - 1
                If cboClasses.Items.Item(i).ToString = My.Settings.LastClass Then
                    cboClasses.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If
        cboClasses.Refresh()

    End Sub

    ''' <summary>
    ''' Lists each method of the Scripts entries whose class name matches the selection, ignoring
    ''' case; Path.GetFileName leaves a plain class name unchanged. LastMethod is preselected when
    ''' present, and the selection raises cboScripts_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboClasses_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboClasses.SelectedIndexChanged

        Dim fn As String
        Dim cbClass As String = cboClasses.Items(cboClasses.SelectedIndex).ToString.ToUpper

        cboMethods.Items.Clear()

        For Each scr As ScriptData In Scripts.Values
            fn = System.IO.Path.GetFileName(scr.ClassName).ToUpper

            If fn = cbClass Then
                cboMethods.Items.Add(scr.MethodName)
            End If
        Next
        If cboMethods.Items.Count > 0 Then
            cboMethods.SelectedIndex = 0
            For i As Integer = 0 To cboMethods.Items.Count - 1
                If cboMethods.Items.Item(i).ToString = My.Settings.LastMethod Then
                    cboMethods.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If
        cboMethods.Refresh()

    End Sub

    Private Sub BelviTixWebSiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BelviTixWebSiteToolStripMenuItem.Click
        Dim myurl As String = "http://www.scripts-vendor.example/products/belviTix"
        System.Diagnostics.Process.Start(myurl)
    End Sub

    Private Sub HomeSeerHelpFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HomeSeerHelpFileToolStripMenuItem.Click
        Dim myurl As String = "http://help.homeseer.com/help/HS3/static/"
        System.Diagnostics.Process.Start(myurl)
    End Sub

    Private Sub HomeSeerSDKToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HomeSeerSDKToolStripMenuItem.Click
        Dim myurl As String = "https://help.homeseer.com/help/HS3SDK/static/default.htm"
        System.Diagnostics.Process.Start(myurl)
    End Sub

    Private Sub picHS_Click(sender As Object, e As EventArgs) Handles picHS.Click
        Dim myurl As String = "http://" & My.Settings.HsComputer & ":" & hs.GetINISetting("Settings", "gWebSvrPort", "80", "")
        System.Diagnostics.Process.Start(myurl)
    End Sub

    ''' <summary>
    ''' Opens Debug_Composite.Log in Notepad. A previous viewer that is still running is killed
    ''' first, so only one copy is open and it shows the current file; a missing file is only
    ''' logged.
    ''' </summary>
    Private Sub btnDebugLogs_Click(sender As System.Object, e As System.EventArgs) Handles btnDebugLogs.Click

        Dim dbgFolder As String = My.Settings.DebugLogPath
        If dbgFolder.Substring(dbgFolder.Length - 1, 1) <> Path.DirectorySeparatorChar Then dbgFolder = dbgFolder & Path.DirectorySeparatorChar

        If File.Exists(dbgFolder & "Debug_Composite.Log") Then

            If DebugLogProccess Is Nothing Then
                DebugLogProccess = Process.Start("Notepad.exe", dbgFolder & "Debug_Composite.Log")

            Else
                If Not DebugLogProccess.HasExited Then
                    DebugLogProccess.Kill()
                    DebugLogProccess = Nothing
                    DebugLogProccess = Process.Start("Notepad.exe", dbgFolder & "Debug_Composite.Log")
                Else
                    DebugLogProccess = Nothing
                    DebugLogProccess = Process.Start("Notepad.exe", dbgFolder & "Debug_Composite.Log")

                End If
            End If

        Else
            MyLog("Could not find Debug Log: " & dbgFolder & "Debug_Composite.Log")
        End If

    End Sub

    ''' <summary>
    ''' Saves only after startup, because tmrStartup_Tick sets Checked from settings and that raises
    ''' this event while StartupComplete is still False.
    ''' </summary>
    Private Sub chkProcessAsHsParms_CheckedChanged(sender As Object, e As EventArgs) Handles chkProcessAsHsParms.CheckedChanged

        If StartupComplete Then
            My.Settings.ProcessAsHsParms = chkProcessAsHsParms.Checked
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Adds a line to lstLog stamped with the 12-hour "hh:mm:ss" time and no AM/PM. Unless
    ''' ScriptingLog is set, it also scrolls to the new line by selecting and then unselecting it,
    ''' and echoes it to the console. The Open/Close button turns red to flag new entries until
    ''' btnOpenClose_Click resets it.
    ''' </summary>
    Friend Sub MyLog(ByVal t As String)

        lstLog.Items.Add(Format(Now, "hh:mm:ss") & " " & t)
        If ScriptingLog = False Then
            lstLog.SelectedIndex = lstLog.Items.Count - 1
            lstLog.Refresh()
            lstLog.SelectedItems.Clear()
            Console.WriteLine(Format(Now, "hh:mm:ss") & " " & t)
        End If
        btnOpenClose.ForeColor = Color.Red

    End Sub

    ''' <summary>
    ''' Creates a fresh import form each time, gives it the current file list and shows it modally.
    ''' </summary>
    Private Sub ImportScriptsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportScriptsToolStripMenuItem.Click

        Dim scriptImportForm As frmScriptImport = New frmScriptImport

        For Each itm As String In cboFiles.Items
            scriptImportForm.cboFiles.Items.Add(itm)
        Next

        scriptImportForm.ShowDialog()
        scriptImportForm = Nothing

    End Sub

    Private Sub btnCopytenLog_Click(sender As Object, e As EventArgs)
        Dim copyString As String = " "
        For Each itm As String In lstLog.SelectedItems
            copyString = copyString & itm & vbNewLine
        Next
        Clipboard.SetText(copyString)
    End Sub


    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ExitbelviTix()
    End Sub

    ''' <summary>
    ''' Launches the helper from the path stored in tenScriptAidLocation.txt in My Documents, after
    ''' checking that both that file and the stored path exist.
    ''' </summary>
    Private Sub tenScriptAidMenuItem_Click(sender As Object, e As EventArgs) Handles tenScriptAidMenuItem.Click

        Dim ApplocationLocation As String = SavedLocation
        If Not File.Exists(ApplocationLocation) Then
            MsgBox("Could not find the saved location of TenScriptAid" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenScriptAid 1.25 or higher at least once", , "belviTix")
            Return
        End If

        Dim ApplicationPath As String = System.IO.File.ReadAllText(ApplocationLocation, System.Text.Encoding.ASCII)

        If Not File.Exists(ApplicationPath) Then
            MsgBox("Invalid saved location of TenScriptAid" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenScriptAid 1.25 or higher at least once", , "belviTix")
            Return
        End If

        Process.Start(ApplicationPath)

    End Sub

    ''' <summary>
    ''' Same checks and launch as the menu item, but the stored path is read from SavedLocation.
    ''' </summary>
    Private Sub btnRunTenScriptAid_Click(sender As Object, e As EventArgs) Handles btnRunTenScriptAid.Click

        If Not File.Exists(SavedLocation) Then
            MsgBox("Could not find the saved location of TenScriptAid" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenScriptAid 1.25 or higher at least once", , "belviTix")
            Return
        End If

        Dim ApplicationPath As String = System.IO.File.ReadAllText(SavedLocation, System.Text.Encoding.ASCII)

        If Not File.Exists(ApplicationPath) Then
            MsgBox("Invalid saved location of TenScriptAid" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenScriptAid 1.25 or higher at least once", , "belviTix")
            Return
        End If
        Process.Start(ApplicationPath)

    End Sub

    ''' <summary>
    ''' Same pattern for tenHsEvents, reading tenHsEventsLocation.txt from My Documents.
    ''' </summary>
    Private Sub tenHsEventsMenuItem_Click(sender As Object, e As EventArgs) Handles tenHsEventsMenuItem.Click

        Dim ApplocationLocation As String = SavedLocation2
        If Not File.Exists(ApplocationLocation) Then
            MsgBox("Could not find the saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenHsEvents at least once", , "belviTix")
            Return
        End If

        Dim ApplicationPath As String = System.IO.File.ReadAllText(ApplocationLocation, System.Text.Encoding.ASCII)

        If Not File.Exists(ApplicationPath) Then
            MsgBox("Invalid saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
            & "Make sure that you have run tenHsEvents at least once", , "belviTix")
            Return
        End If

        Process.Start(ApplicationPath)

    End Sub

    ''' <summary>
    ''' Toggles the log panel, using the caption as its state, and resets the red new-entries colour
    ''' set by MyLog.
    ''' </summary>
    Private Sub btnOpenClose_Click(sender As Object, e As EventArgs) Handles btnOpenClose.Click

        If btnOpenClose.Text = "Open" Then
            btnOpenClose.Text = "Close"
            lstLog.Show()
            lstLog.BringToFront()
        Else
            btnOpenClose.Text = "Open"
            lstLog.Hide()

        End If
        btnOpenClose.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Saves the option once startup is done; when the option is switched on, it also checks the
    ''' stored tenHsEvents path and starts that program at once.
    ''' </summary>
    Private Sub chkUseHsEventsForLog_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseHsEventsForLog.CheckedChanged

        If StartupComplete Then
            My.Settings.UseTenHsEvents = chkUseHsEventsForLog.Checked
            My.Settings.Save()

            If chkUseHsEventsForLog.Checked Then
                Dim ApplocationLocation As String = SavedLocation2
                If Not File.Exists(ApplocationLocation) Then
                    MsgBox("Could not find the saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
                    & "Make sure that you have run tenHsEvents at least once", , "belviTix")
                    Return
                End If
                Dim ApplicationPath As String = System.IO.File.ReadAllText(ApplocationLocation, System.Text.Encoding.ASCII)
                If Not File.Exists(ApplicationPath) Then
                    MsgBox("Invalid saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
                    & "Make sure that you have run tenHsEvents at least once", , "belviTix")
                    Return
                End If
                Process.Start(ApplicationPath)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does the same as GoToWebForUpdates("belviTix"): it fetches the published URL again and
    ''' opens it only if IsWebUrl accepts it.
    ''' </summary>
    Private Sub BtnNewVersion_Click(sender As Object, e As EventArgs) Handles btnNewVersion.Click
        Dim currVer() As String = GetCurrentVersion("belviTix")
        Dim url As String = currVer(1)
        If Not IsWebUrl(url) Then
            MyLog("Update URL is not a web address: " & url)
            Return
        End If
        Process.Start(url)
    End Sub

    ''' <summary>
    ''' Downloads the product version XML and returns {CurrentVersion text, URL text} for the
    ''' element named theProduct under Products. Element 0 defaults to "0" and element 1 stays
    ''' Nothing, and a failed download returns these defaults at once. Example: a belviTix
    ''' element whose CurrentVersion child holds 3.2 gives element 0 "3.2".
    ''' </summary>
    Private Function GetCurrentVersion(ByVal theProduct As String) As String()

        Dim url As String = "http://scripts-vendor.example/products/ProductVersions.xml"
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlnodelist As XmlNodeList
        Dim xmlnode As XmlNode
        Dim xmlNodeText As String
        Dim result(1) As String
        result(0) = "0"

        Try
            xmlDoc.Load(url)
        Catch ex As Exception
            MyLog("GetCurrentVersion Failed to retrieve " & url)
            Return result
        End Try

        ' theProduct is inserted into the XPath as an element name, and FirstChild.InnerText reads
        ' the text of the first matching node.
        xmlnodelist = xmlDoc.DocumentElement.SelectNodes("/Products/" & theProduct & "/CurrentVersion")
        If xmlnodelist.Count > 0 Then
            xmlnode = xmlnodelist.Item(0)
            xmlNodeText = xmlnode.FirstChild.InnerText
            result(0) = xmlNodeText
        End If

        xmlnodelist = xmlDoc.DocumentElement.SelectNodes("/Products/" & theProduct & "/URL")
        If xmlnodelist.Count > 0 Then
            xmlnode = xmlnodelist.Item(0)
            xmlNodeText = xmlnode.FirstChild.InnerText
            result(1) = xmlNodeText
        End If

        Return result
    End Function

    ''' <summary>
    ''' Same as the Export Scripts menu item, but with FastExport True.
    ''' </summary>
    Private Sub btnExportThisScript_Click(sender As Object, e As EventArgs) Handles btnExportThisScript.Click
        FastExport = True
        For Each itm As String In cboFiles.Items
            ExportForm.cboFiles.Items.Add(itm)
        Next
        ExportForm.cboFiles.SelectedIndex = theMainForm.cboFiles.SelectedIndex
        ExportForm.ShowDialog()
        ExportForm.cboFiles.Items.Clear()

    End Sub

    ''' <summary>
    ''' Runs a script from a pipe-separated request "Class|Method|rest". The first two parts pick
    ''' the method, and everything after the second pipe is rejoined with '|' and passed as one
    ''' string. Example: "Lights|Main|on|5" runs Lights.Main with "on|5", while "Lights|Main" passes
    ''' "". A request with fewer than two parts only writes to the server log. ProcessAsHsParms is
    ''' not applied here.
    ''' </summary>
    Public Sub AutoScriptEvent(ByVal parms As String)
        Dim Script() As String
        Dim ScriptName As String
        Dim ScriptMethod As String
        Dim p() As Object = New Object(0) {}
        Dim json As String

        MyLog("AutoRunScript Invoked with parms: " & parms)

        Script = parms.Split(Convert.ToChar("|"))

        If Script.Count < 2 Then
            hs.WriteLog("AutoScriptEvent", "You must specify at least 2 parameters, ScriptName and ScriptMethod")
            hs.WriteLog("AutoScriptEvent", "  Parms: " & parms.ToString)
            Return
        End If

        ScriptName = Script(0)
        ScriptMethod = Script(1)
        json = ""
        If Script.Count > 2 Then
            For I As Integer = 2 To Script.Count - 1
                json = json & Script(I) & "|"
            Next
            ' Removes the '|' appended after the last part.
            json = json.Substring(0, json.Length - 1)
        End If

        hs.WriteLog("AutoScriptEvent", "Script: " & Script(0) & ",       Method: " & Script(1))
        If Script.Count > 2 Then
            hs.WriteLog("AutoScriptEvent", "    Parms: " & json)
        End If

        p(0) = json
        RunScript(ScriptName, ScriptMethod, p)

        ' Same tenHsEvents refresh as after a run started from the button.
        If My.Settings.UseTenHsEvents Then
            If File.Exists(SavedLocation2) Then
                Dim ApplicationPath As String = System.IO.File.ReadAllText(SavedLocation2, System.Text.Encoding.ASCII)
                If Not File.Exists(ApplicationPath) Then
                    MsgBox("Invalid saved location of tenHsEvents" & Environment.NewLine & Environment.NewLine _
                              & "Make sure that you have run tenHsEvents at least once", , "belviTix")
                    lblScriptRunning.Visible = False
                    btnExportThisScript.Show()
                    Return
                End If
                Process.Start(ApplicationPath, "REFRESHLOG")
                Wait(1)
            End If
        End If

        lblScriptRunning.Visible = False
        btnExportThisScript.Show()

    End Sub

    ''' <summary>
    ''' Saves the auto-update choice from the dialog, then checks for updates whether or not
    ''' auto-updates is on.
    ''' </summary>
    Private Sub mnuCheckForUpdates_Click(sender As Object, e As EventArgs) Handles mnuCheckForUpdates.Click

        Dim frmUpdates As frmUpdateProgram = New frmUpdateProgram

        frmUpdates.chkAutoUpdates.Checked = My.Settings.AutoUpdates
        frmUpdates.ShowDialog()
        My.Settings.AutoUpdates = frmUpdates.chkAutoUpdates.Checked
        My.Settings.Save()
        frmUpdates.Dispose()
        frmUpdates = Nothing

        Dim Msg As String = CheckForProgramUpdates()

    End Sub

End Class
