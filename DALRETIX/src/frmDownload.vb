Imports System
Imports System.Net
Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms.Form
Imports System.Drawing

Public Class frmDownload

    Dim ccDownloadUrl As String = ""
    Dim ccDownloadFolder As String = ""
    Dim ccDownloadFileName  As String = ""
    Dim ccDownloadLocation As String = ""

    Dim nLoop As Integer = 0
    Dim nMaxLoop As Integer = 25
    Dim i As Integer = 0
    Dim cUrl As String = ""

    Dim cDwlSection As String = ""
    Dim cDwlKey As String = ""
    Dim cDwlAction As String = ""

    Dim ccSection As String = ""
    Dim ccKey As String = ""
    
    Dim ccRelease As String = ""
    Dim ccCode1 As String = ""
    Dim ccCode2 As String = ""

    Dim lContinue As Boolean = False
    Dim lDirty As Boolean = False
    Dim lDownloaded As Boolean = False

    Dim cFileName As String = ""
    Dim cSrceFolder As String = ""
    Dim cDestFolder As String = ""
    Dim cIniSlot As String = ""

    Dim cApplicationFolder As String = ""

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As IO.Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function

    Private Sub frmDownload_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Background and icon images are taken from the data folder's system subfolder when a file of
    ''' that name exists there. Otherwise they come from an embedded resource whose name is the file
    ''' name prefixed with "DALRETIX.". GetManifestResourceStream returns Nothing when no resource
    ''' has that name, so the fallback depends on the resource being built into the assembly.
    ''' </summary>
    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.KeyPreview = True

        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis) Then
            Me.BackgroundImage = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis)
        Else
            Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis))
        End If

        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkicon) Then
            pDownloadIcon.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkicon)
        Else
            pDownloadIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkicon))
        End If

        ProgBar.Value = 0
        ProgBar.Refresh()

        btnStart.Enabled = True
        btnCancel.Enabled = True

        ' Clears any cancel request left over from earlier use of the shared flag, so the first
        ' download is not stopped at once.
        lSystemCancelled = False

        lblDwlMemo.Text = cPressStart
        lblDwlMemo.Visible = True
        lblDwlMemo.Refresh()

        ' Show, Refresh and DoEvents paint the form before the user acts, because later work runs
        ' on the UI thread and only repaints through explicit Refresh and DoEvents calls.
        Me.Show()
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs the whole job synchronously on the UI thread: first every download, then the file
    ''' processing, then closing the form. Start is disabled first; btnCancel_Click uses that state
    ''' to tell a running download from an idle form.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        btnStart.Enabled = False
        btnStart.Refresh()

        btnCancel.Enabled = True
        btnCancel.Refresh()

        lblDwlMemo.Visible = False
        lblDwlMemo.Refresh()

        System.Windows.Forms.Application.DoEvents()

        lSystemCancelled = False

        ' Download and processing each have their own Try, so an exception from DoDownloading is
        ' reported and processing of already fetched files still runs.
        Try
            DoDownloading()

        Catch ex As Exception
            cMessageHeader = "Downloading"
            cMessageText = "Error: " & ex.Message
            ShowMessage(True)
        End Try

        Try
            DoProcessing()

        Catch ex As Exception
            cMessageHeader = "Processing"
            cMessageText = "Error: " & ex.Message
            ShowMessage(True)
        End Try

        ' The form closes even after an error, and FormClosed then disposes it.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancel behaves two ways, keyed on whether Start is disabled. While a job runs, it only
    ''' raises lSystemCancelled and returns. The read loop in DownloadFromServer checks that flag
    ''' between chunks, and DoDownloading clears it before the next item, so only the current file
    ''' is abandoned.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        btnCancel.Enabled = False
        btnCancel.Refresh()

        lblDwlMemo.Visible = False
        lblDwlMemo.Refresh()

        System.Windows.Forms.Application.DoEvents()

        If btnStart.Enabled = False Then

            lSystemCancelled = True

            Try
                System.Windows.Forms.Application.DoEvents()

            Catch ex As Exception

            End Try

            Exit Sub

        End If

        ' Reached when nothing is running. The processing step still runs on files already in the
        ' download folder, and then the form closes.
        lSystemCancelled = True

        DoProcessing()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Downloads one URL into the download folder under the name taken from the URL. Blank and "NA"
    ''' (any case) URLs are skipped with lDownloaded unchanged. Data first goes to a temporary file
    ''' prefixed with "__", and only a complete, uncancelled transfer replaces the final file and
    ''' sets lDownloaded, which DoDownloading reads afterwards.
    ''' </summary>
    Private Sub DownloadFromServer(ByVal ccUrl As String)

        If Trim(ccUrl) = "" Then Exit Sub

        If UCase(Trim(ccUrl)) = "NA" Then Exit Sub

        ccDownloadUrl = ccUrl

        ccDownloadFileName = GetFileNameFromURL(ccUrl)

        ccDownloadFolder = cDataFolder & "\" & cDownloadFolder

        lblDwUrl.Text = ccDownloadFileName
        lblDwUrl.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' Reset before any network work so a failure or cancel leaves lDownloaded False for this
        ' item.
        lDownloaded = False

        Try

            Dim buf() As Byte
            Dim byteSize As Integer
            Dim intRead As Integer

            Dim p As String
            Dim nDiv As Integer
            Dim nDur As Integer
            Dim nEst As Integer
            Dim nSpd As Integer
            Dim nDwn As Integer
            Dim nTot As Integer
            Dim nPct As Integer

            Dim nRead As Integer
            Dim nSize As Integer
            Dim nTemp As Integer

            Dim dStartTime As Date
            Dim dNow As Date

            Dim fs As IO.FileStream
            Dim req As System.Net.HttpWebRequest
            Dim resp As System.Net.HttpWebResponse
            Dim ex As System.Net.WebException

            ' Only WebException is caught here. Any other exception, such as a file access error,
            ' passes through the outer Finally, which removes the temp file, and then reaches the
            ' caller's handler in btnStart_Click.
            Try

                lblProgress.Text = "Connecting, please be patient.."

                ' HttpWebRequest.Timeout is in milliseconds. The request sends the shared RSS user
                ' name and password as network credentials.
                req = WebRequest.Create(ccUrl)
                req.Credentials = New System.Net.NetworkCredential(cRssUsername, cRssPassword)
                req.Timeout = iTimeOut
                req.KeepAlive = True
                req.ProtocolVersion = HttpVersion.Version11

                Me.Cursor = Cursors.WaitCursor

                ' Cancel is disabled while GetResponse blocks the UI thread, because the cancel
                ' flag is only checked inside the read loop below.
                btnCancel.Enabled = False
                btnCancel.Refresh()

                lblDwlMemo.Text = "Waiting for Server..."
                lblDwlMemo.Refresh()

                System.Windows.Forms.Application.DoEvents()

                resp = req.GetResponse()

                ' Writing to the "__" temp name keeps a partial or cancelled transfer from
                ' overwriting a previous good copy of the final file.
                fs = New IO.FileStream(ccDownloadFolder & "\__" & ccDownloadFileName, IO.FileMode.OpenOrCreate)

                ' ContentLength is -1 when the server sends no length. Later code keeps that case
                ' from producing a negative buffer or progress-bar maximum.
                byteSize = resp.ContentLength

                Me.Cursor = Cursors.Default

                btnCancel.Enabled = True
                btnCancel.Refresh()

                lblDwlMemo.Text = ""
                lblDwlMemo.Refresh()

                System.Windows.Forms.Application.DoEvents()

                nDiv = byteSize / 1024
                p = nDiv.ToString

                ' ReDim takes the upper bound, so a known length of 10000 gives a 10001-byte
                ' buffer and a single Read may ask for the whole body. An unknown length gives
                ' 65536 bytes.
                ReDim buf(If(byteSize > 0, byteSize, 65535))

                nRead = 0
                intRead = 1
                nSize = 0
                nTemp = 0

                ProgBar.Value = 0
                ' With an unknown length the maximum becomes 0. The clamp inside the loop then
                ' holds Value at 0, so assigning it never goes out of range.
                ProgBar.Maximum = Math.Max(byteSize, 0)

                dNow = Now
                dStartTime = Now

                nDur = 0
                nSpd = 0
                nEst = 0
                nTot = 0
                nDwn = 0
                nPct = 0

                ' intRead starts at 1 so the loop runs at least once. It stops when Read returns 0
                ' at end of stream, or when the cancel flag is seen before the next read.
                While (intRead <> 0)

                    If lSystemCancelled Then
                        Exit While
                    End If

                    nRead = resp.GetResponseStream.Read(buf, 0, buf.Length)
                    ' Only the nRead bytes actually returned are written, since Read may fill just
                    ' part of the buffer.
                    fs.Write(buf, 0, nRead)

                    intRead = nRead
                    nTemp = nTemp + nRead

                    nSize = nTemp

                    ' Caps the progress value at the maximum, for example when the body is longer
                    ' than ContentLength or the length was unknown.
                    If nSize > ProgBar.Maximum Then nSize = ProgBar.Maximum

                    dNow = Now

                    ' Elapsed seconds come from the time-of-day of both stamps. Assigning to an
                    ' Integer rounds, so the rates below are not computed until a full second has
                    ' passed.
                    nDur = dNow.TimeOfDay.TotalSeconds - dStartTime.TimeOfDay.TotalSeconds

                    ' Worked example: byteSize 2048000, nTemp 1024000 and nDur 10 give nSpd 100
                    ' Kb/s, nEst (1000 Kb left / 100) = 10 s, nDwn 1000, nTot 2000 and nPct 50.
                    ' The guards on nSpd and nTot avoid dividing by zero.
                    If nDur > 0 Then
                        nSpd = (nTemp / nDur) / 1024
                        nEst = If(nSpd > 0, ((byteSize - nTemp) / 1024) / nSpd, 0)
                        nDwn = nTemp / 1024
                        nTot = byteSize / 1024
                        nPct = If(nTot > 0, (nDwn / nTot) * 100, 0)
                    Else
                        nSpd = 0
                        nEst = 0
                        nDwn = 0
                        nTot = 0
                        nPct = 0
                    End If

                    lblProgress.Text = "Transfered " & nDwn.ToString & " Kb of " & nTot.ToString & " Kb  ( " & nPct & " % )"
                    lblProgress2.Text = "Duration  " & nDur.ToString & " Sec  Speed " & nSpd.ToString & " Kb/s  Estimated " & nEst.ToString & " Seconds to go"
                    lblProgress.Refresh()
                    lblProgress2.Refresh()

                    ProgBar.Value = nSize
                    ProgBar.Refresh()

                    ' DoEvents after each chunk keeps the form painted and lets a Cancel click run
                    ' and set lSystemCancelled.
                    System.Windows.Forms.Application.DoEvents()

                End While

                ' On cancel the partial temp file is closed and deleted, and Exit Try skips the
                ' rename below. The outer Finally still runs.
                If lSystemCancelled Then

                    lblProgress.Text = "Download cancelled"

                    fs.Close()
                    fs.Dispose()

                    ' Setting fs to Nothing keeps the Finally block from closing the stream a
                    ' second time.
                    fs = Nothing
                    req = Nothing

                    ProgBar.Value = 0
                    ProgBar.Refresh()

                    lblProgress2.Text = "Duration  " & nDur.ToString & " Sec  Speed " & nSpd.ToString & " Kb/s"

                    If IO.File.Exists(ccDownloadFolder & "\__" & ccDownloadFileName) Then
                        IO.File.Delete(ccDownloadFolder & "\__" & ccDownloadFileName)
                    End If

                    Exit Try

                End If

                lblProgress.Text = "Completed download"

                fs.Close()
                fs.Dispose()

                fs = Nothing
                req = Nothing

                ProgBar.Value = 0
                ProgBar.Refresh()

                lblProgress2.Text = "Duration  " & nDur.ToString & " Sec  / Download speed " & nSpd.ToString & " Kb/s ) Estimated 0 Seconds to go"

                ' Replaces the final file with the finished temp file by delete, copy and delete.
                ' File.Delete does not throw when the target is absent, so a first download needs
                ' no special case.
                If IO.File.Exists(ccDownloadFolder & "\__" & ccDownloadFileName) Then
                    IO.File.Delete(ccDownloadFolder & "\" & ccDownloadFileName)
                    IO.File.Copy(ccDownloadFolder & "\__" & ccDownloadFileName, ccDownloadFolder & "\" & ccDownloadFileName)
                    IO.File.Delete(ccDownloadFolder & "\__" & ccDownloadFileName)
                    lDownloaded = True
                End If

            Catch ex

                If ex.Status = WebExceptionStatus.Timeout Then
                    cMessageHeader = "Downloading"
                    cMessageText = "Timeout: " & ex.Message
                Else
                    cMessageHeader = "Downloading"
                    cMessageText = "Error: " & ex.Message
                End If

                ShowMessage(True)

            Finally

                ' Releases the file and response on every exit path from the transfer.
                If fs IsNot Nothing Then fs.Close()
                If resp IsNot Nothing Then resp.Close()

            End Try

        Finally

            ' Runs on every exit, including exceptions not caught above, so no "__" temp file is
            ' left in the download folder.
            If IO.File.Exists(ccDownloadFolder & "\__" & ccDownloadFileName) Then
                IO.File.Delete(ccDownloadFolder & "\__" & ccDownloadFileName)
            End If

            ProgBar.Value = 0
            ProgBar.Refresh()

        End Try

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Returns the part of a path before its last backslash, for example "C:\a\b.txt" gives "C:\a".
    ''' A path without any backslash gives an empty string.
    ''' </summary>
    Private Function GetDirectoryFromLocation(ByVal cLocation As String) As String
        If cLocation.IndexOf("\"c) = -1 Then Return String.Empty
        Return cLocation.Substring(0, cLocation.LastIndexOf("\"c))
    End Function

    ''' <summary>
    ''' Applies each entry of aDmodsToProcess by its cModAction2 code, once FilterModsToProcess has
    ''' returned True. Each success writes the follow-on action into the Dwl settings, and the file
    ''' is saved once at the end if anything changed. Both buttons are disabled for the duration and
    ''' enabled again at the end.
    ''' </summary>
    Private Sub DoProcessing()

        btnCancel.Enabled = False
        btnCancel.Refresh()

        btnStart.Enabled = False
        btnStart.Refresh()

        System.Windows.Forms.Application.DoEvents()

        lDirty = False
        ' The bar now counts per item: it is reset to 0 for each module and set to 100 when that
        ' module's action is done.
        ProgBar.Maximum = 100

        If FilterModsToProcess() Then

        lblDownloadHeader.Text = cProcessingText
        lblDownloadHeader.Refresh()

        lblDwlModule.Text = ""
        lblDwlmInst.Text = ""
        lblDwlmSize.Text = ""

        System.Windows.Forms.Application.DoEvents()

        ' i is the class-level counter also used by DoDownloading. The two loops run one after the
        ' other from btnStart_Click, so they do not overlap.
        For i = LBound(aDmodsToProcess) To UBound(aDmodsToProcess)

            lContinue = False

            lblDwlModule.Text = aDmodsToProcess(i).cModName
            lblDwlmInst.Text = aDmodsToProcess(i).cModInstall
            lblDwlmSize.Text = aDmodsToProcess(i).cModSize

            System.Windows.Forms.Application.DoEvents()

            ' Only the file name part of cModValue is used, so every action below works on that
            ' name inside the chosen folders.
            cFileName = GetFileNameFromURL(aDmodsToProcess(i).cModValue)

            cSrceFolder = ""
            cDestFolder = ""

            lblDwUrl.Text = cFileName
            lblDwUrl.Refresh()

            ProgBar.Value = 0
            System.Windows.Forms.Application.DoEvents()

            ' In the codes handled here, the second digit picks the target: 1 is the folder in
            ' cModTag1, 2 the data system folder and 3 the data info folder. A leading 1 instead
            ' uses the Download or System subfolder of cModTag1. The third digit picks the
            ' operation: 0 copies from the download folder, 1 moves from it, 2 moves back into it
            ' and 3 deletes in the target. A missing source file still counts as success.
            Select Case aDmodsToProcess(i).cModAction2

                ' These codes need no file work and are marked done at once, so their next action
                ' is still recorded.
                Case "0001", "0002", "0020", "0000"

                    lContinue = True

                Case "0101"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    ' Codes that use cModTag1 fail when it is empty, and nothing is recorded for
                    ' that module.
                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\"
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                ' Copy with overwrite True replaces an existing file of the same
                                ' name in the destination.
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "0111"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\"
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                ' The delete runs only after the copy returns without an
                                ' exception, so a failed copy keeps the downloaded file.
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "0121"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        ' Source and destination are swapped here: the file moves from the
                        ' application folder back into the download folder.
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\"
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "0131"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        ' cDestFolder is set but not used in this branch. Only the file in the
                        ' application folder is deleted.
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\"
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If


                Case "0201"

                    ' lContinue is set False first so that a throw inside the Try leaves the item
                    ' unrecorded.
                    lContinue = False

                    cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cDestFolder = cDataFolder & "\" & cSystemFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0211"

                    lContinue = False

                    cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cDestFolder = cDataFolder & "\" & cSystemFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0221"

                    lContinue = False

                    cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cSrceFolder = cDataFolder & "\" & cSystemFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0231"

                    lContinue = False

                    cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cSrceFolder = cDataFolder & "\" & cSystemFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try


                Case "0301"

                    lContinue = False

                    cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cDestFolder = cDataFolder & "\" & cInfoFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0311"

                    lContinue = False

                    cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cDestFolder = cDataFolder & "\" & cInfoFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0321"

                    lContinue = False

                    cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cSrceFolder = cDataFolder & "\" & cInfoFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try

                Case "0331"

                    lContinue = False

                    cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                    cSrceFolder = cDataFolder & "\" & cInfoFolder & "\"
                    Try
                        If File.Exists(cSrceFolder & cFileName) Then
                            File.Delete(cSrceFolder & cFileName)
                        End If
                        lContinue = True
                    Catch ex As Exception
                        lContinue = False
                    End Try


                Case "1101"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\Download\"
                        ' The Download subfolder under the application folder is created when
                        ' missing, because File.Copy does not create directories.
                        If Directory.Exists(cDestFolder) Then
                        Else
                            Directory.CreateDirectory(cDestFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1111"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\Download\"
                        If Directory.Exists(cDestFolder) Then
                        Else
                            Directory.CreateDirectory(cDestFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1121"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\Download\"
                        ' For the reverse moves the source subfolder is created if absent. A newly
                        ' created folder has no file, so the item simply succeeds.
                        If Directory.Exists(cSrceFolder) Then
                        Else
                            Directory.CreateDirectory(cSrceFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1131"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\Download\"
                        If Directory.Exists(cSrceFolder) Then
                        Else
                            Directory.CreateDirectory(cSrceFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1201"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\System\"
                        If Directory.Exists(cDestFolder) Then
                        Else
                            Directory.CreateDirectory(cDestFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1211"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cSrceFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cDestFolder = cApplicationFolder & "\System\"
                        If Directory.Exists(cDestFolder) Then
                        Else
                            Directory.CreateDirectory(cDestFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1221"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\System\"
                        If Directory.Exists(cSrceFolder) Then
                        Else
                            Directory.CreateDirectory(cSrceFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Copy(cSrceFolder & cFileName, cDestFolder & cFileName, True)
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                Case "1231"

                    cApplicationFolder = aDmodsToProcess(i).cModTag1

                    If cApplicationFolder = "" Then
                        lContinue = False
                    Else
                        cDestFolder = cDataFolder & "\" & cDownloadFolder & "\"
                        cSrceFolder = cApplicationFolder & "\System\"
                        If Directory.Exists(cSrceFolder) Then
                        Else
                            Directory.CreateDirectory(cSrceFolder)
                        End If
                        Try
                            If File.Exists(cSrceFolder & cFileName) Then
                                File.Delete(cSrceFolder & cFileName)
                            End If
                            lContinue = True
                        Catch ex As Exception
                            lContinue = False
                        End Try
                    End If

                ' Unknown codes are treated as failures and leave the Dwl entry unchanged.
                Case Else

                    lContinue = False

            End Select

            ProgBar.Value = 100
            ProgBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            If lContinue Then

                ' The entry is addressed by the bracketed module name as section and version plus
                ' component as key. Its value becomes NextUpAction of the current code, so the
                ' same entry moves on to its next step.
                cDwlSection = "[" & aDmodsToProcess(i).cModName & "]"
                cDwlKey = aDmodsToProcess(i).cModVersion & aDmodsToProcess(i).cModComponent
                cDwlAction = NextUpAction(aDmodsToProcess(i).cModAction2)

                UpdateActionDwlFile(cDwlSection, cDwlKey, cDwlAction, "", "")
                ' lDirty defers the write so the settings file is saved once after the loop and
                ' not once per module.
                lDirty = True

            End If

            ' A short WaitFor pause between modules keeps each one's labels and full progress bar
            ' visible.
            WaitFor(1)

        Next i

        End If

        lblDwlModule.Text = ""
        lblDwlmInst.Text = ""
        lblDwlmSize.Text = ""
        lblDwUrl.Text = ""

        ProgBar.Value = 0
        ProgBar.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' Skips saving when no module succeeded, so an unchanged file is not rewritten.
        If lDirty = True Then
            cDalretixDwl.WriteIniFile(Dwl)
        End If

        btnStart.Enabled = True
        btnStart.Refresh()

        btnCancel.Enabled = True
        btnCancel.Refresh()

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Downloads every entry in aDmodsToDownload from the customer server in array order. It marks
    ''' each one that finished without cancel by advancing its Dwl action, and saves the settings
    ''' once at the end if any entry changed.
    ''' </summary>
    Private Sub DoDownloading()

        lDirty = False

        Dim cFileName As String = ""

        For i = LBound(aDmodsToDownload) To UBound(aDmodsToDownload)

            lblDwlModule.Text = aDmodsToDownload(i).cModName
            lblDwlmInst.Text = aDmodsToDownload(i).cModInstall
            lblDwlmSize.Text = aDmodsToDownload(i).cModSize

            ' The cancel flag is cleared for each item, so a cancel stops only the file in
            ' progress and the loop carries on with the next module.
            lSystemCancelled = False

            btnCancel.Enabled = True
            btnCancel.Refresh()

            System.Windows.Forms.Application.DoEvents()

            ' The URL is the server base, a slash and the trimmed module value. A value of "NA"
            ' therefore does not become a bare "NA" URL and is not skipped by DownloadFromServer's
            ' check.
            cUrl = SrvCusInfo.dServer & "/" & Trim(aDmodsToDownload(i).cModValue)

            cFileName = GetFileNameFromURL(cUrl)

            Select Case cFileName

                ' Downloads whose file name equals one of these three shared names show the
                ' cannot-cancel note and disable Cancel before the transfer starts.
                Case ccUpdateFile, ccDestination, ccUpdater

                    btnCancel.Enabled = False
                    btnCancel.Refresh()

                    lblDwlMemo.Text = cCannotCancel
                    lblDwlMemo.Visible = True
                    lblDwlMemo.Refresh()

                    System.Windows.Forms.Application.DoEvents()

                Case Else

                    btnCancel.Enabled = True
                    btnCancel.Refresh()

                    lblDwlMemo.Visible = False
                    lblDwlMemo.Refresh()

                    System.Windows.Forms.Application.DoEvents()

            End Select

            DownloadFromServer(cUrl)

            ' Both tests are needed. lDownloaded is only True when the file was fully written and
            ' renamed, and the cancel test guards against a cancel that arrived after the transfer
            ' ended.
            If lSystemCancelled = False AndAlso lDownloaded Then

                cDwlSection = "[" & aDmodsToDownload(i).cModName & "]"
                cDwlKey = aDmodsToDownload(i).cModVersion & aDmodsToDownload(i).cModComponent
                cDwlAction = NextUpAction(aDmodsToDownload(i).cModAction2)

                UpdateActionDwlFile(cDwlSection, cDwlKey, cDwlAction, "", "")
                lDirty = True

            End If

        Next i

        ProgBar.Value = 0
        ProgBar.Refresh()

        ' One save covers every module advanced in this loop. DoProcessing resets lDirty and saves
        ' again for its own changes.
        If lDirty = True Then
            cDalretixDwl.WriteIniFile(Dwl)
        End If

    End Sub

End Class
