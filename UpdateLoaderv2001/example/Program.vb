' Example: uses the helpers module as a caller would.
Module Program
    Sub Main()
        ' Follow the action chain from "0030" until it is done.
        Dim cAction As String = "0030"
        Dim cChain As String = cAction
        Do While cAction <> "done" And cAction <> ""
            cAction = NextUpAction(cAction)
            cChain = cChain & " -> " & cAction
        Loop
        Console.WriteLine("Action chain: " & cChain)

        ' Take the second field out of a "|" string.
        Console.WriteLine("Parsed field 2 of ""0100|Install|Setup.exe"": " & cParseString("0100|Install|Setup.exe", 2))

        ' Write two lines to a log file and read them back.
        cLogFile = IO.Path.Combine(IO.Path.GetTempPath(), "UpdateLoaderv2001.Example.log")
        CleanDalretixLog()
        DalretixLog("Example started")
        DalretixLog("Example finished")
        Console.WriteLine("Log file " & cLogFile & ":")
        Console.Write(ReadAllFile(cLogFile))
    End Sub
End Module
