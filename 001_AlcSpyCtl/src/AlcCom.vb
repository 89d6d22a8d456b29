' Logs in to a PBX over telnet, reads its date, starts the t3 trace command and turns the trace
' output into call events for a host. Connect stores the settings and queues ConnectProcedure on a
' pool thread. Its InteractiveSession loop sends the user name, password, "date -I" and "t3" in
' turn, while DataAvailable, fed by the wrapper's DataAvailable event, advances the shared ls
' state by matching prompts and replies. Once the trace runs, DataInBuffer splits received text
' into lines, AnalizeLine groups them into segments that begin at a "(digits:digits)" line, and
' Add_Seg2Call merges each finished segment into Call_List by call reference. When a call reaches
' a final state, Print_t3Call applies the line-number, direction, facility and cause filters, then
' raises Newcall, Log2DB and the log events. Exceptions caught in the handlers are reported as
' text through TelComErr.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports AlcEntSpyLib


Public Class AlcCom

    ''' <summary>
    ''' Declared WithEvents so tel_DataAvailable and tel_Disconnected receive its events. Init
    ''' replaces it and Disconnect sets it to Nothing, so after Disconnect the object needs Connect
    ''' (which runs Init) before tel is used again.
    ''' </summary>
    Private WithEvents tel As TelnetWrapper

    ''' <summary>
    ''' Keeps the InteractiveSession loop running. Init sets it to True; it is cleared when the
    ''' trace has started, by Disconnect, and by tel_Disconnected when the connection drops.
    ''' </summary>
    Public DoLogin As Boolean
    ''' <summary>
    ''' Text after the last CRLF of the previous chunk given to DataInBuffer. A line split across
    ''' two received chunks is joined with it before it is tested.
    ''' </summary>
    Private LineRest As String

    ''' <summary>
    ''' Segment currently being built from trace lines. AnalizeLine merges it into Call_List and
    ''' replaces it whenever a new segment header line arrives.
    ''' </summary>
    Private seg As t3Event_Segment  ' Event segment

    ''' <summary>
    ''' Open calls keyed by call reference. Entries are added for new-call segments and removed once
    ''' the call reaches a final state, or the call proceeding state when IncomingAlerted is set;
    ''' Print_Call_List enumerates it as DictionaryEntry items.
    ''' </summary>
    Private Call_List As t3Call_List            'Call list
    ''' <summary>
    ''' Number shown in the one-line segment summary in TestLine. It grows by one per printed
    ''' summary and is reset to zero by Init.
    ''' </summary>
    Private Event_Num As Integer                'Event Num
    ''' <summary>
    ''' Session state, written both by DataAvailable on received text and by InteractiveSession on
    ''' the pool thread; together they step it forward through the order of the LogState values.
    ''' </summary>
    Public ls As LogState
    ''' <summary>
    ''' Newcall, Log2DB, SetCallNum and LogFilteredText are raised only from Print_t3Call, for calls
    ''' that pass the filters. Handlers can run on the pool thread that runs InteractiveSession,
    ''' because PrintInfo is called from there.
    ''' </summary>
    Event Newcall(ByVal t3call As t3Call)       'Event newcall detected
    Event InfoText(ByVal txt As String)         'Event text information scanner only
    Event InfoEcho(ByVal txt As String)         'Event text information scanner only
    ''' <summary>
    ''' Raised once by ParseDate, carrying the date read from the reply to "date -I"; only the date
    ''' part is set.
    ''' </summary>
    Event PBXDate(ByVal d As Date)             'Event PBX Date
    Event LogUnfilteredText(ByVal txt As String)
    Event LogFilteredText(ByVal txt As String)  'Event LogText
    Event Log2DB(ByVal t3c As t3Call, ByVal d As Date)
    Event SetCallNum(ByVal cn As Integer)
    ''' <summary>
    ''' Carries the method name and the full exception text. Init, Connect and Disconnect have no
    ''' handler, so their exceptions reach the caller instead of this event.
    ''' </summary>
    Event TelComErr(ByVal ErrTxt As String)
    Event Ready()

    ''' <summary>
    ''' DataAvailable moves a waiting state to an acting state (StartSession to Login, Logged to
    ''' Password, Authenticated to CommandLine, date_ask to date_ans, Spy_Starting to Spy_Started).
    ''' InteractiveSession moves each acting state on to the next waiting state when it sends a
    ''' command.
    ''' </summary>
    Public Enum LogState
        StartSession
        Login
        Logged
        Password
        Authenticated
        CommandLine
        date_ask
        date_ans
        Spy_Starting
        Spy_Started
        Disconnected
    End Enum

#Region "Configuration Properties"
    '******************************************************************
    '* Configuration Properties
    '******************************************************************
    Dim mCauBusy As Boolean
    ''' <summary>
    ''' The Cau flags are read by VerifyCause. A finished call is reported only when the flag for
    ''' its cause is set, so with every Cau flag False no call passes Print_t3Call.
    ''' </summary>
    Dim mCauCircuitNotAv As Boolean
    Dim mCauMessageNotCompat As Boolean
    Dim mCauNoAnswer As Boolean
    Dim mCauNormCC As Boolean
    Dim mCauConnected As Boolean
    Dim mCauUnknown As Boolean
    Dim mCauUnalocated As Boolean
    ''' <summary>
    ''' Host and port are held as text. Connect converts the port with Convert.ToInt32, so a
    ''' non-numeric or out-of-range port throws on the caller's thread before any work is queued.
    ''' </summary>
    Dim mIP As String
    Dim mPort As String
    ''' <summary>
    ''' These three are not sent. They are texts searched for, ignoring case, in received data to
    ''' detect the login prompt, the password prompt and the command prompt.
    ''' </summary>
    Dim mLogin As String
    Dim mPasswdPrompt As String
    Dim mPrompt As String
    ''' <summary>
    ''' User and password are sent as typed, each followed by tel.CRLF, when the matching prompt has
    ''' been seen.
    ''' </summary>
    Dim mUser As String
    Dim mPasswd As String
    ''' <summary>
    ''' One number, or several separated by semicolons; a blank filter lets every call through (see
    ''' CheckFilter).
    ''' </summary>
    Dim mLineNumberFilter As String
    Dim mDebugVer As Boolean
    ''' <summary>
    ''' When True, raw trace lines are not echoed through InfoText; segment summaries and filtered
    ''' calls are still raised.
    ''' </summary>
    Dim mFilterOutputOnly As Boolean
    ''' <summary>
    ''' When set, calls in that direction whose Facility flag is set are not reported.
    ''' </summary>
    Dim mFacilityIn As Boolean
    Dim mFacilityOut As Boolean
    ''' <summary>
    ''' A call is reported only if the flag for its direction is set; with both False, Print_t3Call
    ''' reports nothing.
    ''' </summary>
    Dim mIncoming As Boolean
    Dim mOutgoing As Boolean
    ''' <summary>
    ''' When True, a call that reaches the call proceeding state is reported and removed from
    ''' Call_List at once, instead of waiting for connect or release.
    ''' </summary>
    Dim mIncomingAlerted As Boolean

    '******************************************************************
    '* LineNumberFilter property
    '* get/write the line number filter string
    '******************************************************************
    Property LineNumberFilter() As String
        Get
            Return mLineNumberFilter
        End Get
        Set(ByVal Value As String)
            mLineNumberFilter = Value
        End Set
    End Property

    '******************************************************************
    '* DebugVer property
    '* get/write Debug mode boolean
    '******************************************************************
    Property DebugVer() As Boolean
        Get
            Return mDebugVer
        End Get
        Set(ByVal Value As Boolean)
            mDebugVer = Value
        End Set
    End Property

    '******************************************************************
    '* FilterOutputOnly property
    '* get/write filter output only boolean
    '******************************************************************
    Property FilterOutputOnly() As Boolean
        Get
            Return mFilterOutputOnly
        End Get
        Set(ByVal Value As Boolean)
            mFilterOutputOnly = Value
        End Set
    End Property

    '******************************************************************
    '* FacilityIn property
    '* get/write Facility incoming filtert boolean
    '******************************************************************
    Property FacilityIn() As Boolean
        Get
            Return mFacilityIn
        End Get
        Set(ByVal Value As Boolean)
            mFacilityIn = Value
        End Set
    End Property

    '******************************************************************
    '* FacilityOut property
    '* get/write Facility outgoing filtert boolean
    '******************************************************************
    Property FacilityOut() As Boolean
        Get
            Return mFacilityOut
        End Get
        Set(ByVal Value As Boolean)
            mFacilityOut = Value
        End Set
    End Property

    '******************************************************************
    '* Incoming property
    '* get/write Incoming filter boolean
    '******************************************************************
    Property Incoming() As Boolean
        Get
            Return mIncoming
        End Get
        Set(ByVal Value As Boolean)
            mIncoming = Value
        End Set
    End Property

    '******************************************************************
    '* Outgoing property
    '* get/write Outgoing filter boolean
    '******************************************************************
    Property Outgoing() As Boolean
        Get
            Return mOutgoing
        End Get
        Set(ByVal Value As Boolean)
            mOutgoing = Value
        End Set
    End Property

    '******************************************************************
    '* IncomingAlerted property
    '* get/write Incoming Alerted filter boolean
    '******************************************************************
    Property IncomingAlerted() As Boolean
        Get
            Return mIncomingAlerted
        End Get
        Set(ByVal Value As Boolean)
            mIncomingAlerted = Value
        End Set
    End Property

    '******************************************************************
    '* CauBusy property
    '* get/write CauBusy filter boolean
    '******************************************************************
    Property CauBusy() As Boolean
        Get
            Return mCauBusy
        End Get
        Set(ByVal Value As Boolean)
            mCauBusy = Value
        End Set
    End Property

    '******************************************************************
    '* CauCircuitNotAv property
    '* get/write CauCircuitNotAv filter boolean
    '******************************************************************
    Property CauCircuitNotAv() As Boolean
        Get
            Return mCauCircuitNotAv
        End Get
        Set(ByVal Value As Boolean)
            mCauCircuitNotAv = Value
        End Set
    End Property

    '******************************************************************
    '* CauMessageNotCompat property
    '* get/write CauMessageNotCompat filter boolean
    '******************************************************************
    Property CauMessageNotCompat() As Boolean
        Get
            Return mCauMessageNotCompat
        End Get
        Set(ByVal Value As Boolean)
            mCauMessageNotCompat = Value
        End Set
    End Property

    '******************************************************************
    '* CauNoAnswer property
    '* get/write CauNoAnswer filter boolean
    '******************************************************************
    Property CauNoAnswer() As Boolean
        Get
            Return mCauNoAnswer
        End Get
        Set(ByVal Value As Boolean)
            mCauNoAnswer = Value
        End Set
    End Property

    '******************************************************************
    '* CauNormCC property
    '* get/write CauNormCC filter boolean
    '******************************************************************
    Property CauNormCC() As Boolean
        Get
            Return mCauNormCC
        End Get
        Set(ByVal Value As Boolean)
            mCauNormCC = Value
        End Set
    End Property

    '******************************************************************
    '* CauConnected property
    '* get/write CauConnected filter boolean
    '******************************************************************
    Property CauConnected() As Boolean
        Get
            Return mCauConnected
        End Get
        Set(ByVal Value As Boolean)
            mCauConnected = Value
        End Set
    End Property

    '******************************************************************
    '* CauUnknown property
    '* get/write CauUnknown filter boolean
    '******************************************************************
    Property CauUnknown() As Boolean
        Get
            ' VerifyCause lets this one flag cover two causes: ecUnknown and ecUnspecified.
            Return mCauUnknown
        End Get
        Set(ByVal Value As Boolean)
            mCauUnknown = Value
        End Set
    End Property

    '******************************************************************
    '* CauUnalocated property
    '* get/write CauUnalocated filter boolean
    '******************************************************************
    Property CauUnalocated() As Boolean
        Get
            Return mCauUnalocated
        End Get
        Set(ByVal Value As Boolean)
            mCauUnalocated = Value
        End Set
    End Property

    '******************************************************************
    '* IP property
    '******************************************************************
    Property IP() As String
        Get
            Return mIP
        End Get
        Set(ByVal Value As String)
            mIP = Value
        End Set
    End Property

    '******************************************************************
    '* Port property
    '******************************************************************
    Property Port() As String
        Get
            Return mPort
        End Get
        Set(ByVal Value As String)
            mPort = Value
        End Set
    End Property

    '******************************************************************
    '* Login property
    '******************************************************************
    Property Login() As String
        Get
            Return mLogin
        End Get
        Set(ByVal Value As String)
            mLogin = Value
        End Set
    End Property

    '******************************************************************
    '* PasswdPrompt property
    '******************************************************************
    Property PasswdPrompt() As String
        Get
            Return mPasswdPrompt
        End Get
        Set(ByVal Value As String)
            mPasswdPrompt = Value
        End Set
    End Property

    '******************************************************************
    '* Prompt property
    '******************************************************************
    Property Prompt() As String
        Get
            Return mPrompt
        End Get
        Set(ByVal Value As String)
            mPrompt = Value
        End Set
    End Property

    '******************************************************************
    '* User property
    '******************************************************************
    Property User() As String
        Get
            Return mUser
        End Get
        Set(ByVal Value As String)
            mUser = Value
        End Set
    End Property

    '******************************************************************
    '* Passwd property
    '******************************************************************
    Property Passwd() As String
        Get
            Return mPasswd
        End Get
        Set(ByVal Value As String)
            mPasswd = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Runs Init so that a new object already has a segment, an empty call list and a telnet
    ''' wrapper before any property is set or Connect is called.
    ''' </summary>
    Public Sub New()
        Init()
    End Sub


    '******************************************************************
    '* Init()
    '******************************************************************
    Public Sub Init()
        ' Resets the per-session state only. The filter and connection fields are left alone, so
        ' ConfigCallFilter settings survive a reconnect, while calls still open from an earlier
        ' session are dropped without being reported.
        seg = Nothing
        seg = New t3Event_Segment

        Event_Num = 0

        ' Starting in StartSession makes DataAvailable wait for the login prompt before anything
        ' is sent.
        ls = LogState.StartSession

        Call_List = Nothing
        Call_List = New t3Call_List

        ' Must be True before InteractiveSession starts, or its loop ends at once and no login is
        ' sent.
        DoLogin = True

        '*********************************
        'Init Tel
        tel = New TelnetWrapper

    End Sub

    '******************************************************************
    '* ConfigCallFilter()
    '******************************************************************
    Public Sub ConfigCallFilter(ByVal _FilterOutputOnly As Boolean, _
                                ByVal _CauBusy As Boolean, _
                                ByVal _CauCircuitNotAv As Boolean, _
                                ByVal _CauMessageNotCompat As Boolean, _
                                ByVal _CauNoAnswer As Boolean, _
                                ByVal _CauNormCC As Boolean, _
                                ByVal _CauConnected As Boolean, _
                                ByVal _CauUnknown As Boolean, _
                                ByVal _CauUnalocated As Boolean, _
                                ByVal _FacilityIn As Boolean, _
                                ByVal _FacilityOut As Boolean, _
                                ByVal _Incoming As Boolean, _
                                ByVal _Outgoing As Boolean, ByVal _IncomingAlerted As Boolean)
        ' Filtering happens in Print_t3Call when a call finishes, so new flag values apply to
        ' calls reported after this call, including calls that were already open.
        FilterOutputOnly = _FilterOutputOnly

        CauBusy = _CauBusy
        CauCircuitNotAv = _CauCircuitNotAv
        CauMessageNotCompat = _CauMessageNotCompat
        CauNoAnswer = _CauNoAnswer
        CauNormCC = _CauNormCC
        CauConnected = _CauConnected
        CauUnknown = _CauUnknown
        CauUnalocated = _CauUnalocated

        FacilityIn = _FacilityIn
        FacilityOut = _FacilityOut

        Incoming = _Incoming
        Outgoing = _Outgoing

        IncomingAlerted = _IncomingAlerted

    End Sub


    '******************************************************************
    '* ConnectProcedure()
    '******************************************************************
    Private Sub ConnectProcedure(ByVal Params As Object)
        ' Runs on a thread-pool thread. Connect blocks here, and InteractiveSession then loops
        ' until the trace has started, so the caller of Connect is never held up by the login.
        Try
            tel.Connect()
            PrintInfo("Connected" & vbCrLf)
            ' ls is set again after the connection opens, so the loop starts by waiting for the
            ' login prompt.
            ls = LogState.StartSession
            InteractiveSession()
        Catch ex As Exception
            ' Nothing above this pool thread would catch it, so it is reported here.
            TelComError("ConnectProcedure Error " & ex.ToString)
        End Try
    End Sub


    '******************************************************************
    '* Connect()
    '******************************************************************
    Public Sub Connect(ByVal _IP As String, ByVal _Port As String, _
            ByVal _Login As String, ByVal _PasswdPrompt As String, ByVal _Prompt As String, ByVal _User As String, ByVal _Passwd As String)

        ' Init runs first because it replaces tel; the wrapper settings below must be applied to
        ' the new instance.
        Init()
        IP = _IP
        Port = _Port
        Login = _Login
        PasswdPrompt = _PasswdPrompt
        Prompt = _Prompt
        User = _User
        Passwd = _Passwd

        ' The wrapper is configured on the caller's thread. A bad port value therefore fails here
        ' rather than inside the queued work item.
        tel.TerminalType = "NETWORK-VIRTUAL-TERMINAL"
        tel.Hostname = _IP
        tel.Port = Convert.ToInt32(_Port)

        PrintInfo("Connecting..." & vbCrLf)
        ' Connect returns before the connection exists. Progress arrives through InfoText
        ' ("Connected", then the state names), completion through Ready, and failures through
        ' TelComErr.
        Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf ConnectProcedure), Nothing)

    End Sub

    '******************************************************************
    '* Disconnect()
    '******************************************************************
    Public Sub Disconnect()

        ' Clearing DoLogin first makes a running InteractiveSession loop stop on its next pass,
        ' before the connection is closed under it.
        DoLogin = False

        PrintInfo("Disconnecting..." & vbCrLf)
        tel.Send(Chr(3))

        tel.Send("exit" & vbCrLf)
        DoLogin = False
        tel.Disconnect()
        ' After this, any further Send or Disconnect on this object fails until Connect has run
        ' Init again.
        tel = Nothing

        ' Calls still open go through the same filters in Print_t3Call, so any that pass are
        ' raised as Newcall and Log2DB here. They are not removed from Call_List.
        If (Call_List.Count > 0) Then
            Print_Call_List()
        End If

    End Sub

    '******************************************************************
    '* InteractiveSession()
    '******************************************************************
    Public Sub InteractiveSession()

        Try
            ' Receive returns before the loop starts. Received text then reaches DataAvailable
            ' through the wrapper's event while this loop polls ls.
            tel.Receive()

            ' Each step sends one command and moves to a state that waits for the reply, so every
            ' command goes out once. The waiting state is set before the command is sent, so a
            ' quick reply is not checked against the old state. DataAvailable sets the states
            ' checked here from received text. The loop ends when the trace has started or when
            ' Disconnect or a dropped connection clears DoLogin.
            Do While (DoLogin)
                System.Windows.Forms.Application.DoEvents()
                If (ls = LogState.Login) Then
                    ls = LogState.Logged
                    tel.Send(User & tel.CRLF)
                    PrintInfo(ls.ToString & vbCrLf)
                End If

                If (ls = LogState.Password) Then
                    ls = LogState.Authenticated
                    tel.Send(Passwd & tel.CRLF)
                    PrintInfo(ls.ToString & vbCrLf)
                End If

                If (ls = LogState.CommandLine) Then
                    ls = LogState.date_ask
                    tel.Send("date -I" & tel.CRLF)
                    PrintInfo(ls.ToString & vbCrLf)
                End If

                If (ls = LogState.date_ans) Then
                    ls = LogState.Spy_Starting
                    tel.Send("t3" & tel.CRLF)
                    PrintInfo(ls.ToString & vbCrLf)
                End If

                ' Once the trace has started, the loop and ConnectProcedure end and the pool
                ' thread is released; from then on, trace lines are handled in DataAvailable
                ' alone.
                If (ls = LogState.Spy_Started) Then
                    DoLogin = False
                End If
                System.Threading.Thread.Sleep(10) 'recommend sleep of this thread - allows handling of other threads
            Loop

        Catch ex As Exception
            ' The connection is closed before the exception is rethrown to ConnectProcedure, which
            ' reports it through TelComErr.
            tel.Disconnect()
            Throw
        End Try

    End Sub

    '******************************************************************
    '* DataAvailable()
    '******************************************************************
    Public Sub DataAvailable(ByVal l As String)
        ' The checks below run in sequence on one chunk. Each one leads to a state that only
        ' InteractiveSession acts on, so a chunk advances the login by one step, except that a
        ' chunk reaching CommandLine also meets the CommandLine check below.
        Try

            ' While tracing, chunks skip the login checks and InfoEcho. They go to DataInBuffer
            ' without OneLine, so a partial last line waits in LineRest.
            If (ls = LogState.Spy_Started) Then
                DataInBuffer(l)
                Exit Sub
            End If

            If (ls = LogState.StartSession) Then
                ' The configured text may appear anywhere in the chunk and case is ignored; for
                ' example, "Login" matches a chunk containing "login: ".
                If (l.ToLower.IndexOf(Login.ToLower) >= 0) Then
                    ls = LogState.Login
                    PrintInfo(ls.ToString & vbCrLf)
                End If
            End If

            If (ls = LogState.Logged) Then
                If (l.ToLower.IndexOf(PasswdPrompt.ToLower) >= 0) Then
                    ls = LogState.Password
                    PrintInfo(ls.ToString & vbCrLf)
                End If
            End If

            If (ls = LogState.Authenticated) Then
                If (l.ToLower.IndexOf(Prompt.ToLower) >= 0) Then
                    ls = LogState.CommandLine
                    PrintInfo(ls.ToString & vbCrLf)
                End If
            End If

            ' The state stays CommandLine here; this only reports that the prompt was seen, and
            ' the date command is sent by InteractiveSession.
            If (ls = LogState.CommandLine) Then
                If (l.ToLower.IndexOf(Prompt.ToLower) >= 0) Then
                    PrintInfo(ls.ToString & vbCrLf)
                End If
            End If

            ' A chunk without a date, such as the command echo, leaves the state at date_ask. The
            ' state name is printed for every chunk, whether or not a date was found.
            If (ls = LogState.date_ask) Then
                If (ParseDate(l)) Then
                    ls = LogState.date_ans
                End If
                PrintInfo(ls.ToString & vbCrLf)
            End If

            ' Unlike the prompt checks, the words tested by Parse_mtracer are case-sensitive.
            ' Ready is raised once, on the thread that delivered the chunk.
            If (ls = LogState.Spy_Starting) Then
                If (Parse_mtracer(l)) Then
                    ls = LogState.Spy_Started
                    PrintInfo(ls.ToString & vbCrLf)
                    RaiseEvent Ready()
                End If
            End If

            ' Every chunk received before tracing is echoed, including the chunk that moves the
            ' state to Spy_Started.
            PrintEcho(l & vbCrLf)
        Catch ex As Exception
            TelComError("tel_DataAvailable Error " & ex.ToString)
            Exit Sub
        End Try
    End Sub

    '******************************************************************
    '* tel_DataAvailable()
    '******************************************************************
    Private Sub tel_DataAvailable(ByVal sender As Object, ByVal e As DataAvailableEventArgs) Handles tel.DataAvailable
        ' DataAvailable is Public, so text can also be fed in without the telnet wrapper.
        DataAvailable(e.Data)
    End Sub


    '******************************************************************
    '* tel_Disconnected()
    '******************************************************************
    Private Sub tel_Disconnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles tel.Disconnected
        ' Clearing DoLogin stops the login loop. In the Disconnected state, later text matches
        ' none of the checks in DataAvailable and is only echoed.
        Try
            DoLogin = False
            PrintInfo("Disconnected" & vbCrLf)
            ls = LogState.Disconnected
        Catch ex As Exception
            TelComError("tel_Disconnected Error " & ex.ToString)
            Exit Sub
        End Try
    End Sub


    '******************************************************************
    '* DataInBuffer()
    '******************************************************************
    Public Sub DataInBuffer(ByVal s As String, Optional ByVal OneLine As Boolean = False)
        Try
            ' OneLine treats the whole input as one finished line. For "A", the text becomes "A",
            ' CRLF, space, so "A" is tested at once and a single space is kept as the new
            ' LineRest.
            If OneLine Then
                s = s & vbCrLf & " "
            End If
            ' Every element but the last is a complete line; the last is the text after the final
            ' CRLF, or empty when the chunk ends with CRLF. Example: LineRest "ab" and chunk "c",
            ' CRLF, "d", CRLF, "ef" test "abc" and then "d", and keep "ef".
            Dim Lines() As String = Split(s, vbCrLf)
            Dim i As Integer

            For i = 0 To Lines.Length - 2
                If (LineRest Is Nothing) Then
                    TestLine(Lines(i))
                Else
                    TestLine(LineRest & Lines(i))
                    ' Cleared after first use so the held text is prefixed to the first line of
                    ' the chunk only.
                    LineRest = Nothing
                End If
            Next i

            LineRest = Lines(Lines.Length - 1)
        Catch ex As Exception
            TelComError("DataInBuffer Error " & ex.ToString)
            Exit Sub
        End Try
    End Sub

    '******************************************************************
    '* TestLine()
    '******************************************************************
    Private Sub TestLine(ByVal s As String)
        Dim txtPrint As String
        Try
            ' AnalizeLine returns the result of seg.AppendLine. A summary is printed when that
            ' result is True, the segment has both numbers and a defined state, and it has not
            ' been printed yet. The Printed flag limits each segment to one summary however many
            ' lines follow.
            If AnalizeLine(s) Then
                If Not (seg Is Nothing) And Not seg.Printed And Not (seg.CalledID Is Nothing) And (seg.CalledID.Length > 0) And Not (seg.CallingID Is Nothing) And (seg.CallingID.Length > 0) And (seg.StateID <> t3Event_Segment.ConnState.csUndefined) Then

                    ' Negative widths pad on the right. For example, Event_Num 7 is written as "7"
                    ' followed by nine spaces, so the columns line up.
                    txtPrint = String.Format("Event Num: {0,-10}   CallerID: {1,-20} -> CallingID: {2,-20} * {3}", Event_Num, seg.CallingID, seg.CalledID, seg.StateID)
                    Event_Num += 1

                    seg.Printed = True
                    PrintInfo(txtPrint & vbCrLf)

                End If

            End If

            ' Raw lines go to InfoText unless FilterOutputOnly is set. This is independent of the
            ' summary above.
            If Not FilterOutputOnly Then
                PrintInfo(s & vbCrLf)
            End If

            ' TestLine is reached only through DataInBuffer, which DataAvailable calls only in
            ' Spy_Started. DebugVer therefore matters only when DataInBuffer is called directly in
            ' another state.
            If ls = LogState.Spy_Started Or DebugVer Then
                RaiseEvent LogUnfilteredText(s & vbCrLf)
            End If

        Catch ex As Exception
            TelComError("DataInBuffer Error " & ex.ToString)
            Exit Sub
        End Try
    End Sub

    '******************************************************************
    '* AnalizeLine()
    '******************************************************************
    Private Function AnalizeLine(ByVal s As String) As Boolean
        Try
            AnalizeLine = False
            ' A line containing "(digits:digits)", for example "(12:345)", begins a new segment.
            ' The previous segment is merged first, and a call it completes is reported before the
            ' new segment takes this line as its first line.
            Dim myRegex As New Regex("\(([0-9]+):([0-9]+)\)")
            If myRegex.IsMatch(s) Then
                Dim c As t3Call
                c = Add_Seg2Call(seg)
                If Not (c Is Nothing) Then
                    Print_t3Call(c)
                End If
                seg = New t3Event_Segment
                ' The result tells TestLine whether the segment accepted the line. On an exception
                ' the function returns False after reporting it.
                AnalizeLine = seg.AppendLine(s)
            Else
                AnalizeLine = seg.AppendLine(s)
            End If
        Catch ex As Exception
            TelComError("AnalizeLine Error " & ex.ToString)
            Exit Function
        End Try
    End Function

    '******************************************************************
    '* CheckFilter()
    '******************************************************************
    Private Function CheckFilter(ByVal sCalledID As String, ByVal CallingID As String) As Boolean
        Dim bRet As Boolean
        Dim Lines() As String
        Dim lcount As Integer
        Dim i As Integer
        Dim LineNumberFiltertmp As String

        Try

            bRet = False

            ' A blank or all-space filter lets every call pass.
            LineNumberFiltertmp = Trim(LineNumberFilter)
            If Len(LineNumberFiltertmp) = 0 Then
                bRet = True
                Exit Try
            End If

            lcount = LineNumberFiltertmp.IndexOf(";")
            If lcount > -1 Then
                ' Entries are trimmed and must equal a number exactly; no partial match is made.
                ' Example: filter "100; 200" and CallingID "200" passes on the second entry.
                Lines = Split(LineNumberFiltertmp, ";")
                lcount = Lines.Length

                For i = 0 To (lcount - 1)
                    If Trim(Lines(i)) = sCalledID Or Trim(Lines(i)) = CallingID Then
                        bRet = True
                        Exit For
                    End If
                Next
            Else
                ' With no semicolon, the whole trimmed filter must equal the called or the calling
                ' number.
                If LineNumberFiltertmp = sCalledID Or LineNumberFiltertmp = CallingID Then
                    bRet = True
                End If
            End If

        Catch ex As Exception
            TelComError("Print_t3Call Error " & ex.ToString)
            ' On an error the call is let through, so a bad filter does not hide calls.
            bRet = True
        End Try

        CheckFilter = bRet

    End Function

    '******************************************************************
    '* Print_t3Call()
    '******************************************************************
    Private Function Print_t3Call(ByVal t3c As t3Call) As Boolean
        Dim t As Date
        Dim s As String
        Dim bRet As Boolean = False
        Try
            s = ""
            t = Now()
            ' The caller passes trimmed numbers to CheckFilter, so spaces around the IDs in the
            ' call do not stop a match.
            If Not (t3c Is Nothing) Then
                If (CheckFilter(Trim(t3c.CalledID), Trim(t3c.CallingID))) Then

                    ' Example: with FacilityIn and Incoming both True, an incoming call with
                    ' Facility set gives (False Or False) and is not reported. With FacilityIn
                    ' False, the same call passes if its cause is enabled.
                    If (Not FacilityIn Or Not t3c.Facility) And Incoming And t3c.CallT = t3Event_Segment.CallType.ctIncomming And VerifyCause(t3c.Cause) Then
                        s = " -->> "
                        bRet = True
                    End If

                    ' CallT holds a single value, so at most one of the two branches sets the
                    ' arrow prefix.
                    If (Not FacilityOut Or Not t3c.Facility) And Outgoing And t3c.CallT = t3Event_Segment.CallType.ctOutgoing And VerifyCause(t3c.Cause) Then
                        s = " <<-- "
                        bRet = True
                    End If

                    If bRet Then
                        ' Log2DB gets the time of reporting, not a time read from the trace.
                        ' SetCallNum gets the number of calls still open, since a finished call
                        ' has already been removed from Call_List.
                        RaiseEvent Log2DB(t3c, Now)
                        s = s & t3c.ToString
                        RaiseEvent SetCallNum(Call_List.Count)
                        RaiseEvent LogFilteredText(s & vbCrLf)
                        RaiseEvent LogUnfilteredText(s & vbCrLf)
                        RaiseEvent Newcall(t3c)
                    End If


                End If
            End If
        Catch ex As Exception
            TelComError("Print_t3Call Error " & ex.ToString)
            Exit Function
        End Try
    End Function

    '******************************************************************
    '* Facility()
    '******************************************************************
    Private Function Facility(ByVal tc3 As t3Call) As String
        ' Maps the Facility flag to a one-character marker: "F" when set, a space otherwise.
        Facility = IIf(tc3.Facility, "F", " ")
    End Function

    '******************************************************************
    '* VerifyCause()
    '******************************************************************
    Private Function VerifyCause(ByVal cause As t3Event_Segment.EventCause) As Boolean
        ' Returns True only when the call's cause has its flag enabled. Example: a busy call with
        ' CauBusy False fails even if every other flag is True. Causes not listed here never pass.
        VerifyCause = (CauBusy And (cause = t3Event_Segment.EventCause.ecBusy)) _
                      Or (CauCircuitNotAv And (cause = t3Event_Segment.EventCause.ecReqeustedCircuitNotAvailable)) _
                      Or (CauMessageNotCompat And (cause = t3Event_Segment.EventCause.ecMessageNotCompatibleWithCallState)) _
                      Or (CauNoAnswer And (cause = t3Event_Segment.EventCause.ecNoAnswerFromUser)) _
                      Or (CauNormCC And (cause = t3Event_Segment.EventCause.ecNormalCallClearing)) _
                      Or (CauConnected And (cause = t3Event_Segment.EventCause.ecConnected)) _
                      Or (CauUnknown And ((cause = t3Event_Segment.EventCause.ecUnknown) Or (cause = t3Event_Segment.EventCause.ecUnspecified))) _
                      Or (CauUnalocated And (cause = t3Event_Segment.EventCause.ecUnallocatedNumber))
    End Function

    '******************************************************************
    '* Print_Call_List()
    '******************************************************************
    Private Sub Print_Call_List()
        ' Used at Disconnect for calls that never reached a final state. Each is filtered and
        ' reported like a finished call, and the list itself is left unchanged.
        PrintInfo(" REST of Call List Count" & Call_List.Count.ToString & vbCrLf)

        For Each entry As DictionaryEntry In Call_List
            Print_t3Call(CType(Call_List.Item(entry.Key), t3Call))
        Next

    End Sub

    '******************************************************************
    '* Add_Seg2Call()
    '******************************************************************
    Private Function Add_Seg2Call(ByVal seg As t3Event_Segment) As t3Call
        Dim tc As t3Call
        Dim ti As t3Call
        Add_Seg2Call = Nothing
        Try
            ' A segment without a call reference changes nothing, and the function returns
            ' Nothing.
            If Not (seg.Call_ref Is Nothing) Then
                ' A new call is only stored, not returned, so it is reported later, when a segment
                ' for the same reference brings it to a final state.
                If seg.NewCall Then
                    'Insert a new Call
                    ti = New t3Call
                    ti.Call_Ref = seg.Call_ref
                    ti.StateID = seg.StateID
                    ti.Channel = seg.Channel
                    ti.CallT = seg.CallT
                    ti.Call_Ref = seg.Call_ref
                    ti.CalledID = seg.CalledID
                    ti.CallingID = seg.CallingID
                    ti.ConnectedID = seg.ConnectedID
                    ti.Facility = seg.Facility
                    ti.Cpl = seg.Cpl
                    ti.Cryst = seg.Cryst
                    Try
                        ' If Add throws, the entry under that reference is removed and the new
                        ' call is added in its place, so a reused reference replaces the older
                        ' open call.
                        Call_List.Add(seg.Call_ref, ti)
                    Catch
                        Call_List.Remove(seg.Call_ref)
                        Call_List.Add(seg.Call_ref, ti)
                    End Try
                Else
                    'Modify an existing call entry if it exists
                    Try
                        ' Updates the stored call in place. A reference with no stored call leaves
                        ' tc Nothing, and the segment is ignored.
                        tc = CType(Call_List.Item(seg.Call_ref), t3Call)
                        If Not (tc Is Nothing) Then
                            ' State and cause are overwritten only when the segment carries a
                            ' known value, so an uninformative segment does not erase earlier
                            ' data.
                            If seg.StateID <> t3Event_Segment.ConnState.csUnknown Then
                                tc.StateID = seg.StateID
                            End If
                            If seg.Cause <> t3Event_Segment.EventCause.ecUnknown Then
                                tc.Cause = seg.Cause
                            End If
                            If seg.Channel.Length > 0 Then
                                tc.Channel = seg.Channel
                            End If
                            If seg.CalledID.Length > 0 Then
                                ' In the information state, called digits are appended; for
                                ' example, stored "12" plus segment "3" gives "123". In other
                                ' states the longer value wins, so a shorter later number never
                                ' truncates the stored one.
                                If seg.StateID = t3Event_Segment.ConnState.csInformation Then
                                    tc.CalledID = tc.CalledID & seg.CalledID
                                Else
                                    If seg.CalledID.Length > tc.CalledID.Length Then
                                        tc.CalledID = seg.CalledID
                                    End If
                                End If
                            End If
                            If seg.CallingID.Length > 0 Then
                                If seg.CallingID.Length > tc.CallingID.Length Then
                                    tc.CallingID = seg.CallingID
                                End If
                            End If
                            If seg.ConnectedID.Length > 0 Then
                                If seg.ConnectedID.Length > tc.ConnectedID.Length Then
                                    tc.ConnectedID = seg.ConnectedID
                                End If
                            End If
                            If seg.Cryst.Length > 0 Then
                                If seg.Cryst.Length > tc.Cryst.Length Then
                                    tc.Cryst = seg.Cryst
                                End If
                            End If
                            If seg.Cpl.Length > 0 Then
                                If seg.Cpl.Length > tc.Cpl.Length Then
                                    tc.Cpl = seg.Cpl
                                End If
                            End If
                            ' Facility only goes from False to True; once a segment sets it, later
                            ' segments cannot clear it.
                            If Not tc.Facility Then
                                tc.Facility = seg.Facility
                            End If

                            ' Connect, disconnect, release and release-complete end the call: it
                            ' is removed and returned so AnalizeLine can report it. Setup,
                            ' undefined and other states keep it open and return Nothing.
                            Select Case tc.StateID
                                Case t3Event_Segment.ConnState.csConnect
                                    Call_List.Remove(tc.Call_Ref)
                                    ' Forcing the cause to ecConnected makes CauConnected decide
                                    ' whether answered calls are reported, whatever cause the
                                    ' segment carried.
                                    tc.Cause = t3Event_Segment.EventCause.ecConnected
                                    Add_Seg2Call = tc
                                Case t3Event_Segment.ConnState.csDisconnect
                                    Call_List.Remove(tc.Call_Ref)
                                    Add_Seg2Call = tc
                                Case t3Event_Segment.ConnState.csReleased
                                    Call_List.Remove(tc.Call_Ref)
                                    Add_Seg2Call = tc
                                Case t3Event_Segment.ConnState.csRelComp
                                    Call_List.Remove(tc.Call_Ref)
                                    Add_Seg2Call = tc
                                Case t3Event_Segment.ConnState.csCallProc
                                    ' Call proceeding ends the call only when IncomingAlerted is
                                    ' set; otherwise the call stays open.
                                    If IncomingAlerted Then
                                        Call_List.Remove(tc.Call_Ref)
                                        Add_Seg2Call = tc
                                    End If
                                Case t3Event_Segment.ConnState.csSetup

                                Case t3Event_Segment.ConnState.csUndefined

                            End Select
                        End If
                    Catch e As t3ErrException
                        ' The message is replaced and the exception rethrown to the outer handler,
                        ' which writes it to LogFilteredText and InfoText instead of TelComErr.
                        e.Message = "Call Modify error"
                        Throw e
                    End Try
                End If
            End If
        Catch e As t3ErrException
            RaiseEvent LogFilteredText("Add_Seg2Call " & e.ToString & vbCrLf)
            PrintInfo(e.ToString & vbCrLf)
        Catch ex As Exception
            TelComError("Add_Seg2Call Error " & ex.ToString)
            Exit Function
        End Try
    End Function

    '******************************************************************
    '* ParseDate()
    '******************************************************************
    Private Function ParseDate(ByVal d As String) As Boolean
        Dim m As Match
        ParseDate = False
        Try
            ' Takes the first match: the year may have any number of digits, while month and day
            ' need exactly two. A month above 12 makes the Date constructor throw; the error is
            ' reported, False is returned, and the next chunk is tried while ls stays date_ask.
            Dim myRegex As New Regex("([0-9]+)-([0-9][0-9])-([0-9][0-9])")
            If myRegex.IsMatch(d) Then
                m = myRegex.Match(d)
                RaiseEvent PBXDate(New Date(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value)))
                ParseDate = True
            End If
        Catch ex As Exception
            TelComError("ParseDate Error " & ex.ToString)
            Exit Function
        End Try
    End Function

    '******************************************************************
    '* Parse_mtracer()
    '******************************************************************
    Private Function Parse_mtracer(ByVal d As String) As Boolean
        Try
            ' Matches either word anywhere in the chunk, with case sensitivity. On an exception
            ' the function returns False.
            If (d.IndexOf("mtracer") >= 0) Or (d.IndexOf("started") >= 0) Then
                Parse_mtracer = True
            Else
                Parse_mtracer = False
            End If
        Catch ex As Exception
            TelComError("Parse_mtracer Error " & ex.ToString)
            Exit Function
        End Try
    End Function


    '******************************************************************
    '* PrintInfo Event
    '******************************************************************
    Private Sub PrintInfo(ByVal txt As String)
        ' InfoText is raised on the calling thread, which can be the pool thread running
        ' InteractiveSession.
        RaiseEvent InfoText(txt)
    End Sub

    '******************************************************************
    '* PrintEcho Event
    '******************************************************************
    Private Sub PrintEcho(ByVal txt As String)
        RaiseEvent InfoEcho(txt)
    End Sub

    '******************************************************************
    '* TelComError Event
    '******************************************************************
    Private Sub TelComError(ByVal txt As String)
        ' Each handler in this class routes its exception here, so the host receives errors as
        ' text rather than as exceptions.
        RaiseEvent TelComErr(txt)
    End Sub

End Class
