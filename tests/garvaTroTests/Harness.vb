' Test helpers: the stand-in server in this process, one UI thread that runs belviTix as the program
' does, calls onto that thread, message boxes closed and recorded, and child runs of this program.
Imports System.Threading
Imports garvaTro

Friend Module Harness
    Friend Server As HsServer.HsHost
    Friend MainForm As belviTix
    Friend ReadOnly MessageBoxTexts As New List(Of String)
    Friend ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", ".."))
    Private pump As Control

    Friend Sub StartServer()
        Server = New HsServer.HsHost()
        Server.LoadDevices(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.txt"))
        Server.Start(HsServer.HsHost.DefaultPort)
    End Sub

    ''' <summary>Starts the UI thread, then belviTix on it, and waits for its startup to finish.</summary>
    Friend Sub StartProgram()
        ShowMainForm()
        WaitFor(Function() Util.StartupComplete AndAlso OnUi(Function() Not MainForm.lstLog.Visible), 60)
    End Sub

    Friend Sub ShowMainForm()
        StartUi()
        OnUi(Sub()
                 MainForm = New belviTix()
                 MainForm.Show()
             End Sub)
    End Sub

    ''' <summary>Starts the STA thread that runs the message loop and closes message boxes.</summary>
    Private Sub StartUi()
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(
            Sub()
                pump = New Control()
                pump.CreateControl()
                Dim h = pump.Handle
                Dim closer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler closer.Tick, AddressOf CloseMessageBoxes
                closer.Start()
                ready.Set()
                Application.Run()
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
    End Sub

    Friend ReadOnly Property Settings As garvaTro.My.MySettings
        Get
            Return garvaTro.My.MySettings.Default
        End Get
    End Property

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In New ArrayList(Application.OpenForms)
            ' Dialogs are closed undisposed; Mono's finalizer for one fails in GDI+ as End exits the process.
            GC.SuppressFinalize(f)
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                SyncLock MessageBoxTexts
                    MessageBoxTexts.Add(CStr(text))
                End SyncLock
                f.Close()
            End If
        Next
    End Sub

    Friend Sub OnUi(ByVal action As Action)
        pump.Invoke(action)
    End Sub

    Friend Function OnUi(Of T)(ByVal func As Func(Of T)) As T
        Return CType(pump.Invoke(func), T)
    End Function

    ''' <summary>Starts an action on the UI thread without waiting, for one that opens a modal dialog.</summary>
    Friend Function BeginUi(ByVal action As Action) As ManualResetEvent
        Dim done As New ManualResetEvent(False)
        pump.BeginInvoke(New Action(Sub()
                                        Try
                                            action()
                                        Finally
                                            done.Set()
                                        End Try
                                    End Sub))
        Return done
    End Function

    Friend Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Waits for an open form of type T, such as a dialog that BeginUi opened.</summary>
    Friend Function FindForm(Of T As Form)(Optional ByVal seconds As Integer = 15) As T
        Dim found As T = Nothing
        Try
            WaitFor(Function()
                        found = OnUi(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible))
                        Return found IsNot Nothing
                    End Function, seconds)
        Catch ex As TimeoutException
            Throw New TimeoutException(GetType(T).Name & " not shown; open: " & OnUi(Function() String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name & If(f.Visible, "", "(hidden)")))))
        End Try
        Return found
    End Function

    Friend Function TakeMessageBoxTexts() As List(Of String)
        SyncLock MessageBoxTexts
            Dim texts = New List(Of String)(MessageBoxTexts)
            MessageBoxTexts.Clear()
            Return texts
        End SyncLock
    End Function

    Friend Function ServerLog() As String
        Return Server.Command("logs")
    End Function

    ''' <summary>Runs this program again with --child and the given arguments; returns its exit code.</summary>
    Friend Function RunChild(ByVal ParamArray args As String()) As Integer
        Dim info As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName,
            """" & Reflection.Assembly.GetExecutingAssembly().Location & """ --child " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        info.UseShellExecute = False
        Using p = Process.Start(info)
            If Not p.WaitForExit(120000) Then p.Kill()
            Return p.ExitCode
        End Using
    End Function

    Friend Function ScriptFolder(ByVal name As String) As String
        Return Path.Combine(Root, name)
    End Function
End Module
