''' <summary>
''' Collects the lines of one trace event and extracts call data from them. Add_Seg_Line, or
''' AppendLine for a block of several lines, stores each raw line in seg_lines and runs ParseLine.
''' ParseLine uses substring tests and regular expressions to update the numbers, state, call
''' reference, cause, Cryst, Cpl, channel and facility flag, and it appends short summaries to
''' seg_txt. The fields persist from line to line, so later lines refine or overwrite earlier
''' values, and NewCall stays True once any SETUP line has been parsed.
''' </summary>
Public Class t3Event_Segment

    Public CallingID, CalledID, ConnectedID As String
    Public EventID, SegmentID As Long
    ''' <summary>
    ''' seg_txt has slots 0 to 1002 and seg_lines has slots 0 to 100. Writing past either end throws
    ''' IndexOutOfRangeException, which ParseLine's Try catches for seg_txt.
    ''' </summary>
    Public seg_txt(1002) As String
    Public seg_lines(100) As String
    Public StateID As ConnState
    Public Printed As Boolean
    Public Channel As String
    Public Call_ref As String

    Public Enum CallType
        ctIncomming
        ctOutgoing
        ctUnknown
    End Enum

    Public Enum EventCause
        ecUnknown
        ecBusy
        ecNormalCallClearing
        ecNoAnswerFromUser
        ecUnallocatedNumber
        ecReqeustedCircuitNotAvailable
        ecMessageNotCompatibleWithCallState
        ecUnspecified
        ecConnected
    End Enum

    Public Enum ConnState
        csUnknown
        csAlerted
        csDisconnect
        csConnect
        csUndefined
        csSetup
        csCallProc
        csReleased
        csRelComp
        csInformation
    End Enum

    Private line_num_txt As Integer = 0
    Private line_num_line As Integer = 0

    Public Cryst As String
    Public Cpl As String


    Public CallT As CallType
    Public Cause As EventCause
    Public NewCall As Boolean

    Public Sub New()
        MyBase.New()

        StateID = ConnState.csUnknown

        NewCall = False

        CallingID = ""
        CalledID = ""
        ConnectedID = ""

        Call_ref = ""
        Channel = ""
        CallT = CallType.ctUnknown

        Cause = EventCause.ecUnknown
        Facility = False
    End Sub

    Public Sub Add_Seg_txt(ByVal s As String)
        Me.seg_txt(line_num_txt) = s
        line_num_txt += 1
    End Sub

    ''' <summary>
    ''' Returns ParseLine's result, which is the accumulated NewCall flag rather than a verdict on
    ''' this line alone; it is False if parsing threw.
    ''' </summary>
    Public Function Add_Seg_Line(ByVal s As String) As Boolean
        Me.seg_lines(line_num_line) = s
        line_num_line += 1

        Return ParseLine(s)
    End Function

    Private Function ParseLine(ByVal s As String) As Boolean
        Try
            ' Rgx only gates the number branch, requiring _NUMBER and then Num : followed by
            ' digits or asterisks. Rgx0 captures the first ' : ' that is followed by digits or
            ' asterisks, so 'CALLED_NUMBER Type : NAT Num : 5551234' skips 'Type : NAT' and yields
            ' 5551234.
            Dim Rgx As New System.Text.RegularExpressions.Regex("_NUMBER.+Num\ :\ [*0-9]+")
            Dim Rgx0 As New System.Text.RegularExpressions.Regex("\ :\ ([*0-9]+)")
            Dim gr As System.Text.RegularExpressions.Group


            If Rgx.IsMatch(s) Then
                If s.IndexOf("CALLING_NUMBER") >= 0 Then
                    gr = Rgx0.Match(s).Groups(1)
                    ' CallingID changes only to a longer value: with 1234 stored, a later 56 is
                    ' ignored and 551234 replaces it. The called and connected numbers are always
                    ' overwritten.
                    If (CallingID.Length < Trim(gr.Value).Length) Then CallingID = Trim(gr.Value)
                    Add_Seg_txt("CALLING_NUMBER " & CallingID)
                End If
                If s.IndexOf("CALLED_NUMBER") >= 0 Then
                    gr = Rgx0.Match(s).Groups(1)
                    CalledID = Trim(gr.Value)
                    Add_Seg_txt("CALLED_NUMBER " & CalledID)
                End If
                If s.IndexOf("CONNECTED_NUMBER") >= 0 Then
                    gr = Rgx0.Match(s).Groups(1)
                    ConnectedID = Trim(gr.Value)
                    Add_Seg_txt("CONNECTED_NUMBER " & ConnectedID)
                End If
            End If

            Dim Rgxcc As New System.Text.RegularExpressions.Regex("cryst:\ ([*0-9]+)\ +cpl:\ ([*0-9]+)")
            If Rgxcc.IsMatch(s) Then
                Cryst = Rgxcc.Match(s).Groups(1).Value
                Cpl = Rgxcc.Match(s).Groups(2).Value
            End If

            ' Only the first matching keyword applies. DISCONNECT is tested before CONNECT because
            ' it contains it. Any other line containing CONNECT, including a CONNECTED_NUMBER
            ' line, sets csConnect. INFORMATION changes the state but adds no summary.
            If s.IndexOf("DISCONNECT") >= 0 Then
                StateID = ConnState.csDisconnect
                Add_Seg_txt("STATE " & StateID.ToString)
            ElseIf s.IndexOf("CONNECT") >= 0 Then
                StateID = ConnState.csConnect
                Add_Seg_txt("STATE " & StateID.ToString)
            ElseIf s.IndexOf("RELEASE") >= 0 Then
                StateID = ConnState.csReleased
                Add_Seg_txt("STATE " & StateID.ToString)
            ElseIf s.IndexOf("ALERT") >= 0 Then
                StateID = ConnState.csAlerted
                Add_Seg_txt("STATE " & StateID.ToString)
            ElseIf s.IndexOf("REL COMP") >= 0 Then
                StateID = ConnState.csRelComp
                Add_Seg_txt("STATE " & StateID.ToString)
            ElseIf s.IndexOf("INFORMATION") >= 0 Then
                StateID = ConnState.csInformation
            End If

            ' Direction comes from the wording: a SETUP (not SETUP ACK) in a received message
            ' marks an incoming new call, and in a sent message an outgoing one.
            If s.IndexOf("message received") >= 0 Then
                Rgx = New System.Text.RegularExpressions.Regex("Call\ ref\ :\ +([\ a-fA-F*0-9]+)")
                If Rgx.IsMatch(s) Then
                    Call_ref = Rgx.Match(s).Groups(1).Value
                    Dim c As Char
                    ' The capture always has at least one character. Its first character goes
                    ' through SetMSB and outer spaces are trimmed, so '05a' becomes '85a'.
                    c = CChar(Left(Call_ref, 1))
                    c = CChar(SetMSB(c))
                    Call_ref = Trim(c & Right(Call_ref, Len(Call_ref) - 1))
                End If
                If (s.IndexOf("SETUP") >= 0) And (s.IndexOf("SETUP ACK") < 0) Then
                    StateID = ConnState.csSetup
                    CallT = CallType.ctIncomming
                    NewCall = True
                End If
            End If
            If s.IndexOf("message sent") >= 0 Then
                Rgx = New System.Text.RegularExpressions.Regex("Call\ ref\ :\ +([\ a-fA-F*0-9]+)")
                If Rgx.IsMatch(s) Then
                    Call_ref = Rgx.Match(s).Groups(1).Value
                    Dim c As Char
                    c = CChar(Left(Call_ref, 1))
                    c = CChar(SetMSB(c))
                    Call_ref = Trim(c & Right(Call_ref, Len(Call_ref) - 1))
                End If
                If s.IndexOf("CALL PROC") >= 0 Then StateID = ConnState.csCallProc
                If (s.IndexOf("SETUP") >= 0) And (s.IndexOf("SETUP ACK") < 0) Then
                    StateID = ConnState.csSetup
                    CallT = CallType.ctOutgoing
                    NewCall = True
                End If

            End If

            ' The spaces around CAUSE keep BECAUSE from matching. An unrecognised cause resets
            ' Cause to ecUnknown without a summary, and ecConnected is never set here.
            If s.IndexOf(" CAUSE ") >= 0 Then
                If s.IndexOf("BUSY") >= 0 Then
                    Cause = EventCause.ecBusy
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("MESSAGE NOT COMPATIBLE WITH CALL STATE") >= 0 Then
                    Cause = EventCause.ecMessageNotCompatibleWithCallState
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("UNSPECIFIED") >= 0 Then
                    Cause = EventCause.ecUnspecified
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("NO ANSWER FROM USER") >= 0 Then
                    Cause = EventCause.ecNoAnswerFromUser
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("NORMAL CALL CLEARING") >= 0 Then
                    Cause = EventCause.ecNormalCallClearing
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("REQUESTED CIRCUIT NOT AVAILABLE") >= 0 Then
                    Cause = EventCause.ecReqeustedCircuitNotAvailable
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                ElseIf s.IndexOf("UNALLOCATED NUMBER") >= 0 Then
                    Cause = EventCause.ecUnallocatedNumber
                    Add_Seg_txt("CAUSE " & Cause.ToString)
                Else
                    Cause = EventCause.ecUnknown
                End If
            End If


            ' Facility is only ever set, never cleared, so one facility line marks the whole
            ' event.
            If s.IndexOf("FACILITY") >= 0 Then
                Facility = True
            End If

            If s.IndexOf("CHANNEL") >= 0 Then
                ' Greedy .+ captures everything between -> and the last exclusive or preferred,
                ' spaces kept: 'CHANNEL -> 3 exclusive' gives ' 3 '.
                Rgx = New System.Text.RegularExpressions.Regex("->(.+)(?:(?:exclusive)|(?:preferred))")
                If Rgx.IsMatch(s) Then
                    Channel = Rgx.Match(s).Groups(1).Value
                End If
            End If

            Return NewCall
        Catch ex As Exception
            ' After a caught exception the function ends without a Return, so it yields False, the
            ' Boolean default.
            MsgBox("ParseLine Error " & ex.ToString, MsgBoxStyle.Critical, Nothing)
        End Try
    End Function

    Public Function AppendLine(ByVal s As String) As Boolean
        Dim Lines() As String
        Dim i As Integer
        Dim bNewCall As Boolean
        Try
            ' Splits only on CR LF, so a block using bare LF is parsed as one line. The result is
            ' the last line's return, which equals the accumulated NewCall.
            Lines = Split(s, vbNewLine, , CompareMethod.Binary)
            For i = 0 To Lines.Length - 1
                bNewCall = Add_Seg_Line(Lines(i))
            Next
            Return bNewCall
        Catch ex As Exception
            MsgBox("AppendLine Error " & ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    Public Facility As Boolean


    ''' <summary>
    ''' Maps hex digits 0 to 7 onto 8 to f, setting the value's top bit (3 becomes b, since 3 + 8 =
    ''' 11). Every other character comes back unchanged.
    ''' </summary>
    Private Function SetMSB(ByVal fc As Char) As String
        Select Case CStr(fc)
            Case "0" : Return "8"
            Case "1" : Return "9"
            Case "2" : Return "a"
            Case "3" : Return "b"
            Case "4" : Return "c"
            Case "5" : Return "d"
            Case "6" : Return "e"
            Case "7" : Return "f"
            Case Else : Return fc

        End Select
    End Function

End Class
