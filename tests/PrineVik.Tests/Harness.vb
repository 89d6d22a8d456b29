Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports Mono.Data.Sqlite
Imports Xunit

' The program's state (gCfg, ErrLog, the registry and SELRODEX_Config.xml) is shared, so tests run
' one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmMain as the program does (Form1_Load, MainStart, SELRODEX_Config.xml beside the exe)
''' and feeds it calls by replaying trace lines through its AlcSpy.
''' </summary>
Module Harness

    Public ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(PrineVik.frmMain).Assembly.Location)
    Public ReadOnly SqlDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sql")
    Public Const RegPath As String = "SOFTWARE\Trius\TeliMan\"

    Public Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "selrodex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A config as the tests start from: PBX on 127.0.0.1, no phone book.</summary>
    Public Function NewConfig() As PrineVik.GlobalConfig
        Dim c As New PrineVik.GlobalConfig
        c.IP = "127.0.0.1"
        c.Port = "1"
        c.PbIniPath = Path.Combine(TempDir(), "missing.mdb")
        Return c
    End Function

    Public Sub WriteConfig(ByVal c As PrineVik.GlobalConfig)
        Using fs As New FileStream(Path.Combine(ExeDir, "SELRODEX_Config.xml"), FileMode.Create)
            Call New XmlSerializer(GetType(PrineVik.GlobalConfig)).Serialize(fs, c)
        End Using
    End Sub

    Public Sub SetReg(ByVal subKey As String, ByVal name As String, ByVal value As String)
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath & subKey)
            If value Is Nothing Then k.DeleteValue(name, False) Else k.SetValue(name, value)
        End Using
    End Sub

    Public Function OpenMain(ByVal c As PrineVik.GlobalConfig) As PrineVik.frmMain
        WriteConfig(c)
        Dim f As New PrineVik.frmMain
        f.Show()
        Pump(100)
        PushFilters(f)
        Return f
    End Function

    ''' <summary>
    ''' Pushes gCfg's filters to AlcSpy, as frmMain.Connect does once the licence gate is passed.
    ''' </summary>
    Public Sub PushFilters(ByVal f As PrineVik.frmMain)
        Dim c = PrineVik.gCfg
        f.AlcSpy.ConfigCallFilter(c.FilterOutputOnly, c.CauBusy, c.CauCircuitNotAv, c.CauMessageNotCompat, c.CauNoAnswer,
                                  c.CauNormCC, c.CauConnected, c.CuaUnknown, c.CauUnalocated, c.FacilityIn, c.FacilityOut,
                                  c.Incoming, c.Outgoing, c.IncomingAlerted)
        f.AlcSpy.LineNumberFilter = c.LineNumberFilter
    End Sub

    Public Sub CloseMain(ByVal f As PrineVik.frmMain)
        f.timConnect.Stop()
        f.Close()
        f.Dispose()
        Pump(50)
    End Sub

    ''' <summary>Runs the message loop for ms milliseconds, or until done() is True.</summary>
    Public Function Pump(ByVal ms As Integer, Optional ByVal done As Func(Of Boolean) = Nothing) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Return True
            Thread.Sleep(10)
        Loop
        Return done Is Nothing OrElse done()
    End Function

    ''' <summary>
    ''' Trace lines of an incoming call from sCalling to sCalled that ends busy, which the default
    ''' filters (CauBusy, Incoming) let through.
    ''' </summary>
    Public Function IncomingBusy(ByVal sCalling As String, ByVal sCalled As String, Optional ByVal n As Integer = 1) As String()
        Dim r As String = (n Mod 128).ToString("x2")
        Return {
            String.Format("({0}:1) message received SETUP  Call ref : {1}", n, r),
            "   cryst: 1 cpl: 2",
            "   CALLING_NUMBER  Num : " & sCalling,
            "   CALLED_NUMBER  Num : " & sCalled,
            "   CHANNEL_ID  -> B1 exclusive",
            String.Format("({0}:2) message sent DISCONNECT  Call ref : {1}", n, ((n Mod 128) Or &H80).ToString("x2")),
            "   cryst: 1 cpl: 2",
            "   CAUSE : USER BUSY"}
    End Function

    ''' <summary>
    ''' Replays the lines through frmMain's AlcSpy, as the control reads a trace, and waits until
    ''' frmMain has handled nCalls calls.
    ''' </summary>
    Public Function Replay(ByVal f As PrineVik.frmMain, ByVal nCalls As Integer, ByVal ParamArray lines As String()) As Integer
        Dim handled As Integer = 0
        Dim h As New AlcSpyCtl.ctlAlcSpy.NewCallEventHandler(Sub(t) Interlocked.Increment(handled))
        Dim file As String = Path.Combine(TempDir(), "trace.txt")
        Dim all As New List(Of String)(lines)
        all.Add("(999:1) end of trace")
        IO.File.WriteAllLines(file, all)
        AddHandler f.AlcSpy.NewCall, h
        f.AlcSpy.StartFileParsing(file)
        Pump(15000, Function() handled >= nCalls)
        Pump(200)
        RemoveHandler f.AlcSpy.NewCall, h
        Return handled
    End Function

    ''' <summary>
    ''' Runs each act in turn on the next modal window (frmConfiguration or a message box) from a
    ''' timer tick, as a user answering it would.
    ''' </summary>
    Public Sub WhenModal(ByVal ParamArray acts As Action(Of Form)())
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        Dim seen As New HashSet(Of Form)
        Dim n As Integer = 0
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms
                                   If fm.Modal AndAlso seen.Add(fm) Then
                                       n += 1
                                       If n = acts.Length Then t.Stop()
                                       acts(n - 1)(fm)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Public Function Answer(ByVal r As DialogResult) As Action(Of Form)
        Return Sub(fm) fm.DialogResult = r
    End Function

    Public Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Starts the SQL Server stand-in on a free loopback port with Robot.sql run against dbFile,
    ''' and returns its "server" setting, 127.0.0.1,port.
    ''' </summary>
    Public Function StartSqlServer(ByVal dbFile As String, ByRef p As Process) As String
        Dim port As Integer = FreePort()
        Dim psi As New ProcessStartInfo("mono", String.Format("SqlServerStandIn.exe {0} TeliMan geheim ""{1}"" ""{2}""",
                                        port, dbFile, Path.Combine(SqlDir, "Robot.sql")))
        psi.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        p = Process.Start(psi)
        Dim line As String = p.StandardOutput.ReadLine()
        Assert.Contains("listening", line)
        Dim reader As Process = p
        Call New Thread(Sub() reader.StandardOutput.ReadToEnd()) With {.IsBackground = True}.Start()
        Return "127.0.0.1," & port
    End Function

    Public Function Rows(ByVal f As PrineVik.frmMain) As List(Of String)
        Dim l As New List(Of String)
        For Each it As ListViewItem In f.FindListView.Items
            Dim cells As New List(Of String)
            For Each s As ListViewItem.ListViewSubItem In it.SubItems
                cells.Add(s.Text)
            Next
            l.Add(String.Join("|", cells))
        Next
        Return l
    End Function

    ''' <summary>Creates a SQLite file (an .mdb here) from the shipped SQL files.</summary>
    Public Function MakeDb(ByVal file As String, ByVal ParamArray sqlFiles As String()) As String
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            For Each s As String In sqlFiles
                Using cmd As New SqliteCommand(IO.File.ReadAllText(Path.Combine(SqlDir, s)), conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return file
    End Function

    Public Function Exec(ByVal file As String, ByVal sql As String, ByVal ParamArray values As Object()) As Integer
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                For Each v As Object In values
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Public Function Query(ByVal file As String, ByVal sql As String) As List(Of String)
        Dim l As New List(Of String)
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn), r = cmd.ExecuteReader()
                Do While r.Read()
                    Dim cells As New List(Of String)
                    For i As Integer = 0 To r.FieldCount - 1
                        cells.Add(Convert.ToString(r.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                    Next
                    l.Add(String.Join("|", cells))
                Loop
            End Using
        End Using
        Return l
    End Function

End Module
