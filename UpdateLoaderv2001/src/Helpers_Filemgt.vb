' Provides the program's file output and input helpers. Two log writers stamp each line with the
' time and append it to the paths held in cLogFile and cDownLoadsFile, so those paths must be set
' before the first write. DumpToFile appends raw text to any file. ReadAllFile reads a whole text
' file back as one string. The module also declares the IniFileType structure used by the shared
' Ini, Dwl and Prg variables.
Imports System.IO

Partial Module Helpers
    ' ---------------------   File functions ----------------------------
    Public Structure IniFileType
        Dim FileName As String
        Dim TotalIniLines As Integer
        Dim IniFile() As String
        Dim SectionCount As Short
        Dim SectionName() As String
        Dim SectionIndex() As Integer
        Dim NumItems() As Short
    End Structure


    ''' <summary>
    ''' Appends one line to cLogFile, creating the file if it is absent. An empty string writes a
    ''' bare blank line with no timestamp, which can be used to separate runs.
    ''' </summary>
    Public Sub DalretixLog(ByVal cString As String)
        Dim ftime

        If cString = "" Then
            Using w As StreamWriter = File.AppendText(cLogFile)
                w.WriteLine("")
                w.Close()
            End Using
            Exit Sub
        End If

        ' The stamp uses a 12-hour hour with no AM/PM marker, so the same clock time in the
        ' morning and the evening looks identical.
        ftime = Format(Now, "yy-MM-dd_hh:mm:ss")
        Using w As StreamWriter = File.AppendText(cLogFile)
            w.WriteLine(ftime & " " & cString)
            w.Close()
        End Using
    End Sub

    Public Sub CleanDalretixLog()
        ' File.Delete does not raise an error when the file does not exist, so this can run before
        ' any log has been written.
        File.Delete(cLogFile)
    End Sub

    ''' <summary>
    ''' Same rules as DalretixLog, but writes to cDownLoadsFile.
    ''' </summary>
    Public Sub DwlLog(ByVal cString As String)
        Dim ftime

        If cString = "" Then
            Using w As StreamWriter = File.AppendText(cDownLoadsFile)
                w.WriteLine("")
                w.Close()
            End Using
            Exit Sub
        End If

        ftime = Format(Now, "yy-MM-dd_hh:mm:ss")
        Using w As StreamWriter = File.AppendText(cDownLoadsFile)
            w.WriteLine(ftime & " " & cString)
            w.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Appends the text exactly as given, with no timestamp, to the named file, creating it if
    ''' needed.
    ''' </summary>
    Public Sub DumpToFile(ByVal cString As String, ByVal cFileName As String)
        If cString = "" Then
            Using w As StreamWriter = File.AppendText(cFileName)
                w.WriteLine("")
                w.Close()
            End Using
        Else
            Using w As StreamWriter = File.AppendText(cFileName)
                w.WriteLine(cString)
                w.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the file line by line, ending every line with CrLf, including the last. Any
    ''' original line endings are therefore normalized, and a final newline is always added. A
    ''' missing file and an empty file both return "".
    ''' </summary>
    Public Function ReadAllFile(ByVal cFile As String) As String
        Dim cString As String
        Dim cReadString As String = ""
        Dim r As StreamReader

        If File.Exists(cFile) Then
            r = File.OpenText(cFile)
            While r.Peek() <> -1
                cString = r.ReadLine()
                cReadString = cReadString & cString & vbCrLf
            End While

            r.Close()
            r.Dispose()
        Else
            cReadString = ""
        End If

        Return (cReadString)
    End Function

End Module
