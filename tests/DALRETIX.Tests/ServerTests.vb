Imports DALRETIX
Imports H = DALRETIX.Helpers

' The loader's jobs that talk to the vendor's feed server, through its stand-in.
Public Class ServerTests
    Implements IClassFixture(Of FeedServer)

    Private Shared Function DataFile(ByVal cFolder As String, ByVal cFile As String) As Boolean
        ' The path is joined with backslashes, as the loader's own data paths are.
        Return File.Exists(H.cDataFolder & "\" & cFolder & "\" & cFile)
    End Function

    Private Shared Function DwlAction(ByVal cSection As String, ByVal cKey As String) As String
        ' The download ini is reloaded from disk so the value is the one the loader last wrote;
        ' field 2 of the entry is the action code compared below.
        H.cDalretixDwl.LoadIniFile(H.Dwl)
        Return H.cParseString(H.cDalretixDwl.ReadFrom(H.Dwl, cSection, cKey, ""), 2)
    End Function

    <Fact>
    Public Sub Activation_ConnectsReadsTheCustomerAndIsRefused()
        Dim frm As frmMain = StartMainWindow()
        Dim lEmptyFieldDisablesCheck As Boolean = False
        Dim lCheckRefused As Boolean = False
        Dim lFieldsLeft As Boolean = False
        Try
            ' The general login: neither the support name with no password nor "user" lets anyone in.
            H.cLoginHeader = H.cLogin
            For Each cUser As String In {"support", "user"}
                Using d As New DialogAnswers()
                    d.Answer("frmLogin", Sub(f)
                                             Dim l As frmLogin = CType(f, frmLogin)
                                             l.txtLoginUserName.Text = cUser
                                             ' "user" is tried with the password "user", and
                                             ' "support" with an empty one; neither sets lLoginOk.
                                             l.txtLoginPassword.Text = If(cUser = "user", "user", "")
                                             l.btnLoginOk.PerformClick()
                                         End Sub)
                    H.ShowLogin()
                End Using
                Assert.False(H.lLoginOk, cUser)
            Next
            ' A valid login leads straight to the activation form, in that order.
            Using d As New DialogAnswers()
                d.Answer("frmLogin", Sub(f)
                                         Dim l As frmLogin = CType(f, frmLogin)
                                         l.txtLoginUserName.Text = "Admin"
                                         l.txtLoginPassword.Text = "MinuteManager"
                                         l.btnLoginOk.PerformClick()
                                     End Sub)
                d.Answer("frmActivation", Sub(f)
                                              Dim a As frmActivation = CType(f, frmActivation)
                                              a.txtCusName.Text = "Example Customer"
                                              a.txtCusCode.Text = "C001"
                                              a.txtCusEmail.Text = "it@customer.example"
                                              ' An empty key field disables the check button.
                                              a.txtCusKey.Text = ""
                                              lEmptyFieldDisablesCheck = Not a.btnActChk.Enabled
                                              a.txtCusKey.Text = "any key at all"
                                              a.btnActChk.PerformClick()
                                              lCheckRefused = Not a.btnActOk.Enabled
                                              lFieldsLeft = a.txtCusKey.Enabled AndAlso a.btnActChk.Enabled
                                              a.btnActCancel.PerformClick()
                                          End Sub)
                ClickOn(frm.pbM02)
                Assert.Equal({"frmLogin", "frmActivation"}, d.Seen)
                Assert.Empty(d.Errors)
            End Using
            Assert.True(lEmptyFieldDisablesCheck)
            ' The connection was made and the customer name came from the server, but the local
            ' customer code stays "NA" because activation failed.
            Assert.True(H.lServerConnection)
            Assert.Equal("Example Customer", H.SrvCusInfo.cusName)
            Assert.True(lCheckRefused)
            Assert.True(lFieldsLeft)
            Assert.False(H.lActivateOk)
            Assert.Equal("NA", H.LocCusInfo.cusCode)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateCheck_NotActivatedAsksForActivation()
        Dim frm As frmMain = StartMainWindow()
        Try
            Using d As New DialogAnswers()
                ClickOn(frm.pbM01)
                ' Without activation the update check ends with this single message.
                Assert.Equal({"Please Activate Loader ..."}, d.Messages)
            End Using
        Finally
            CloseMainWindow()
        End Try
    End Sub

    ''' <summary>
    ''' The whole update check of an activated customer: feeds, download, process, install
    ''' choices, menus and tiles, then the loader update check.
    ''' </summary>
    <Fact>
    Public Sub UpdateCheck_DownloadsProcessesOffersInstallsAndShowsModules()
        ' The activated start is needed for the full update check.
        Dim frm As frmMain = StartMainWindow(True)
        Dim nChoice As Integer = 0
        Try
            Using d As New DialogAnswers()
                d.Answer("frmDownload", Sub(f) CType(f, frmDownload).btnStart.PerformClick())
                d.Answer("frmInstalling", Sub(f) CType(f, frmInstalling).btnStart.PerformClick())
                ' The first install offer is skipped and the second installed; exactly two offers
                ' are made.
                d.Answer("frmInstallChoice", Sub(f)
                                                 nChoice += 1
                                                 Dim c As frmInstallChoice = CType(f, frmInstallChoice)
                                                 If nChoice = 1 Then c.btnSkipNow.PerformClick() Else c.btnInstall.PerformClick()
                                             End Sub)
                ClickOn(frm.pbM01)
                Assert.Empty(d.Errors)
                ' The whole run ends with one message and no error.
                Assert.Equal({"System up-to-date"}, d.Messages)
                Assert.Equal(2, nChoice)
            End Using
            ' The feeds were read.
            Assert.Equal(3, H.nCusDmods)
            Assert.Equal(3, H.nDmods)
            ' aDmods(1) holds MODB with its executable name as read from the feed.
            Assert.Equal("MODB", H.aDmods(1).cModule)
            Assert.Equal("modb.exe", H.aDmods(1).cExe_Value)
            ' Downloaded, then processed to their places by their action codes.
            Assert.True(DataFile("Downloads", "moda_setup.exe"), "Downloads")
            Assert.True(DataFile("System", "moda_p02.jpg"), "System")
            Assert.True(DataFile("Info", "moda.pdf"), "Info")
            ' After processing, MODA's text entry is done, while its exe entry sits at 0101, one
            ' step before done by the chain tested below.
            Assert.Equal("done", DwlAction("[MODA]", "0001_txt"))
            Assert.Equal("0101", DwlAction("[MODA]", "0001_exe"))
            ' Skipped install stays offered; MODB, with no guide, ran its installer and is done.
            Assert.Equal("modb_setup.exe", LoggedRun(H.cDataFolder & "\Downloads\modb_setup.exe"))
            ' The skipped install stays at 0031, so it is offered again at the next check.
            Assert.Equal("0031", DwlAction("[MODA]", "0001_app"))
            Assert.Equal("done", DwlAction("[MODB]", "0001_app"))
            ' The licensed modules take their tiles.
            Assert.Equal("MODA", H.LocA01Info.cModule)
            Assert.Equal("MODB", frm.lblA02.Text)
            ' No updater: the loader update entry is set for download.
            Assert.Equal("0200", DwlAction("[Loaderv2Upd]", "0002_app"))
            ' At the next start the tiles show the modules' texts and pictures.
            CloseMainWindow()
            ' Reopening reloads the settings from disk, so the module's text and picture are read
            ' at start.
            frm = ReopenMainWindow()
            Assert.StartsWith("Module A", H.LocA01Info.__TextFileContent)
            Assert.NotNull(frm.pbA01.Image)
            ' The next check offers the skipped install again; "already installed" ends it.
            Using d As New DialogAnswers()
                d.Answer("frmDownload", Sub(f) CType(f, frmDownload).btnStart.PerformClick())
                d.Answer("frmInstalling", Sub(f) CType(f, frmInstalling).btnStart.PerformClick())
                ' "Already installed" moves MODA's install entry to done with no further dialog.
                d.Answer("frmInstallChoice", Sub(f) CType(f, frmInstallChoice).btnAlreadyInstalled.PerformClick())
                ClickOn(frm.pbM01)
                Assert.Equal({"frmDownload", "frmInstalling", "frmInstallChoice"}, d.Seen)
            End Using
            Assert.Equal("done", DwlAction("[MODA]", "0001_app"))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Download_CancelBeforeStartFetchesNothing()
        Dim frm As frmMain = StartMainWindow(True)
        Try
            Using d As New DialogAnswers()
                ' Cancelling before Start downloads nothing, leaves one message, and MODA's entry
                ' stays at 0030.
                d.Answer("frmDownload", Sub(f) CType(f, frmDownload).btnCancel.PerformClick())
                ClickOn(frm.pbM01)
                Assert.Equal({"Some elements canceled"}, d.Messages)
            End Using
            Assert.Empty(Directory.GetFiles(H.cDataFolder & "\Downloads"))
            Assert.Equal("0030", DwlAction("[MODA]", "0001_app"))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Download_AFileTheServerLacksIsReportedAndStaysToDownload()
        Dim frm As frmMain = StartMainWindow(True)
        Dim cServed As String = ServedProgram("moda_setup.exe")
        File.Move(cServed, cServed & ".away")
        Try
            Using d As New DialogAnswers()
                d.Answer("frmDownload", Sub(f) CType(f, frmDownload).btnStart.PerformClick())
                d.Answer("frmInstalling", Sub(f) CType(f, frmInstalling).btnStart.PerformClick())
                d.Answer("frmInstallChoice", Sub(f) CType(f, frmInstallChoice).btnSkipNow.PerformClick())
                ClickOn(frm.pbM01)
                ' The error message carries the 404 status.
                Assert.Contains(d.Messages, Function(m) m.StartsWith("Error:") AndAlso m.Contains("404"))
            End Using
            Assert.False(DataFile("Downloads", "moda_setup.exe"))
            ' The failed file keeps 0030, so the next check tries to download it again.
            Assert.Equal("0030", DwlAction("[MODA]", "0001_app"))
        Finally
            File.Move(cServed & ".away", cServed)
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Proxy_SavedReadAtTheNextStartAndUsedByTheFeeds()
        Dim frm As frmMain = StartMainWindow()
        Try
            Using d As New DialogAnswers()
                d.Answer("frmProxy", Sub(f)
                                         Dim p As frmProxy = CType(f, frmProxy)
                                         ' The proxy is turned on with a server and a port and
                                         ' saved.
                                         p.chkProxyUse.Checked = True
                                         p.txtPServer.Text = "http://127.0.0.1"
                                         p.txtPPort.Text = "8089"
                                         p.btnProxyOk.PerformClick()
                                     End Sub)
                ClickOn(frm.pbM04)
                Assert.Equal({"frmProxy"}, d.Seen)
            End Using
            CloseMainWindow()
            ' The flag is cleared so that its coming back after the reopen proves it was read from
            ' the saved settings.
            H.lUseProxy = False
            frm = ReopenMainWindow()
            Assert.True(H.lUseProxy)
            Assert.Equal("8089", H.aEpInfo.pPort)
            ' Without any other proxy, the feeds reach the stand-in through the program's setting.
            Net.WebRequest.DefaultWebProxy = Nothing
            Try
                Assert.True(H.TestServerConnection())
            Finally
                Net.WebRequest.DefaultWebProxy = New Net.WebProxy(FeedServer.cProxy)
            End Try
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Investigate_DownloadsTheRuntimeAndInstallsIt()
        Dim frm As frmMain = StartMainWindow()
        Dim cButton As String = ""
        Try
            Using d As New DialogAnswers()
                d.Answer("frmInvest", Sub(f)
                                          Dim i As frmInvest = CType(f, frmInvest)
                                          Try
                                              ' The first click downloads the runtime and relabels
                                              ' the button Install; the second runs the installer.
                                              i.btn01.PerformClick()
                                              cButton = i.btn01.Text
                                              i.btn01.PerformClick()
                                          Finally
                                              ' Cancel sits in Finally so the shown dialog closes
                                              ' even if a click throws.
                                              i.btnCancel.PerformClick()
                                          End Try
                                      End Sub)
                ClickOn(frm.pbM05)
                Assert.Empty(d.Messages)
            End Using
            Assert.True(DataFile("Downloads", "a2krt.exe"))
            Assert.Equal("Install", cButton)
            Assert.Equal("a2krt.exe", LoggedRun(H.cDataFolder & "\Downloads\a2krt.exe"))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    ''' <summary>
    ''' The checks that refuse another company's files, and a feed that fails to load.
    ''' </summary>
    <Fact>
    Public Sub Rules_AnotherCompanysFilesAreRefusedAndAFailedFeedGivesNoModules()
        Dim frm As frmMain = StartMainWindow(True)
        Try
            ' Both the download file and the program file get an encrypted foreign company name,
            ' under [Downloads] and [Modules] respectively.
            For Each t As H.IniFileType In {H.Dwl, H.Prg}
                Dim ini As New clsIniFile()
                Dim f As H.IniFileType = t
                ini.LoadIniFile(f)
                ini.WriteTo(f, If(f.FileName = H.Dwl.FileName, "[Downloads]", "[Modules]"), "Name", Encryption.Encrypt("Other Company", H.cSeedDefault))
                ini.WriteIniFile(f)
            Next
            ' The server's license and module lists are emptied so the missing feed is their only
            ' source.
            H.nSrvLicense = 0 : ReDim H.aSrvLicense(0)
            H.nDmodsOnServer = 0 : ReDim H.aDmodsOnServer(0)
            Using d As New DialogAnswers()
                ' A feed the server lacks loads as a channel with an empty title.
                CallPrivate(frm, "GetModuleDownloads", "http://www.vendor.example/downloads/rss/missing.xml")
                Assert.Equal("", New RSSConnectionChannel("http://www.vendor.example/downloads/rss/missing.xml").Title)
                ' Each of the three checks refuses the foreign name and reports it; one message
                ' differs in case, and at least one comes through a MessageBox.
                Assert.False(CallPrivate(frm, "CheckCreateDwlFile"))
                Assert.False(CallPrivate(frm, "PopulateRawToDoList"))
                Assert.False(CallPrivate(frm, "CheckUpdatePrgFile"))
                Assert.Equal({"wrong company", "Wrong company", "Wrong company"}, d.Messages)
                Assert.Contains("MessageBox", String.Join(" ", d.Seen))
            End Using
            ' No modules result; aDmods keeps a single element, as ReDim to 0 leaves one.
            Assert.Equal(0, H.nDmods)
            Assert.Single(H.aDmods)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Rules_ActionCodesChainThroughDownloadProcessAndInstall()
        ' Here 0031 ends at done, unlike the library's 0032; 0200 and 0300 each advance one step
        ' and 0020 finishes.
        Assert.Equal("0031", H.NextUpAction("0030"))
        Assert.Equal("done", H.NextUpAction("0031"))
        Assert.Equal("0101", H.NextUpAction("0100"))
        Assert.Equal("done", H.NextUpAction("0101"))
        Assert.Equal("0201", H.NextUpAction("0200"))
        Assert.Equal("0301", H.NextUpAction("0300"))
        Assert.Equal("done", H.NextUpAction("0020"))
    End Sub
End Class
