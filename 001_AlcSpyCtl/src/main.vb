''' <summary>
''' STA-marked entry point with an empty body, so it returns immediately.
''' </summary>
Module main

    <STAThread()> _
    Sub Main()

    End Sub

End Module
