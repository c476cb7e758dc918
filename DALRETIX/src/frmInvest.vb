Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports System.Drawing.Image


''' <summary>
''' A window that checks whether the Access.Application COM class can be created, and whose one
''' action button either downloads a2krt.exe into the data download folder or starts that file once
''' it is there. Form load sets the button caption from whether the file exists, and each click
''' checks again. DownloadFromServer streams the response into a temporary file whose name starts
''' with two underscores, and copies it to the final name only when the read loop ends without
''' cancellation. Folder names, credentials, timeout, the cancel flag and the message fields all
''' come from the shared Helpers members.
''' </summary>
Public Class frmInvest


    ' --------------------------------------------------------------------------------------
    '  Private Variables and Constants that will be used in several functions
    ' --------------------------------------------------------------------------------------

    Private ccDownloadUrl As String = ""
    ''' <summary>
    ''' Folder that holds both the temporary and the final download; it is built in
    ''' DownloadFromServer and reused by every cleanup step there.
    ''' </summary>
    Private ccDownloadFolder As String = ""
    ''' <summary>
    ''' File name taken from the download URL; the temporary file is this name with two underscores
    ''' in front, so both names change together.
    ''' </summary>
    Private ccDownloadFileName As String = ""
    Private ccDownloadLocation As String = ""
    Private cUrl As String = ""


    ' --------------------------------------------------------------------------------------
    ' Create a stream to read embedded image bytes
    ' --------------------------------------------------------------------------------------
    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As System.IO.Stream
        ' Looks up a resource compiled into this assembly by its full manifest name, which for the
        ' fallback icon is the root namespace, a dot and the file name. GetManifestResourceStream
        ' returns Nothing when no resource has that name.
        Return System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function


    ' ----------------------------------------------------------------------
    ' If the user presses ENTER, do the test
    ' ----------------------------------------------------------------------
    Private Sub frmInvestigate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' This only fires for Enter pressed inside child controls because the load handler sets
        ' KeyPreview; without it the focused control would take the key first.
        If e.KeyValue = Keys.Enter Then
            ' Enter runs the same Access check as the OK button.
            ClickTest()
        End If

    End Sub

    ' ----------------------------------------------------------------------
    ' Intialize the form
    ' ----------------------------------------------------------------------
    Private Sub frmInvestigate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' ** Set the KeyPreview property to True so the Form object can always see keys pressed
        Me.KeyPreview = True

        ' ** Set the background Picture of the Login form
        If File.Exists(Helpers.cDataFolder & "\" & Helpers.cSystemFolder & "\" & Helpers.cBkbasis2) Then
            ' The background comes from the data folder's system subfolder only when that file
            ' exists; otherwise the designer's image stays.
            Me.BackgroundImage = System.Drawing.Image.FromFile(Helpers.cDataFolder & "\" & Helpers.cSystemFolder & "\" & Helpers.cBkbasis2)
        End If

        ' The icon prefers the file on disk and falls back to the copy embedded in the assembly,
        ' so a missing file still gives an icon.
        If File.Exists(Helpers.cDataFolder & "\" & Helpers.cSystemFolder & "\" & Helpers.cBkicon) Then
            pLoginIcon.Image = System.Drawing.Image.FromFile(Helpers.cDataFolder & "\" & Helpers.cSystemFolder & "\" & Helpers.cBkicon)
        Else
            pLoginIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & Helpers.cBkicon))
        End If

        ' ** Initialize the Download Field...
        If File.Exists(Helpers.cDataFolder & "\" & Helpers.cDownloadFolder & "\a2krt.exe") Then
            ' The caption doubles as state: btn01_Click picks its action by comparing this text,
            ' so these strings must match its Case labels exactly.
            btn01.Text = "Install"
        Else
            btn01.Text = "Download"
        End If
        ' Repaints now instead of waiting for the message loop.
        btn01.Refresh()

        ' These labels are filled later by the download and by the Access check, so they start
        ' empty.
        lblDwUrl.Text = ""
        lblMsAccessInstalled.Text = ""
        lblDwlMemo.Text = ""

        ' The header is stored in the shared Helpers field as well as shown on the label.
        Helpers.cInvestigateHeader = "Investigate"
        lblInvestigateHeader.Text = Helpers.cInvestigateHeader
        lblInvestigateHeader.Refresh()


        ' Handles pending window messages so the new captions paint before the form appears.
        Application.DoEvents()

    End Sub


    '==============================================================================================================
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Same check as pressing Enter.
        ClickTest()
    End Sub

    '==============================================================================================================
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises FormClosed, which disposes this instance.
        Me.Close()
    End Sub

    '==============================================================================================================
    Private Sub frmInvestigate_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A disposed form cannot be shown again, so each opening of this window needs a new
        ' frmInvest.
        Me.Dispose()
    End Sub

    '==============================================================================================================
    Private Sub ClickTest()

        ' Cleared first so an earlier result does not stay visible while the COM object is being
        ' created.
        lblMsAccessInstalled.Text = ""

        Me.Cursor = Cursors.Default

        ' Late-bound Object, so no interop reference to Access is needed and the calls on it are
        ' resolved at run time.
        Dim oApp As Object

        Try

            ' CreateObject starts the COM server registered under this ProgID. Any failure here,
            ' such as the class not being registered or the server not starting, raises an
            ' exception and lands in the Catch, which is how "NOT installed" is decided.
            oApp = CreateObject("Access.Application")
            With oApp

                ' Quit closes the instance just started, so the check does not leave a process
                ' running.
                .Quit()

            End With

            oApp = Nothing

            ' Reached only when both the creation and Quit succeeded.
            lblMsAccessInstalled.Text = "installed"

        Catch oExcept As Exception

            ' Every exception type counts as not installed, including one thrown by Quit after
            ' creation worked.
            lblMsAccessInstalled.Text = "NOT installed"

        End Try

        Me.Cursor = Cursors.Default

        ' Repaints the result at once, since the method does not return to the message loop before
        ' the user could look.
        lblMsAccessInstalled.Refresh()

    End Sub

    '==============================================================================================================
    Private Sub DownloadFromServer(ByVal ccUrl As String)

        ' A blank or all-space URL does nothing at all; no label or field changes.
        If Trim(ccUrl) = "" Then
            Exit Sub
        End If

        ' Compared trimmed and upper-cased, so " na " is also treated as no download.
        If UCase(Trim(ccUrl)) = "NA" Then
            Exit Sub
        End If

        ' These fields are set before the Try, so the cancel, success and Finally steps can all
        ' build the temporary path even when the request fails.
        ccDownloadUrl = ccUrl
        ccDownloadFileName = Helpers.GetFileNameFromURL(ccUrl)
        ccDownloadFolder = Helpers.cDataFolder & "\" & Helpers.cDownloadFolder

        ' Shows only the file name part of the URL.
        lblDwUrl.Text = ccDownloadFileName
        lblDwUrl.Refresh()

        ' ** Let 'system' do one task off the queue..
        Application.DoEvents()

        '   Define HttpWebResponce variable
        Dim lHttpWebResponse As HttpWebResponse = Nothing
        '   Defile FileStream variable
        Dim lFileStream As FileStream = Nothing

        ' Only WebException is caught here. Any other exception, such as a file error, still runs
        ' the Finally and then leaves this method to the caller.
        Try

            ' -------------------------------------------------------------------------------------------
            '   Define HttpWebRequest variable
            ' -------------------------------------------------------------------------------------------
            Dim lHttpWebRequest As HttpWebRequest

            ' ----------------------------------------------------------------------------------------
            '   Declare an array to hold the bytes being streamed
            '   from the file being downloaded.
            ' ----------------------------------------------------------------------------------------
            Dim rgb() As Byte

            ' ----------------------------------------------------------------------------------------
            '   Declare a variable to hold
            '       (1) The total number of bytes in the file
            '       (2) the bytes that have been received so far
            ' ----------------------------------------------------------------------------------------
            Dim BytesTotal As Integer
            Dim BytesReceived As Integer
            ' Byte count as shown on the progress bar, held at or below its Maximum.
            Dim BytesTransferredSoFar As Integer
            ' Bytes returned by the latest read; the loop ends when a read returns 0.
            Dim BytesJustTransferred As Integer


            Dim BytesTotalAsStr As String

            ' ----------------------------------------------------------------------------------------
            '   Declare a variable to hold
            '       the number of bytes received so far
            ' ----------------------------------------------------------------------------------------
            Dim nPositionInByteArrayToPutNextStuff As Integer

            ' Figures for the two progress labels, all worked out again on each pass of the loop.
            Dim nSeconds As Integer
            Dim nTranspKbs As Integer
            Dim nSecondsLeft As Integer
            Dim nKbTransfered As Integer
            Dim nKbTotal As Integer
            Dim nPercentDone As Integer

            ' ----------------------------------------------------------------------------------------
            '   Delcare a variable to hold the Date and Time at the start of the transfer.
            ' ----------------------------------------------------------------------------------------
            Dim dtStart As Date

            ' ----------------------------------------------------------------------------------------
            '   Delcare a variable to hold the Date and Time when the transfer 'zero'.
            ' ----------------------------------------------------------------------------------------
            Dim dtEnd As Date

            ' ----------------------------------------------------------------------------------------
            '   Display connecting memo...
            ' ----------------------------------------------------------------------------------------
            lblProgress.Text = "Connecting, please be patient.."

            ' ----------------------------------------------------------------------------------------
            '   Create an HttpWebRequest object for the specified Url.
            '   HttpWebResponse (and its inherited classes) represents an
            '   HTTP-specific implementation of the WebRequest class.
            '   The HttpWebResponse class implements the .NET Framework's
            '   implementation of the HTTP 1.0 and HTTP 1.1 specification.
            ' ----------------------------------------------------------------------------------------
            lHttpWebRequest = WebRequest.Create(ccUrl)

            ' Sends the shared Helpers user name and password when the server asks the request to
            ' authenticate.
            lHttpWebRequest.Credentials = New NetworkCredential(Helpers.cRssUsername, Helpers.cRssPassword)

            ' Timeout is in milliseconds and covers the wait in GetResponse; when it runs out, a
            ' WebException with status Timeout reaches the Catch below.
            lHttpWebRequest.Timeout = Helpers.iTimeOut
            lHttpWebRequest.KeepAlive = True
            lHttpWebRequest.ProtocolVersion = System.Net.HttpVersion.Version11

            ' ---------------------------------------------------------------------------------------------
            '   Get the respone from the Internet resource
            '   the response message also stores (if Response.ContentLength
            '   was NOT set to some value), the length of the content returned from the server
            ' ---------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor
            ' Cancel is disabled during the blocking wait for the server and enabled again once
            ' the response has arrived.
            btnCancel.Enabled = False
            btnCancel.Refresh()
            ' Tells the user the program is waiting while GetResponse blocks.
            lblDwlMemo.Text = "Waiting for Server..."
            lblDwlMemo.Refresh()

            ' Paints the wait cursor and memo before the UI thread blocks in GetResponse.
            Application.DoEvents()

            ' Blocks the UI thread until the server answers or the timeout passes. HTTP error
            ' statuses also come out of this call as WebException.
            lHttpWebResponse = CType(lHttpWebRequest.GetResponse, HttpWebResponse)

            ' ----------------------------------------------------------------------------------------
            '   Instantiate a file stream object to be used to
            '   save the downloaded data
            ' ----------------------------------------------------------------------------------------
            lFileStream = New FileStream(ccDownloadFolder & "\" & "__" & ccDownloadFileName, FileMode.OpenOrCreate)

            ' ----------------------------------------------------------------------------------------
            '   Determine length in bytes of the content
            ' ----------------------------------------------------------------------------------------
            BytesTotal = CInt(lHttpWebResponse.ContentLength)

            ' The response has arrived, so the wait state set before the request is undone.
            Me.Cursor = Cursors.Default
            btnCancel.Enabled = True
            btnCancel.Refresh()
            lblDwlMemo.Text = ""
            lblDwlMemo.Refresh()

            Application.DoEvents()

            ' ----------------------------------------------------------------------------------------
            '   Determine length in Kb of the content
            '   and convert to an Kb String
            ' ----------------------------------------------------------------------------------------
            BytesTotalAsStr = CInt((BytesTotal / 1024)).ToString


            ' ----------------------------------------------------------------------------------------
            '   Size the byte array to hold the content, or a block of it when the length is unknown
            ' ----------------------------------------------------------------------------------------
            ReDim rgb(If(BytesTotal > 0, BytesTotal, 65535))

            ' ----------------------------------------------------------------------------------------
            '   Set starting values
            '   so the following loop will go while at least one
            '   byte is received.
            ' ----------------------------------------------------------------------------------------
            BytesReceived = 0

            ' Set to 1 so the Do While condition holds on the first pass; a real read of 0 bytes
            ' then ends the loop.
            BytesJustTransferred = 1

            ' Running total of bytes written to the file, used for the speed, remaining time and
            ' percent figures.
            nPositionInByteArrayToPutNextStuff = 0
            BytesTransferredSoFar = 0

            ' ----------------------------------------------------------------------------------------
            '   Set Values for the progress Bar
            ' ----------------------------------------------------------------------------------------
            ProgBar.Value = 0
            ' ContentLength is -1 when the server sends no length. Math.Max keeps Maximum at 0
            ' then, and the cap in the loop holds Value at 0, so the bar stays empty.
            ProgBar.Maximum = Math.Max(BytesTotal, 0)

            ' ----------------------------------------------------------------------------------------
            '   Initialize elapsed time
            ' ----------------------------------------------------------------------------------------
            dtStart = Now

            ' ----------------------------------------------------------------------------------------
            '   Initialize 'Date-Cycle-End' finished cycle
            ' ----------------------------------------------------------------------------------------
            dtEnd = Now

            ' ----------------------------------------------------------------------------------------
            '   initialize counters
            ' ----------------------------------------------------------------------------------------
            nSeconds = 0
            nTranspKbs = 0
            nSecondsLeft = 0
            nKbTransfered = 0
            nKbTotal = 0
            nPercentDone = 0


            '   Loop and read the web server stream retrieving all bytes
            '   until no more bytes are received (e.g. BytesReceived = 0)
            ' ----------------------------------------------------------------------------------------
            Do While (BytesJustTransferred <> 0)

                ' The loop ends early only when this shared flag is True at the top of a pass.
                ' DoEvents at the bottom of each pass lets other event handlers run between reads.
                ' The flag is not reset here, so if it is already True on entry, no bytes are read
                ' and the cancelled branch runs.
                If Helpers.lSystemCancelled Then

                    Exit Do

                Else

                    ' ----------------------------------------------------------------------------------------
                    '   Receive the next bytes from the internet into the rgb() array
                    '   and save them
                    ' ----------------------------------------------------------------------------------------
                    '
                    BytesJustTransferred = lHttpWebResponse.GetResponseStream().Read(rgb, 0, rgb.Length)
                    ' Writes only the count just read, since Read may fill part of the buffer; the
                    ' final read of 0 writes nothing.
                    lFileStream.Write(rgb, 0, BytesJustTransferred)

                    ' Holds only the size of the latest read, not a total.
                    BytesReceived = BytesJustTransferred

                    ' ----------------------------------------------------------------------------------------
                    '   Keep track of the bytes received so far
                    ' ----------------------------------------------------------------------------------------
                    nPositionInByteArrayToPutNextStuff = nPositionInByteArrayToPutNextStuff + BytesJustTransferred

                    BytesTransferredSoFar = nPositionInByteArrayToPutNextStuff

                    ' Setting ProgressBar.Value above Maximum throws ArgumentOutOfRangeException.
                    ' The cap matters when the server sends more than its stated length, or sends
                    ' no length so that Maximum is 0.
                    If BytesTransferredSoFar > ProgBar.Maximum Then
                        BytesTransferredSoFar = ProgBar.Maximum
                    End If

                    ' ----------------------------------------------------------------------------------------
                    '   Update the Date and Time
                    ' ----------------------------------------------------------------------------------------
                    dtEnd = Now

                    ' ----------------------------------------------------------------------------------------
                    '   Calculate seconds elapsed
                    ' ----------------------------------------------------------------------------------------
                    nSeconds = CInt(dtEnd.TimeOfDay.TotalSeconds - dtStart.TimeOfDay.TotalSeconds)

                    ' ----------------------------------------------------------------------------------------
                    '   Calculate speed [KB/sec]
                    ' ----------------------------------------------------------------------------------------
                    If nSeconds > 0 Then
                        ' Speed is bytes over whole seconds, divided by 1024 and rounded by CInt.
                        ' For example, 3,145,728 bytes after 6 seconds gives 524,288 bytes per
                        ' second, which is 512 KB/s.
                        nTranspKbs = CInt((nPositionInByteArrayToPutNextStuff / nSeconds) / 1024)

                        ' ----------------------------------------------------------------------------------------
                        '   Calculate time until finished
                        ' ----------------------------------------------------------------------------------------
                        If nTranspKbs > 0 Then
                            ' Remaining KB divided by the speed. For example, a 10,485,760 byte
                            ' total with 3,145,728 bytes done leaves 7,168 KB, which at 512 KB/s
                            ' gives 14 seconds.
                            nSecondsLeft = CInt((BytesTotal - nPositionInByteArrayToPutNextStuff) / 1024 / nTranspKbs)
                        Else
                            ' A speed that rounds to 0 KB/s would make the division above fail, so
                            ' the estimate shows 0 instead.
                            nSecondsLeft = 0
                        End If

                        ' ----------------------------------------------------------------------------------------
                        'Convert bytes to Kbytes
                        ' ----------------------------------------------------------------------------------------
                        nKbTransfered = CInt(nPositionInByteArrayToPutNextStuff / 1024)
                        ' An unknown length of -1 bytes rounds to 0 KB, and the percent step then
                        ' shows 0 instead of dividing by zero. For a known length, 3,072 of 10,240
                        ' KB gives 30 percent.
                        nKbTotal = CInt(BytesTotal / 1024)

                        ' ----------------------------------------------------------------------------------------
                        'Calculate % done
                        ' ----------------------------------------------------------------------------------------
                        nPercentDone = If(nKbTotal > 0, CInt((nKbTransfered / nKbTotal) * 100), 0)

                    Else
                        '--------------------------------------------------------
                        'No time elapsed yet. Reset values.
                        '--------------------------------------------------------
                        nTranspKbs = 0
                        ' nSeconds is rounded by CInt, so for about the first half second every
                        ' displayed figure stays at zero, even the KB already received.
                        nSecondsLeft = 0
                        nKbTransfered = 0
                        nKbTotal = 0
                        nPercentDone = 0
                    End If

                    ' ------------------------------------------------------------------------------
                    ' Update progress text
                    ' ------------------------------------------------------------------------------
                    lblProgress.Text = "Transfered " _
                                       & nKbTransfered.ToString _
                                       & " Kb of " _
                                       & nKbTotal.ToString _
                                       & " Kb  ( " _
                                       & nPercentDone _
                                       & " % )"

                    ' Second line of progress: elapsed seconds, speed and estimated time left.
                    lblProgress2.Text = "Duration  " _
                                       & nSeconds.ToString _
                                       & " Sec  Speed " _
                                       & nTranspKbs.ToString _
                                       & " Kb/s  Estimated " _
                                       & nSecondsLeft.ToString _
                                       & " Seconds to go"

                    ' Both labels are repainted now because the loop keeps the UI thread busy
                    ' between DoEvents calls.
                    lblProgress.Refresh()
                    lblProgress2.Refresh()

                    ' ----------------------------------------------------------------------------------------
                    '   Update progressbar
                    ' ----------------------------------------------------------------------------------------
                    ProgBar.Value = BytesTransferredSoFar
                    ' Repaints the bar at once, for the same reason as the labels.
                    ProgBar.Refresh()

                    ' ----------------------------------------------------------------------------------------
                    '   Let the system do one task off the queue
                    ' ----------------------------------------------------------------------------------------
                    Application.DoEvents()

                End If 'not lSystemCancelled

            Loop

            ' The flag decides the outcome: both branches close the file and reset the bar, but
            ' only the normal branch moves the temporary file into place.
            If Helpers.lSystemCancelled Then
                lblProgress.Text = "Download cancelled"

                ' The stream is closed before the delete below, since an open FileStream keeps the
                ' file in use.
                lFileStream.Close()
                lFileStream.Dispose()
                lFileStream = Nothing

                lHttpWebRequest = Nothing

                ProgBar.Value = 0
                ProgBar.Refresh()

                lblProgress2.Text = "Duration  " _
                                   & nSeconds.ToString _
                                   & " Sec  Speed " _
                                   & nTranspKbs.ToString _
                                   & " Kb/s"

                ' A cancelled download's partial file is removed, so a half file never reaches the
                ' final name.
                If File.Exists(ccDownloadFolder & "\" & "__" & ccDownloadFileName) Then
                    File.Delete(ccDownloadFolder & "\" & "__" & ccDownloadFileName)
                End If

            Else

                ' Reached when a read returned 0 bytes, which ends the stream.
                lblProgress.Text = "Completed download"

                ' Closing flushes the written data and releases the file before it is copied.
                lFileStream.Close()
                lFileStream.Dispose()
                lFileStream = Nothing

                lHttpWebRequest = Nothing

                ProgBar.Value = 0
                ProgBar.Refresh()

                lblProgress2.Text = "Duration  " _
                                   & nSeconds.ToString _
                                   & " Sec  Speed " _
                                   & nTranspKbs.ToString _
                                   & " Kb/s"

                ' File.Copy without overwrite fails when the target exists, so any earlier final
                ' file is deleted first. File.Delete does nothing when the file is missing. The
                ' temporary file is then removed.
                If File.Exists(ccDownloadFolder & "\" & "__" & ccDownloadFileName) Then
                    File.Delete(ccDownloadFolder & "\" & ccDownloadFileName)
                    File.Copy(ccDownloadFolder & "\" & "__" & ccDownloadFileName, ccDownloadFolder & "\" & ccDownloadFileName)
                    File.Delete(ccDownloadFolder & "\" & "__" & ccDownloadFileName)
                End If

            End If

        Catch oExcept As WebException

            ' Timeouts and other web errors differ only in the message prefix; both use the same
            ' header.
            If oExcept.Status = Net.WebExceptionStatus.Timeout Then
                Helpers.cMessageHeader = "Downloading"
                Helpers.cMessageText = "Timeout: " + oExcept.Message
            Else
                Helpers.cMessageHeader = "Downloading"
                Helpers.cMessageText = "Error: " + oExcept.Message
            End If

            ' The header and text are placed in the shared Helpers fields before this call.
            Helpers.ShowMessage(True)

        Finally

            ' Both branches set lFileStream to Nothing after closing it, so this Close only runs
            ' when an exception left the Try before that point.
            If lFileStream IsNot Nothing Then lFileStream.Close()
            ' The response is closed on every path, which releases its connection.
            If lHttpWebResponse IsNot Nothing Then lHttpWebResponse.Close()

            ' Runs on every path: after success the temporary file is already gone, and after a
            ' failure this removes the partial file.
            If File.Exists(ccDownloadFolder & "\" & "__" & ccDownloadFileName) Then
                File.Delete(ccDownloadFolder & "\" & "__" & ccDownloadFileName)
            End If

            ' The bar is emptied whatever the outcome.
            ProgBar.Value = 0
            ProgBar.Refresh()

        End Try

        ' ----------------------------------------------------------------------------
        '   Refresh form after some tasks are catched off the queue.
        ' -----------------------------------------------------------------------------
        Application.DoEvents()

    End Sub

    '==============================================================================================================
    Private Sub btn01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn01.Click
        Dim ccUrl As String = ""
        ' Fixed installer address. DownloadFromServer takes the saved file name from it, and that
        ' name has to be a2krt.exe for the existence checks in this handler and in the load
        ' handler to find the result.
        ccUrl = "http://www.vendor.example/updates/a2krt.exe"
        cUrl = "http://www.vendor.example"
        lblDwlMemo.Text = ""

        ' The action is chosen by the caption text set at load and again at the end of this
        ' handler.
        Select Case btn01.Text
            Case "Download"
                ' If the file already exists, Download does nothing, and the caption switches to
                ' Install below.
                If File.Exists(Helpers.cDataFolder & "\" & Helpers.cDownloadFolder & "\a2krt.exe") Then
                    Exit Select
                Else
                    DownloadFromServer(ccUrl)
                End If
            Case "Install"
                If File.Exists(Helpers.cDataFolder & "\" & Helpers.cDownloadFolder & "\a2krt.exe") Then
                    Try
                        ' Runs the downloaded installer through the shell; any exception from
                        ' starting it is shown in the message below.
                        Process.Start(Helpers.cDataFolder & "\" & Helpers.cDownloadFolder & "\a2krt.exe")
                    Catch oExcept As Exception
                        Helpers.cMessageHeader = "Investigation"
                        Helpers.cMessageText = "Error: " & oExcept.Message
                        ' This path also sets the picture and button mode, which the download
                        ' error path leaves as they were.
                        Helpers.nMessagePict = Helpers.nPicError
                        Helpers.nMessageMode = Helpers.nButOk
                        Helpers.ShowMessage(True)
                    End Try
                Else
                    ' The caption said Install but the file is not there, for example because it
                    ' was removed after the caption was set.
                    Helpers.cMessageHeader = "Investigation"
                    Helpers.cMessageText = "Access Runtime file NOT downloaded"
                    Helpers.nMessagePict = Helpers.nPicInfo
                    Helpers.nMessageMode = Helpers.nButOk
                    Helpers.ShowMessage(True)
                    Me.Cursor = Cursors.Default
                End If

        End Select

        ' The caption is worked out again after every click, so it follows whether the file exists
        ' whatever the outcome of the action.
        If File.Exists(Helpers.cDataFolder & "\" & Helpers.cDownloadFolder & "\a2krt.exe") Then
            btn01.Text = "Install"
        Else
            btn01.Text = "Download"
        End If
        btn01.Refresh()


    End Sub

End Class
