' Stand-in for the outside programs that the loader starts: the module programs and their
' installers, the loader update and its updater, the Access runtime installer and the quick
' start. The real ones are Windows programs that are not on these machines. Its build copies it
' under each name that the feed-server stand-in serves. When it runs, it appends one line, its
' own file name and its arguments, to "<its own file name>.log" beside itself, and exits with 0.
Module Program

    Sub Main(ByVal args() As String)
        Dim cSelf As String = Reflection.Assembly.GetEntryAssembly().Location
        File.AppendAllText(cSelf & ".log", Trim(Path.GetFileName(cSelf) & " " & String.Join(" ", args)) & Environment.NewLine)
    End Sub

End Module
