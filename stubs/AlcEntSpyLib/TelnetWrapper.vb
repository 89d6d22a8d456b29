' Stand-in for the telnet library that AlcCom uses (stubs/, see README): a real telnet client over
' TCP with only the members AlcCom calls. Option requests are refused, except the terminal type,
' which is sent as TerminalType; option bytes never reach DataAvailable.
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class DataAvailableEventArgs
    Inherits EventArgs

    Public ReadOnly Data As String

    Public Sub New(ByVal text As String)
        Data = text
    End Sub
End Class

Public Class TelnetWrapper

    Private Const IAC As Byte = 255, DONT As Byte = 254, [DO] As Byte = 253, WONT As Byte = 252
    Private Const WILL As Byte = 251, SB As Byte = 250, SE As Byte = 240, TTYPE As Byte = 24

    Public Event DataAvailable(ByVal sender As Object, ByVal e As DataAvailableEventArgs)
    Public Event Disconnected(ByVal sender As Object, ByVal e As EventArgs)

    Public TerminalType As String = "NETWORK-VIRTUAL-TERMINAL"
    Public Hostname As String
    Public Port As Integer = 23

    Private client As TcpClient
    Private stream As NetworkStream
    Private ended As Integer
    Private ReadOnly enc As Encoding = Encoding.GetEncoding(28591)

    Public ReadOnly Property CRLF() As String
        Get
            Return vbCrLf
        End Get
    End Property

    ''' <summary>
    ''' A link that can't be made raises Disconnected, then the error is passed on.
    ''' </summary>
    Public Sub Connect()
        Try
            client = New TcpClient()
            client.Connect(Hostname, Port)
            stream = client.GetStream()
        Catch ex As Exception
            EndLink()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads in the background and raises DataAvailable with each chunk's text.
    ''' </summary>
    Public Sub Receive()
        If stream Is Nothing Then Return
        Dim th As New Thread(AddressOf ReadLoop)
        th.IsBackground = True
        th.Start()
    End Sub

    Public Sub Send(ByVal text As String)
        If stream Is Nothing Then Return
        Dim data As New List(Of Byte)
        For Each b As Byte In enc.GetBytes(text)
            data.Add(b)
            If b = IAC Then data.Add(IAC)
        Next
        Write(data.ToArray())
    End Sub

    Public Sub Disconnect()
        EndLink()
    End Sub

    Private Sub Write(ByVal data() As Byte)
        Try
            SyncLock Me
                stream.Write(data, 0, data.Length)
            End SyncLock
        Catch ex As Exception
            EndLink()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the link and raises Disconnected, once, whichever side ended it.
    ''' </summary>
    Private Sub EndLink()
        If Interlocked.Exchange(ended, 1) = 1 Then Return
        Try
            If client IsNot Nothing Then client.Close()
        Catch ex As Exception
        End Try
        RaiseEvent Disconnected(Me, EventArgs.Empty)
    End Sub

    Private Sub ReadLoop()
        Dim buf(4095) As Byte
        Dim text As New List(Of Byte)
        Dim state As Integer = 0 ' 0 data, 1 after IAC, 2 option verb, 3 in subnegotiation, 4 IAC in subnegotiation
        Dim verb As Byte
        Dim sub1 As New List(Of Byte)
        Try
            Do
                Dim n As Integer = stream.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                text.Clear()
                For i As Integer = 0 To n - 1
                    Dim b As Byte = buf(i)
                    Select Case state
                        Case 0
                            If b = IAC Then state = 1 Else text.Add(b)
                        Case 1
                            If b = IAC Then
                                text.Add(b) : state = 0
                            ElseIf b >= WILL AndAlso b <= DONT Then
                                verb = b : state = 2
                            ElseIf b = SB Then
                                sub1.Clear() : state = 3
                            Else
                                state = 0
                            End If
                        Case 2
                            Answer(verb, b)
                            state = 0
                        Case 3
                            If b = IAC Then state = 4 Else sub1.Add(b)
                        Case 4
                            If b = SE Then
                                ' TTYPE SEND is answered with TTYPE IS and the terminal type.
                                If sub1.Count >= 2 AndAlso sub1(0) = TTYPE AndAlso sub1(1) = 1 Then
                                    Dim reply As New List(Of Byte)({IAC, SB, TTYPE, 0})
                                    reply.AddRange(enc.GetBytes(TerminalType))
                                    reply.AddRange({IAC, SE})
                                    Write(reply.ToArray())
                                End If
                                state = 0
                            Else
                                sub1.Add(b) : state = 3
                            End If
                    End Select
                Next
                If text.Count > 0 Then
                    RaiseEvent DataAvailable(Me, New DataAvailableEventArgs(enc.GetString(text.ToArray())))
                End If
            Loop
        Catch ex As Exception
        End Try
        EndLink()
    End Sub

    Private Sub Answer(ByVal verb As Byte, ByVal opt As Byte)
        If verb = [DO] Then
            Write({IAC, If(opt = TTYPE, WILL, WONT), opt})
        ElseIf verb = WILL Then
            Write({IAC, DONT, opt})
        End If
    End Sub

End Class
