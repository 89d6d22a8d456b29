' Stand-in for the Alcatel PBX's telnet service (stubs/, see README): a login prompt, a password
' prompt (checks the user and password it was given), a command prompt, "date -I", "t3" (a
' trace-started line, then the lines of the trace file), Ctrl+C back to the prompt, "exit" closes.
' Telnet option requests from the client are skipped and never answered; none are sent.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class PbxServer
    Implements IDisposable

    ''' <summary>
    ''' Pause before each answer, as on a real link. AlcCom moves to the state that waits for an
    ''' answer only after sending its command, and it reads each chunk as a whole, so the answers
    ''' must neither come at once nor share a chunk with the next one.
    ''' </summary>
    Public ReplyDelay As Integer = 100

    Private ReadOnly listener As TcpListener
    Private ReadOnly user, passwd, prompt, traceFile As String
    Private ReadOnly enc As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>Port 0 takes a free port; Port tells which.</summary>
    Public Sub New(ByVal port As Integer, ByVal user As String, ByVal passwd As String, ByVal prompt As String, ByVal traceFile As String)
        listener = New TcpListener(IPAddress.Loopback, port)
        Me.user = user : Me.passwd = passwd : Me.prompt = prompt : Me.traceFile = traceFile
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        listener.Start()
        Dim th As New Thread(AddressOf AcceptLoop)
        th.IsBackground = True
        th.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim th As New Thread(AddressOf Serve)
                th.IsBackground = True
                th.Start(listener.AcceptTcpClient())
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Private Enum Stage
        User
        Passwd
        Shell
        Trace
    End Enum

    Private Sub Serve(ByVal o As Object)
        Dim c As TcpClient = CType(o, TcpClient)
        Dim s As NetworkStream = c.GetStream()
        Dim st As Stage = Stage.User, name As String = "", line As New StringBuilder
        Dim tn As Integer = 0 ' 0 text, 1 after IAC, 2 option byte, 3 subnegotiation, 4 IAC in it
        Dim lastCR As Boolean
        Dim buf(1023) As Byte
        Try
            Reply(s, "login: ")
            Do
                Dim n As Integer = s.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                For i As Integer = 0 To n - 1
                    Dim b As Byte = buf(i)
                    If tn = 1 Then
                        tn = If(b >= 251 AndAlso b <= 254, 2, If(b = 250, 3, 0))
                        If b <> 255 Then Continue For
                    ElseIf tn = 2 Then
                        tn = 0 : Continue For
                    ElseIf tn >= 3 Then
                        tn = If(b = 255, 4, If(tn = 4 AndAlso b = 240, 0, 3)) : Continue For
                    ElseIf b = 255 Then
                        tn = 1 : Continue For
                    End If
                    If b = 3 AndAlso st >= Stage.Shell Then
                        line.Clear() : st = Stage.Shell
                        Reply(s, "^C" & vbCrLf & prompt)
                    ElseIf b = 13 OrElse (b = 10 AndAlso Not lastCR) Then
                        Dim cmd As String = line.ToString() : line.Clear()
                        Select Case st
                            Case Stage.User
                                name = cmd : st = Stage.Passwd
                                Reply(s, "Password: ")
                            Case Stage.Passwd
                                If name = user AndAlso cmd = passwd Then
                                    st = Stage.Shell
                                    Reply(s, vbCrLf & prompt)
                                Else
                                    st = Stage.User
                                    Reply(s, vbCrLf & "Login incorrect" & vbCrLf & "login: ")
                                End If
                            Case Stage.Shell
                                Select Case cmd.Trim()
                                    Case "exit"
                                        Exit Do
                                    Case "date -I"
                                        Reply(s, Date.Today.ToString("yyyy-MM-dd") & vbCrLf & prompt)
                                    Case "t3"
                                        If File.Exists(traceFile) Then
                                            Reply(s, "mtracer started" & vbCrLf)
                                            Reply(s, String.Join(vbCrLf, File.ReadAllLines(traceFile)) & vbCrLf)
                                            st = Stage.Trace
                                        Else
                                            Reply(s, "t3: no trace file " & traceFile & vbCrLf & prompt)
                                        End If
                                    Case ""
                                        Reply(s, prompt)
                                    Case Else
                                        Reply(s, cmd & ": command not found" & vbCrLf & prompt)
                                End Select
                        End Select
                    ElseIf b <> 10 AndAlso b <> 0 Then
                        line.Append(ChrW(b))
                    End If
                    lastCR = (b = 13)
                Next
            Loop
        Catch ex As Exception
            ' The client went away.
        End Try
        c.Close()
    End Sub

    Private Sub Reply(ByVal s As NetworkStream, ByVal text As String)
        Thread.Sleep(ReplyDelay)
        Dim data() As Byte = enc.GetBytes(text)
        s.Write(data, 0, data.Length)
    End Sub

End Class
