''' <summary>
''' Holds one call's state as plain public fields. The constructor sets them to empty strings, False
''' and the Unknown enum members, so ToString never formats Nothing. The fields mirror those of
''' t3Event_Segment, whose enums they reuse. ToString builds one fixed-width line with the channel,
''' reference, calling and called numbers, state, an F column when Facility is set, cause, Cryst and
''' Cpl; ConnectedID and CallT are not printed.
''' </summary>
Public Class t3Call
    Public Call_Ref As String
    Public CallingID, CalledID, ConnectedID As String
    Public StateID As t3Event_Segment.ConnState
    Public Channel As String
    Public Cause As t3Event_Segment.EventCause


    Public CallT As t3Event_Segment.CallType
    Public Cryst As String
    Public Cpl As String
    Public Facility As Boolean

    Private Function FacilityStr() As String
        Return IIf(Facility, "F", " ")
    End Function

    Public Overrides Function ToString() As String
        Return String.Format( _
                "Call Channel: {0,-20} " & _
                "Call_Ref: {1,-8} " & _
                "CallingID: {2,-20} " & _
                "CalledID: {3,-20} " & _
                "StateID: {4,-20} " & _
                "{5,1} " & _
                "Cause: {6,-20} " & _
                "Cryst: {7,-20} " & _
                "Cpl: {8,-20}", _
                Channel, Call_Ref, _
                CallingID, CalledID, _
                StateID.ToString, _
                FacilityStr, _
                Cause.ToString, _
                Cryst, Cpl _
            )
    End Function
    Public Sub New()
        Call_Ref = ""
        CallingID = ""
        CalledID = ""
        ConnectedID = ""

        Channel = ""
        Cpl = ""
        Cryst = ""
        Facility = False

        StateID = t3Event_Segment.ConnState.csUnknown
        Cause = t3Event_Segment.EventCause.ecUnknown
        CallT = t3Event_Segment.CallType.ctUnknown
    End Sub
End Class
