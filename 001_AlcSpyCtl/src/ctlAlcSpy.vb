''' <summary>
''' Wraps an AlcCom instance as a control, so a host form can configure it, connect it and listen to
''' it in one place. Every property reads and writes straight through to TelCom and keeps no copy.
''' The action methods hand their arguments to the matching TelCom method. Each TelCom event is
''' caught by a Handles method and raised again as this control's own event. TelCom is created in
''' the constructor, and StartFileParsing feeds lines from a file into that same TelCom on a
''' separate thread.
''' </summary>
Public Class ctlAlcSpy


#Region "events delegates"
    ''' <summary>
    ''' Each delegate has the same parameter list as the TelCom event it is paired with below, so
    ''' the forwarding handlers pass the arguments through unchanged.
    ''' </summary>
    Public Delegate Sub InfoEchoEventHandler(ByVal txt As String)
    Public Delegate Sub InfoTextEventHandler(ByVal txt As String)
    Public Delegate Sub NewCallEventHandler(ByVal t3c As t3Call)
    Public Delegate Sub PBXDateEventHandler(ByVal d As DateTime)
    Public Delegate Sub LogUnfilteredTextEventHandler(ByVal txt As String)
    Public Delegate Sub LogFilteredTextEventHandler(ByVal txt As String)
    Public Delegate Sub Log2DBEventHandler(ByVal t3c As t3Call, ByVal d As DateTime)
    Public Delegate Sub SetCallNumEventHandler(ByVal cn As Integer)
    Public Delegate Sub TelComErrEventHandler(ByVal ErrTxt As String)
    Public Delegate Sub ReadyEventHandler()

#End Region

#Region "events"
    Public Event InfoEcho As InfoEchoEventHandler
    Public Event InfoText As InfoTextEventHandler
    Public Event NewCall As NewCallEventHandler
    Public Event PBXDate As PBXDateEventHandler
    Public Event LogUnfilteredText As LogUnfilteredTextEventHandler
    Public Event LogFilteredText As LogFilteredTextEventHandler
    Public Event Log2DB As Log2DBEventHandler
    Public Event SetCallNum As SetCallNumEventHandler
    Public Event TelComErr As TelComErrEventHandler
    Public Event Ready As ReadyEventHandler

