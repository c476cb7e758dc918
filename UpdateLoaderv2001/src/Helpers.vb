' Holds the program's shared settings, log file paths, folder names and flags as module-level
' variables, along with small helpers used across the program. NextUpAction steps through a fixed
' table of action codes. WaitFor pauses without freezing the user interface. cParseString pulls
' one field out of a delimited string. The remaining helpers read the machine name and OS version
' and create folders on demand.
Partial Module Helpers
    ' Application and connection path name
    Public cConnectionTitle As String
    Public Ini As IniFileType
    Public Dwl As IniFileType
    Public Prg As IniFileType

    ' Parameters from rss file
    Public cRssDomainPart As String
    Public cRssUsername As String
    Public cRssPassword As String
    Public cSeedUsed As String

    ' Log file directives

    Public cNowFormat As String = "ddMMyy-hhmmtt"
    ' Log  file functions
    Public cLogFile As String = ""
    Public cCustomerFile As String = ""
    Public cCustomerInfoFile As String = ""
    Public cDownLoadsFile As String = ""

    ' General flags
    Public lDebugMode As Boolean = False
    Public lIsInSetUpMode As Boolean = False
    Public cIsInSetUpMode As String = ""
    Public lIsCorrectFolder As Boolean = False

    ' Encryptation default values
    Public cSeedDefault As String = "YOUR_SEED_HERE"   'Default value
    Public cEncrPfx As String = "###"   'Default value


    ' ------------ Folders -------------------------------------------
    Public cApplicationRootPath As String = ""
    Public cDownloadFolder As String = "Downloads"
    Public cLogFolder As String = "Log"
    Public cSystemFolder As String = "System"
    Public cInfoFolder As String = "Info"
    '--------------- Customer values ( found in rss file ) ---------------------
    Public cSrvCustomerName As String = ""
    Public cSrvCustomerCode As String = ""
    Public cSrvCustomerUnlockCode As String = ""
    Public cSrvCustomerStatus As String = ""

    Public cNone As String = "{none}"
    Public lDwlIsLoading As Boolean = False

    ''' <summary>
    ''' Maps an action code to the code that follows it; "done" ends a chain. Codes ending in 0 step
    ''' to the matching code ending in 1, and 0030 runs the longest chain: 0030, then 0031, then
    ''' 0032, then "done". Codes 0000, 0010 and 0020 go straight to "done". Any code not in the
    ''' table returns an empty string, so callers cannot treat "" as "done".
    ''' </summary>
    Public Function NextUpAction(ByVal cAction As String) As String
        Dim cNextAction As String = ""

        Select Case cAction
            Case "0000"
                cNextAction = "done"
            Case "0010"
                cNextAction = "done"
            Case "0020"
                cNextAction = "done"
            Case "0030"
                cNextAction = "0031"
            Case "0031"
                cNextAction = "0032"
            Case "0032"
                cNextAction = "done"
            Case "0100"
                cNextAction = "0101"
            Case "0101"
                cNextAction = "done"
            Case "0110"
                cNextAction = "0111"
            Case "0111"
                cNextAction = "done"
            Case "0120"
                cNextAction = "0121"
            Case "0121"
                cNextAction = "done"
            Case "0130"
                cNextAction = "0131"
            Case "0131"
                cNextAction = "done"
            Case "0200"
                cNextAction = "0201"
            Case "0201"
                cNextAction = "done"
            Case "0210"
                cNextAction = "0211"
            Case "0211"
                cNextAction = "done"
            Case "0220"
                cNextAction = "0221"
            Case "0221"
                cNextAction = "done"
            Case "0230"
                cNextAction = "0231"
            Case "0231"
                cNextAction = "done"
            Case "0310"
                cNextAction = "0311"
            Case "0311"
                cNextAction = "done"
            Case "0320"
                cNextAction = "0321"
            Case "0321"
                cNextAction = "done"
            Case "0330"
                cNextAction = "0331"
            Case "0331"
                cNextAction = "done"
        End Select

        Return (cNextAction)
    End Function

    Public Sub WaitFor(ByVal DelayInSeconds As Integer)
        ' This function waits for the given number of seconds
        ' while keeping the user interface responsive

        Dim Delay As DateTime = DateTime.Now.AddSeconds(DelayInSeconds)
        Dim Span As TimeSpan

        ' The body runs at least once, so a zero or negative delay still yields once and sleeps 50
        ' ms. Because the span is measured before the sleep, the wait can overrun by up to about
        ' 50 ms.
        Do
            Span = Delay.Subtract(DateTime.Now)
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop While Span.TotalSeconds > 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the 1-based nCount-th field of cString. For example, "a|b|c" with nCount 2 takes "a"
    ''' from the first pass and "b" from the second. If the string runs out of delimiters first, the
    ''' remaining text is returned, so nCount 5 on the same string gives "c". Blank input, a
    ''' negative nCount (the loop never runs) and any exception all return "".
    ''' </summary>
    Public Function cParseString(ByVal cString As String, ByVal nCount As Integer, Optional ByVal cDelim As String = "|") As String
        Dim i As Integer
        Dim n As Integer = 0
        Dim cLeft As String = ""
        Dim cRight As String = ""
        Dim cField As String = ""
        Dim cTempString As String = ""

        Try
            If Trim(cString) = "" Then
                cTempString = ""
                Exit Try
            End If

            ' A count of 0 is treated as asking for the first field.
            If nCount = 0 Then nCount = 1

            For i = 1 To nCount
                n = InStr(1, cString, cDelim)

                If n <> 0 Then
                    cLeft = Mid(cString, 1, InStr(1, cString, cDelim) - 1)
                    cRight = Mid(cString, InStr(1, cString, cDelim) + 1)
                    cString = cRight
                    cField = cLeft
                Else
                    cField = cString
                    Exit For
                End If
            Next

            cTempString = cField

        Catch ex As Exception
            cTempString = ""
        End Try
        Return (cTempString)
    End Function

    Public Function GetLocalMachineName() As String
        Dim cMachineName As String = Trim(Environment.MachineName)
        Return (cMachineName)

    End Function

    Public Function GetOsVersion() As String
        Dim cOsVersion As String = Trim(Environment.OSVersion.VersionString)
        Return (cOsVersion)

    End Function

    ''' <summary>
    ''' Directory.CreateDirectory also builds any missing parent folders in the path.
    ''' </summary>
    Public Sub ChkCreateFolder(ByVal cFolder As String)
        If Not IO.Directory.Exists(cFolder) Then
            IO.Directory.CreateDirectory(cFolder)
        End If
    End Sub
End Module
