Imports LibHelpers = Update_Loaderv2_001.Helpers

' The helpers module of UpdateLoaderv2001.
Public Class LibraryHelpersTests

    ''' <summary>
    ''' The library chains 0030 to 0031 to 0032 and then "done", sends 0010 straight to "done", and
    ''' returns an empty string for an unknown code such as 9999, so a caller can tell an unknown
    ''' code from a finished one.
    ''' </summary>
    <Fact>
    Public Sub NextUpAction_ChainsFinishesAndRejectsUnknown()
        Assert.Equal("0031", LibHelpers.NextUpAction("0030"))
        Assert.Equal("0032", LibHelpers.NextUpAction("0031"))
        Assert.Equal("done", LibHelpers.NextUpAction("0032"))
        Assert.Equal("done", LibHelpers.NextUpAction("0010"))
        Assert.Equal("", LibHelpers.NextUpAction("9999"))
    End Sub

    ''' <summary>
    ''' Fields are split on "|" and counted from 1; an index past the end, such as 5 on "a|b", still
    ''' yields the last field, and input of only spaces yields "".
    ''' </summary>
    <Fact>
    Public Sub cParseString_MiddleFieldPastLastAndBlank()
        Assert.Equal("b", LibHelpers.cParseString("a|b|c", 2))
        Assert.Equal("b", LibHelpers.cParseString("a|b", 5))
        Assert.Equal("", LibHelpers.cParseString("   ", 1))
    End Sub

    ''' <summary>
    ''' A fresh temp file per run keeps runs apart, since cLogFile is shared and redirects every
    ''' later DalretixLog call.
    ''' </summary>
    <Fact>
    Public Sub Log_BlankLineTimestampedLineAndMissingFile()
        Dim cFile As String = Path.Combine(Path.GetTempPath(), "libhelpers_" & Guid.NewGuid().ToString("N") & ".log")
        LibHelpers.cLogFile = cFile
        Try
            LibHelpers.DalretixLog("")
            LibHelpers.DalretixLog("hello")
            ' An empty message writes a bare line with no timestamp, while "hello" gets six
            ' two-digit groups in front; CleanDalretixLog then empties the file rather than
            ' deleting it.
            Dim lines() As String = Split(LibHelpers.ReadAllFile(cFile), vbCrLf)
            Assert.Equal("", lines(0))
            Assert.Matches("^\d\d-\d\d-\d\d_\d\d:\d\d:\d\d hello$", lines(1))
            LibHelpers.CleanDalretixLog()
            Assert.Equal("", LibHelpers.ReadAllFile(cFile))
        Finally
            File.Delete(cFile)
        End Try
    End Sub
End Class
