' Console start of the PBX stand-in (stubs/, see README): PbxStandIn port user password prompt tracefile
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 5 Then
            Console.Error.WriteLine("usage: PbxStandIn port user password prompt tracefile")
            Return 2
        End If
        Dim srv As New PbxServer(CInt(args(0)), args(1), args(2), args(3), args(4))
        srv.Start()
        Console.WriteLine("PBX stand-in listening on 127.0.0.1:" & srv.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

End Module