#End Region

    ''' <summary>
    ''' WithEvents lets the Handles clauses at the end of the class bind to this field; assigning a
    ''' new AlcCom moves those handlers to the new instance and detaches them from the old one.
    ''' </summary>
    Public WithEvents TelCom As AlcCom

    ''' <summary>
    ''' From here on the properties store nothing in the control: a get reads TelCom's current value
    ''' and a set writes it, so changes made directly on TelCom are seen here too.
    ''' </summary>
    Public Property LineNumberFilter() As String
        Get
            LineNumberFilter = TelCom.LineNumberFilter
        End Get
        Set(ByVal Value As String)
            TelCom.LineNumberFilter = Value
        End Set
    End Property

    Public Property DebugVer() As Boolean
        Get
            DebugVer = TelCom.DebugVer
        End Get
        Set(ByVal Value As Boolean)
            TelCom.DebugVer = Value
        End Set
    End Property

    ''' <summary>
    ''' The Cau flags are exposed one at a time here, while ConfigCallFilter passes a wider group of
    ''' filter flags to TelCom in a single call.
    ''' </summary>
    Public Property CauBusy() As Boolean
        Get
            CauBusy = TelCom.CauBusy
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauBusy = Value
        End Set
    End Property

    Public Property CauCircuitNotAv() As Boolean
        Get
            CauCircuitNotAv = TelCom.CauCircuitNotAv
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauCircuitNotAv = Value
        End Set
    End Property


    Public Property CauMessageNotCompat() As Boolean
        Get
            CauMessageNotCompat = TelCom.CauMessageNotCompat
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauMessageNotCompat = Value
        End Set
    End Property

    Public Property CauNoAnswer() As Boolean
        Get
            CauNoAnswer = TelCom.CauNoAnswer
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauNoAnswer = Value
        End Set
    End Property

    Public Property CauNormCC() As Boolean
        Get
            CauNormCC = TelCom.CauNormCC
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauNormCC = Value
        End Set
    End Property

    Public Property CauConnected() As Boolean
        Get
            CauConnected = TelCom.CauConnected
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauConnected = Value
        End Set
    End Property

    Public Property CauUnknown() As Boolean
        Get
            CauUnknown = TelCom.CauUnknown
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauUnknown = Value
        End Set
    End Property

    Public Property CauUnalocated() As Boolean
        Get
            CauUnalocated = TelCom.CauUnalocated
        End Get
        Set(ByVal Value As Boolean)
            TelCom.CauUnalocated = Value
        End Set
    End Property

    ''' <summary>
    ''' Connection settings are all strings, Port included; nothing is parsed or checked at this
    ''' level, so values reach TelCom exactly as given.
    ''' </summary>
    Public Property IP As String
        Get
            IP = TelCom.IP
        End Get
        Set(ByVal Value As String)
            TelCom.IP = Value
        End Set
    End Property

    Public Property Port As String
        Get
            Port = TelCom.Port
        End Get
        Set(ByVal Value As String)
            TelCom.Port = Value
        End Set
    End Property

    Public Property Login As String
        Get
            Login = TelCom.Login
        End Get
        Set(ByVal Value As String)
            TelCom.Login = Value
        End Set
    End Property

    Public Property PasswdPrompt As String
        Get
            PasswdPrompt = TelCom.PasswdPrompt
        End Get
        Set(ByVal Value As String)
            TelCom.PasswdPrompt = Value
        End Set
    End Property

    Public Property Prompt As String
        Get
            Prompt = TelCom.Prompt
        End Get
        Set(ByVal Value As String)
            TelCom.Prompt = Value
        End Set
    End Property

    Public Property User As String
        Get
            User = TelCom.User
        End Get
        Set(ByVal Value As String)
            TelCom.User = Value
        End Set
    End Property

    Public Property Passwd As String
        Get
            Passwd = TelCom.Passwd
        End Get
        Set(ByVal Value As String)
            TelCom.Passwd = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' TelCom must exist before any property or method of this class is used, since each one
        ' dereferences it without a null check.
        TelCom = New AlcCom
    End Sub

    ''' <summary>
    ''' The StreamReader is opened on the calling thread before the worker starts, so a missing or
    ''' locked file throws here to the caller. The lines themselves are read and passed to
    ''' TelCom.DataInBuffer on the new thread, and this method returns at once.
    ''' </summary>
    Sub StartFileParsing(ByVal fn As String)
        TestFileReader.StartTh(fn, TelCom)
    End Sub

    Private Sub ctlAlcSpy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            MsgBox("Error creating ErrorLog Object " & ex.ToString, MsgBoxStyle.Critical)
        End Try


    End Sub
    ''' <summary>
    ''' DoLogin follows the same pass-through rule; its value lives only in TelCom.
    ''' </summary>
    Public Property DoLogin() As Boolean

        Get

            Return TelCom.DoLogin

        End Get

        Set(ByVal Value As Boolean)

            TelCom.DoLogin = Value

        End Set

    End Property
    Sub Disconnect()
        TelCom.Disconnect()
    End Sub

    ''' <summary>
    ''' The arguments go straight to TelCom.Connect; this method does not copy them into the IP,
    ''' Port, Login and other properties.
    ''' </summary>
    Sub Connect( _
                    ByVal _IP As String, _
                    ByVal _Port As String, _
                    ByVal _Login As String, _
                    ByVal _PasswdPrompt As String, _
                    ByVal _Prompt As String, _
                    ByVal _User As String, _
                    ByVal _Passwd As String _
                )
        TelCom.Connect(_IP, _Port, _Login, _PasswdPrompt, _Prompt, _User, _Passwd)
    End Sub

    ''' <summary>
    ''' Fourteen Booleans are passed on by position, so their order here must match
    ''' AlcCom.ConfigCallFilter exactly; swapping two of them would still compile.
    ''' </summary>
    Public Sub ConfigCallFilter( _
                 ByVal _FilterOutputOnly As Boolean, _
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
                 ByVal _Outgoing As Boolean, _
                 ByVal _IncomingAlerted As Boolean _
             )
        TelCom.ConfigCallFilter( _
        _FilterOutputOnly, _
        _CauBusy, _
        _CauCircuitNotAv, _
        _CauMessageNotCompat, _
        _CauNoAnswer, _
        _CauNormCC, _
        _CauConnected, _
        _CauUnknown, _
        _CauUnalocated, _
        _FacilityIn, _
        _FacilityOut, _
        _Incoming, _
        _Outgoing, _
        _IncomingAlerted)
    End Sub

    ''' <summary>
    ''' Each forwarding handler raises its event synchronously, on the thread that TelCom raised the
    ''' original on, and does nothing when no one has subscribed.
    ''' </summary>
    Private Sub TelCom_InfoEcho(ByVal txt As String) Handles TelCom.InfoEcho
        RaiseEvent InfoEcho(txt)
    End Sub

    Private Sub TelCom_InfoText(ByVal txt As String) Handles TelCom.InfoText
        RaiseEvent InfoText(txt)
    End Sub

    ''' <summary>
    ''' Date in this handler and DateTime in the delegate are the same type, so the signatures
    ''' match.
    ''' </summary>
    Private Sub TelCom_Log2DB(ByVal t3c As t3Call, ByVal d As Date) Handles TelCom.Log2DB
        RaiseEvent Log2DB(t3c, d)
    End Sub

    Private Sub TelCom_LogFilteredText(ByVal txt As String) Handles TelCom.LogFilteredText
        RaiseEvent LogFilteredText(txt)
    End Sub

    Private Sub TelCom_LogUnfilteredText(ByVal txt As String) Handles TelCom.LogUnfilteredText
        RaiseEvent LogUnfilteredText(txt)
    End Sub

    Private Sub TelCom_Newcall(ByVal t3c As t3Call) Handles TelCom.Newcall
        RaiseEvent NewCall(t3c)
    End Sub

    Private Sub TelCom_PBXDate(ByVal d As Date) Handles TelCom.PBXDate
        RaiseEvent PBXDate(d)
    End Sub

    Private Sub TelCom_Ready() Handles TelCom.Ready
        RaiseEvent Ready()
    End Sub

    Private Sub TelCom_SetCallNum(ByVal cn As Integer) Handles TelCom.SetCallNum
        RaiseEvent SetCallNum(cn)
    End Sub

    Private Sub TelCom_TelComErr(ByVal ErrTxt As String) Handles TelCom.TelComErr
        RaiseEvent TelComErr(ErrTxt)
    End Sub

End Class
