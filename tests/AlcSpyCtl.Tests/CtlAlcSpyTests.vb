' ctlAlcSpy as a host uses it: login to the PBX stand-in (run in process), the trace's calls through
' the filters, replay of a saved trace, and Disconnect. examples/sample.trace holds an open call
' (84, CALL PROC), an incoming busy call (81, to 45), an outgoing call (82, to 999, cause MESSAGE NOT
' COMPATIBLE) and an incoming connected facility call (83, from 777).
Imports System.IO
Imports System.Threading
Imports AlcSpyCtl
Imports PbxStandIn
Imports Xunit

Public Class CtlAlcSpyTests

    ' ConfigCallFilter's 14 flags in order: FilterOutputOnly; causes Busy, CircuitNotAv, MessageNotCompat,
    ' NoAnswer, NormCC, Connected, Unknown, Unalocated; FacilityIn, FacilityOut; Incoming, Outgoing;
    ' IncomingAlerted.
    Const AllOn As String = "01111111100110"
    Private Shared ReadOnly TraceFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.trace")
    Const Wait As Integer = 15000

    ''' <summary>Records the control's reports; Seen is set when WaitFor comes as info or echo text.</summary>
    Private Class Host
        Public ReadOnly Spy As New ctlAlcSpy()
        Public ReadOnly Calls As New List(Of String), Logged As New List(Of String), Counts As New List(Of Integer)
        Public ReadOnly IsReady As New ManualResetEvent(False), Seen As New ManualResetEvent(False)
        Public PbxDate As Date, Info As String = "", WaitFor As String = "(5:1)"

        Sub New(ByVal flags As String, Optional ByVal lineFilter As String = "")
            Dim f(13) As Boolean
            For i As Integer = 0 To 13 : f(i) = flags(i) = "1"c : Next
            Spy.ConfigCallFilter(f(0), f(1), f(2), f(3), f(4), f(5), f(6), f(7), f(8), f(9), f(10), f(11), f(12), f(13))
            Spy.LineNumberFilter = lineFilter
            AddHandler Spy.NewCall, Sub(c) Calls.Add(c.Call_Ref)
            AddHandler Spy.Log2DB, Sub(c, d) Logged.Add(c.Call_Ref)
            AddHandler Spy.SetCallNum, Sub(n) Counts.Add(n)
            AddHandler Spy.Ready, Sub() IsReady.Set()
            AddHandler Spy.PBXDate, Sub(d) PbxDate = d
            AddHandler Spy.InfoText, AddressOf Text
            AddHandler Spy.InfoEcho, AddressOf Text
        End Sub

        Private Sub Text(ByVal t As String)
            Info &= t
            If t.Contains(WaitFor) Then Seen.Set()
        End Sub

        Function Connect(ByVal srv As PbxServer, ByVal passwd As String) As Host
            Spy.Connect("127.0.0.1", srv.Port.ToString(), "login", "Password", "Romprise", "user", passwd)
            Return Me
        End Function

        ''' <summary>
        ''' Replays the trace, then waits until the replay has closed the file: TestFileReader keeps
        ''' one reader for all replays, so the next one must not start before.
        ''' </summary>
        Sub Replay()
            Spy.StartFileParsing(TraceFile)
            Assert.True(Seen.WaitOne(Wait))
            For i As Integer = 1 To 500
                Try
                    Using New FileStream(TraceFile, FileMode.Open, FileAccess.Read, FileShare.None)
                    End Using
                    Exit For
                Catch ex As IOException
                    Thread.Sleep(10)
                End Try
            Next
        End Sub

        ReadOnly Property Reported() As String
            Get
                Return String.Join(",", Calls)
            End Get
        End Property
    End Class

    Private Shared Function StartPbx() As PbxServer
        Dim srv As New PbxServer(0, "user", "secret", "Romprise> ", TraceFile)
        srv.Start()
        Return srv
    End Function

    <Fact>
    Public Sub Connect_LogsIn_ReachesReadyWithPbxDate()
        Using srv As PbxServer = StartPbx()
            Dim h As Host = New Host(AllOn).Connect(srv, "secret")
            Assert.True(h.IsReady.WaitOne(Wait))
            Assert.Equal(Date.Today, h.PbxDate)
            h.Spy.Disconnect()
        End Using
    End Sub

    <Fact>
    Public Sub Connect_WrongPasswordOrNoPbx_StopsShortOfReady()
        Dim port As String
        Using srv As PbxServer = StartPbx()
            port = srv.Port.ToString()
            Dim h As New Host(AllOn)
            h.WaitFor = "Login incorrect"
            h.Connect(srv, "wrong")
            Assert.True(h.Seen.WaitOne(Wait))
            Assert.False(h.IsReady.WaitOne(0))
            Assert.Equal(AlcCom.LogState.Authenticated, h.Spy.TelCom.ls)
            h.Spy.Disconnect()
        End Using

        ' With nothing listening, the failed connect is reported, not left to end the process.
        Dim failed As New ManualResetEvent(False)
        Dim h2 As New Host(AllOn)
        AddHandler h2.Spy.TelComErr, Sub(t) If t.StartsWith("ConnectProcedure Error") Then failed.Set()
        h2.Spy.Connect("127.0.0.1", port, "login", "Password", "Romprise", "user", "secret")
        Assert.True(failed.WaitOne(Wait))
        Assert.Equal(AlcCom.LogState.Disconnected, h2.Spy.TelCom.ls)
    End Sub

    <Fact>
    Public Sub LiveTrace_ReportsFinishedCalls_AndDisconnectReportsOpenCall()
        Using srv As PbxServer = StartPbx()
            Dim h As Host = New Host(AllOn).Connect(srv, "secret")
            Assert.True(h.Seen.WaitOne(Wait))
            Assert.Equal("81,82,83", h.Reported)
            h.Spy.Disconnect()
            Assert.Equal("81,82,83,84", h.Reported)
            Assert.Equal(h.Calls, h.Logged)
            Assert.Equal({1, 1, 1, 1}, h.Counts)
        End Using
    End Sub

    <Fact>
    Public Sub StartFileParsing_ReplaysCalls_AndSummarisesSegments()
        Dim h As New Host(AllOn)
        h.Replay()
        Assert.Equal("81,82,83", h.Reported)
        Assert.Contains("CallerID: 123", h.Info)
    End Sub

    <Fact>
    Public Sub StartFileParsing_MissingFile_Throws()
        Dim h As New Host(AllOn)
        Assert.Throws(Of FileNotFoundException)(Sub() h.Spy.StartFileParsing(TraceFile & ".missing"))
    End Sub

    <Theory>
    <InlineData("00010000000110", "", "82")>          ' cause MESSAGE NOT COMPATIBLE alone
    <InlineData("00000010000110", "", "83")>          ' a connected call has the cause Connected
    <InlineData("01111111100010", "", "82")>          ' outgoing only
    <InlineData("01111111110110", "", "81,82")>       ' FacilityIn leaves the incoming facility call out
    <InlineData("01111111100111", "", "84,81,82,83")> ' IncomingAlerted ends a call at CALL PROC
    <InlineData(AllOn, "45; 999", "81,82")>           ' line-number list: called numbers
    <InlineData(AllOn, "777", "83")>                  ' single line number: calling number
    Public Sub Filters_ReportOnlyCallsThatPass(ByVal flags As String, ByVal lineFilter As String, ByVal expected As String)
        Dim h As New Host(flags, lineFilter)
        h.Replay()
        Assert.Equal(expected, h.Reported)
        Assert.Equal(h.Calls, h.Logged)
    End Sub

End Class
