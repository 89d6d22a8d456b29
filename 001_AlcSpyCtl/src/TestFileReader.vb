' Replays a text file into an AlcCom object on a background thread: each line goes to DataInBuffer
' with True, and the reader closes at end of file.
Imports System.IO
Imports System.Threading

Module TestFileReader

    Dim th As Thread
    Dim sr As StreamReader
    Dim AlSpy As AlcCom
    Sub WorkTh()
        Dim s As String

        s = sr.ReadLine
        Do Until s Is Nothing
            AlSpy.DataInBuffer(s, True)
            s = sr.ReadLine
        Loop
        sr.Close()
    End Sub

    Public Sub StartTh(ByVal fn As String, ByVal _AlSpy As AlcCom)
        AlSpy = _AlSpy

        th = New Thread(AddressOf WorkTh)
        sr = New StreamReader(fn)
        th.Start()

    End Sub

End Module
