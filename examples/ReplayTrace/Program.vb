' Replays a saved PBX trace through ctlAlcSpy and prints each call the filters let through.
' Usage: ReplayTrace [tracefile]   (default: examples/sample.trace)
Module Program

    Sub Main(ByVal args() As String)
        Dim spy As New ctlAlcSpy()
        ' Order: FilterOutputOnly; causes Busy, CircuitNotAv, MessageNotCompat, NoAnswer, NormCC,
        ' Connected, Unknown, Unalocated; FacilityIn, FacilityOut (True leaves facility calls out);
        ' Incoming, Outgoing; IncomingAlerted.
        spy.ConfigCallFilter(True, True, True, True, True, True, True, True, True, False, False, True, True, False)
        spy.LineNumberFilter = ""   ' e.g. "45; 999" reports only calls to or from these numbers
        AddHandler spy.NewCall, Sub(c) Console.WriteLine("{0,-12} {1}", c.CallT, c)
        ' Reads on a thread of its own; the program ends when the file has been read.
        spy.StartFileParsing(If(args.Length > 0, args(0), "examples/sample.trace"))
    End Sub

End Module
