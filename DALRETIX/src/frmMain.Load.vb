Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Start"

    ''' <summary>
    ''' Sets up the data folder, the log files, the customer and the settings files, then the
    ''' buttons and the module tiles.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Holds the common path start, data folder then system folder then assembly name, so each
        ' settings file below differs only in its suffix, such as _Menu.ini or _Proxy.ini.
        Dim cPrefix As String = ""

        'Panels and texts show only when asked for
        pSetup.Visible = False
        lblText.Visible = False
        lblNotInstalled.Visible = False
        ' Panel1 follows lDebugMode, so it is shown only when debug mode is on.
        Panel1.Visible = lDebugMode

        'Folders
        cDataFolder = GetDataStoragePath(cLoaderFolderPart)
        ' Each subfolder is passed to ChkCreateFolder here, before any log, customer or settings
        ' path inside it is built and used below.
        ChkCreateFolder(cDataFolder & "\" & cDownloadFolder)
        ChkCreateFolder(cDataFolder & "\" & cLogFolder)
        ChkCreateFolder(cDataFolder & "\" & cSystemFolder)
        ChkCreateFolder(cDataFolder & "\" & cInfoFolder)

        'Log files
        cLogFile = cDataFolder & "\" & cLogFolder & "\" & My.Application.Info.AssemblyName & "_log.txt"
        ' With an assembly name X, the two logs are X_log.txt and X_Downloads_log.txt, both in the
        ' log folder under the data folder.
        cDownLoadsFile = cDataFolder & "\" & cLogFolder & "\" & My.Application.Info.AssemblyName & "_Downloads_log.txt"

        'Customer - stays "NA" until an activation succeeds
        ReadECusInfoFile()
        ' The customer file path is built only after ReadECusInfoFile has run, and the file is
        ' then checked, created and read in that order.
        cCustomerFile = cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName & "_Customer.txt"
        ' CheckCreateCustomerFile runs on the path before ReadLocalCustomerFile reads it; the same
        ' check-then-load order is kept for each settings file below.
        CheckCreateCustomerFile(cCustomerFile)
        ReadLocalCustomerFile(cCustomerFile)

        'Settings files
        cPrefix = cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName
        ' The menu ini is only named and checked here; SetupModules loads it, and it loads it
        ' again each time it is called.
        Ini.FileName = cPrefix & "_Menu.ini"
        CheckCreateIniFle(Ini.FileName)
        Dwl.FileName = cPrefix & "_Dwnl.ini"
        CheckCreateDwlFle(Dwl.FileName)
        ' Dwl is loaded now because CheckUpdatePrgFile looks up existing download keys in it.
        cDalretixDwl.LoadIniFile(Dwl)
        Prg.FileName = cPrefix & "_Prg.ini"
        CheckCreatePrgFile(Prg.FileName)
        cDalretixPrg.LoadIniFile(Prg)
        Pxy.FileName = cPrefix & "_Proxy.ini"
        CheckCreateProxyEmailFile(Pxy.FileName)
        cDalretixPxy.LoadIniFile(Pxy)
        ' ReadEpInfoFile gets the proxy file's path only after cDalretixPxy has loaded that file.
        ReadEpInfoFile(Pxy.FileName)

        'Buttons and tiles (SetupModules loads the ini); the Mnu2 file is made from the tiles' launch paths
        cNotInstalled = "Not installed"
        ' SetupButtons builds the company button from LocCusInfo, which is why it runs after the
        ' customer files are read above.
        SetupButtons()
        SetupModules()
        Mnu2.FileName = cPrefix & "_Mnu2.ini"
        CheckCreateMnu2File(Mnu2.FileName)
        ' Mnu2 is loaded only after CheckCreateMnu2File has run, which follows SetupModules.
        cDalretixMnu2.LoadIniFile(Mnu2)
    End Sub

    ''' <summary>
    ''' GetManifestResourceStream returns Nothing for an unknown resource name. ShowButton and
    ''' ShowModule test for that before building a Bitmap.
    ''' </summary>
    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function

    ''' <summary>
    ''' The company button and the seven top buttons, with pictures that ship in the program.
    ''' </summary>
    Private Sub SetupButtons()
        ' The company button takes its name, link and three picture names from LocCusInfo. The
        ' other seven buttons use fixed names and pictures.
        LocBt00 = NewButton(LocCusInfo.Provider, LocCusInfo.pUrl, LocCusInfo.pictn, LocCusInfo.picth, LocCusInfo.picti)
        LocBt01 = NewButton("Update", "Check for updates", "bM01_N.jpg", "bM01_H.jpg", "bM01_I.jpg")
        LocBt02 = NewButton("Activation", "Activate the loader", "bM02_N.jpg", "bM02_H.jpg", "bM02_I.jpg")
        LocBt03 = NewButton("Setup", "Set up the module folders", "bM03_N.jpg", "bM03_H.jpg", "bM03_I.jpg")
        LocBt04 = NewButton("Proxy", "E-mail and proxy settings", "bM04_N.jpg", "bM04_H.jpg", "bM04_I.jpg")
        LocBt05 = NewButton("Investigate", "Investigate this computer", "bM05_N.jpg", "bM05_H.jpg", "bM05_I.jpg")
        LocBt06 = NewButton("Support", "Send a support e-mail", "bM06_N.jpg", "bM06_H.jpg", "bM06_I.jpg")
        LocBt07 = NewButton("Help", "Documentation", "bM07_N.jpg", "bM07_H.jpg", "bM07_I.jpg")

        ' Only the cPictH picture of each button is loaded here; cPictN and cPictI stay in the
        ' record and are not read by ShowButton.
        ShowButton(LocBt00, pbCompany, lblCompany)
        ShowButton(LocBt01, pbM01, lblM01)
        ShowButton(LocBt02, pbM02, lblM02)
        ShowButton(LocBt03, pbM03, lblM03)
        ShowButton(LocBt04, pbM04, lblM04)
        ShowButton(LocBt05, pbM05, lblM05)
        ShowButton(LocBt06, pbM06, lblM06)
        ShowButton(LocBt07, pbM07, lblM07)
    End Sub

    ''' <summary>
    ''' Every button record starts active, not busy and marked embedded, including the company
    ''' button whose picture names come from the customer data.
    ''' </summary>
    Private Function NewButton(ByVal cName As String, ByVal cToolTip As String, ByVal cPictN As String, ByVal cPictH As String, ByVal cPictI As String) As MbuttonInfo
        Dim ccButton As MbuttonInfo
        ccButton.cName = cName
        ccButton.lBusy = False
        ccButton.cToolTip = cToolTip
        ccButton.lIsEmbedded = True
        ccButton.cStatus = "active"
        ccButton.cPictN = cPictN
        ccButton.cPictH = cPictH
        ccButton.cPictI = cPictI
        Return ccButton
    End Function

    ''' <summary>
    ''' When the resource is missing, the picture box keeps the image it already had, while the
    ''' label and tooltip are still replaced.
    ''' </summary>
    Private Sub ShowButton(ByVal ccButton As MbuttonInfo, ByVal pb As PictureBox, ByVal lbl As Label)
        Dim s As Stream = GetEmbeddedResourceStream("DALRETIX." & ccButton.cPictH)
        If s IsNot Nothing Then pb.Image = New Bitmap(s)
        lbl.Text = ccButton.cName
        ToolTip1.SetToolTip(pb, ccButton.cToolTip)
    End Sub

#End Region

#Region "Modules"

    ''' <summary>
    ''' Reads the twelve menu slots [A01]..[A12] from the ini and shows them on the tiles.
    ''' </summary>
    Private Sub SetupModules()
        ' The ini is reloaded on every call, so tiles shown after activation or after leaving
        ' setup reflect the file as it stands on disk.
        cDalretixIni.LoadIniFile(Ini)
        LocA01Info = ReadLocalMenu("[A01]")
        LocA02Info = ReadLocalMenu("[A02]")
        LocA03Info = ReadLocalMenu("[A03]")
        LocA04Info = ReadLocalMenu("[A04]")
        LocA05Info = ReadLocalMenu("[A05]")
        LocA06Info = ReadLocalMenu("[A06]")
        LocA07Info = ReadLocalMenu("[A07]")
        LocA08Info = ReadLocalMenu("[A08]")
        LocA09Info = ReadLocalMenu("[A09]")
        LocA10Info = ReadLocalMenu("[A10]")
        LocA11Info = ReadLocalMenu("[A11]")
        LocA12Info = ReadLocalMenu("[A12]")

        ' Each ShowModule call first clears its tile, so a slot emptied in the ini shows blank
        ' instead of keeping the previous module.
        ShowModule(LocA01Info, pbA01, lblA01)
        ShowModule(LocA02Info, pbA02, lblA02)
        ShowModule(LocA03Info, pbA03, lblA03)
        ShowModule(LocA04Info, pbA04, lblA04)
        ShowModule(LocA05Info, pbA05, lblA05)
        ShowModule(LocA06Info, pbA06, lblA06)
        ShowModule(LocA07Info, pbA07, lblA07)
        ShowModule(LocA08Info, pbA08, lblA08)
        ShowModule(LocA09Info, pbA09, lblA09)
        ShowModule(LocA10Info, pbA10, lblA10)
        ShowModule(LocA11Info, pbA11, lblA11)
        ShowModule(LocA12Info, pbA12, lblA12)
    End Sub

    ''' <summary>
    ''' Fills aLocalMenuInfo with the twelve menu slots of the ini.
    ''' </summary>
    Private Sub ReadAllLocalMenus()
        Dim nn As Integer
        cDalretixIni.LoadIniFile(Ini)
        ' The slot count is fixed at twelve. Slot nn goes to index nn - 1; for example, nn = 3
        ' formats as "[A03]" and lands in aLocalMenuInfo(2).
        nLocalMenuInfo = 12
        ReDim aLocalMenuInfo(nLocalMenuInfo - 1)
        For nn = 1 To nLocalMenuInfo
            aLocalMenuInfo(nn - 1) = ReadLocalMenu("[A" & Format(nn, "00") & "]")
        Next
    End Sub

    ''' <summary>
    ''' One menu slot of the ini; each part (_app.._tg5) is stored as code|datetime|value.
    ''' </summary>
    Private Function ReadLocalMenu(ByVal cSection As String) As ModuleInfo
        Dim ccInfo As ModuleInfo = Nothing
        Dim cProcess As String

        ' The section name is kept in the record so later code knows which of the twelve slots it
        ' came from.
        ccInfo.cSection = cSection
        ' Missing keys come back as cNone, and the installed and empty-slot tests below compare
        ' against that value.
        ccInfo.cModule = cDalretixIni.ReadFrom(Ini, cSection, "module", cNone)
        ccInfo.cPubDate = cDalretixIni.ReadFrom(Ini, cSection, "pubdate", cNone)
        ccInfo.cMenuStatus = cDalretixIni.ReadFrom(Ini, cSection, "mstatus", cNone)
        ccInfo.cAppStatus = cDalretixIni.ReadFrom(Ini, cSection, "astatus", cNone)
        ccInfo.cUserGroup = cDalretixIni.ReadFrom(Ini, cSection, "usergroup", cNone)
        ' The aprocess value holds three fields, read in order as downloaded, installed and
        ' licensed.
        cProcess = cDalretixIni.ReadFrom(Ini, cSection, "aprocess", cNone)
        ccInfo.cAppProcess_downloaded = cParseString(cProcess, 1)
        ccInfo.cAppProcess_installed = cParseString(cProcess, 2)
        ccInfo.cAppProcess_licensed = cParseString(cProcess, 3)
        ccInfo.cCheckSum = cDalretixIni.ReadFrom(Ini, cSection, "checksum", cNone)
        ccInfo.cLaunchPath = cDalretixIni.ReadFrom(Ini, cSection, "launchpath", cNone)
        ccInfo.cExecutable = cDalretixIni.ReadFrom(Ini, cSection, "executable", cNone)

        ' Each call fills three fields of the record through ByRef. The _dba part stores its value
        ' in _dba_value1.
        ReadMenuPart(cSection, "_app", ccInfo._app_code, ccInfo._app_datetime, ccInfo._app_value)
        ReadMenuPart(cSection, "_exe", ccInfo._exe_code, ccInfo._exe_datetime, ccInfo._exe_value)
        ReadMenuPart(cSection, "_lic", ccInfo._lic_code, ccInfo._lic_datetime, ccInfo._lic_value)
        ReadMenuPart(cSection, "_dba", ccInfo._dba_code, ccInfo._dba_datetime, ccInfo._dba_value1)
        ReadMenuPart(cSection, "_pdf", ccInfo._pdf_code, ccInfo._pdf_datetime, ccInfo._pdf_value)
        ReadMenuPart(cSection, "_mnu", ccInfo._mnu_code, ccInfo._mnu_datetime, ccInfo._mnu_value)
        ReadMenuPart(cSection, "_tip", ccInfo._tip_code, ccInfo._tip_datetime, ccInfo._tip_value)
        ReadMenuPart(cSection, "_txt", ccInfo._txt_code, ccInfo._txt_datetime, ccInfo._txt_value)
        ReadMenuPart(cSection, "_p01", ccInfo._p01_code, ccInfo._p01_datetime, ccInfo._p01_value)
        ReadMenuPart(cSection, "_p02", ccInfo._p02_code, ccInfo._p02_datetime, ccInfo._p02_value)
        ReadMenuPart(cSection, "_p03", ccInfo._p03_code, ccInfo._p03_datetime, ccInfo._p03_value)
        ReadMenuPart(cSection, "_tg1", ccInfo._tg1_code, ccInfo._tg1_datetime, ccInfo._tg1_value)
        ReadMenuPart(cSection, "_tg2", ccInfo._tg2_code, ccInfo._tg2_datetime, ccInfo._tg2_value)
        ReadMenuPart(cSection, "_tg3", ccInfo._tg3_code, ccInfo._tg3_datetime, ccInfo._tg3_value)
        ReadMenuPart(cSection, "_tg4", ccInfo._tg4_code, ccInfo._tg4_datetime, ccInfo._tg4_value)
        ReadMenuPart(cSection, "_tg5", ccInfo._tg5_code, ccInfo._tg5_datetime, ccInfo._tg5_value)

        'Installed: the executable stands in the launch folder
        ccInfo.__IsInstalled = "no"
        ' A slot counts as installed only when it names a module and a launch folder. The folder
        ' and the _exe value, after ReturnWithoutParameter, are joined with a backslash and must
        ' name an existing file.
        If ccInfo.cModule <> cNone AndAlso ccInfo.cLaunchPath <> cNone Then
            If File.Exists(ccInfo.cLaunchPath & "\" & ReturnWithoutParameter(ccInfo._exe_value)) Then
                ccInfo.__IsInstalled = "yes"
            End If
        End If
        'Embedded: the pictures ship in the program, else they are in the System folder
        ccInfo.__IsEmbedded = "no"
        ' The embedded flag is decided from the _p02 picture alone. ShowModule then looks up the
        ' _p03 picture in the same place, so both pictures of a slot are expected to be stored the
        ' same way.
        If Assembly.GetExecutingAssembly.GetManifestResourceInfo("DALRETIX." & ccInfo._p02_value) IsNot Nothing Then
            ccInfo.__IsEmbedded = "yes"
        End If
        'Description
        ccInfo.__TextFileContent = ""
        ' The description file is read from the system folder only when _txt holds a real name;
        ' otherwise the content stays empty.
        If ccInfo._txt_value <> cNone AndAlso ccInfo._txt_value <> "" Then
            ccInfo.__TextFileContent = ReadAllFile(cDataFolder & "\" & cSystemFolder & "\" & ccInfo._txt_value)
        End If
        Return ccInfo
    End Function

    Private Sub ReadMenuPart(ByVal cSection As String, ByVal cKey As String, ByRef cCode As String, ByRef cDateTime As String, ByRef cValue As String)
        ' The default is three cNone fields joined by "|", so a missing key gives cNone for code,
        ' datetime and value rather than empty strings.
        Dim cLine As String = cDalretixIni.ReadFrom(Ini, cSection, cKey, cNone & "|" & cNone & "|" & cNone)
        cCode = cParseString(cLine, 1)
        cDateTime = cParseString(cLine, 2)
        cValue = cParseString(cLine, 3)
    End Sub

    ''' <summary>
    ''' Picture, label and tooltip of one tile: the normal picture (_p02) when installed, the
    ''' "not installed" one (_p03) otherwise; an empty slot shows empty.
    ''' </summary>
    Private Sub ShowModule(ByVal ccInfo As ModuleInfo, ByVal pb As PictureBox, ByVal lbl As Label)
        Dim cPicture As String = ""

        ' The picture, label and tooltip are reset before the empty-slot test, so an empty slot
        ' leaves the tile fully blank.
        pb.Image = Nothing
        lbl.Text = ""
        ToolTip1.SetToolTip(pb, "")
        If ccInfo.cModule = cNone OrElse ccInfo.cModule = "" Then Exit Sub

        ' Installed modules show the _p02 picture and all others show _p03, using the flags set by
        ' ReadLocalMenu.
        If ccInfo.__IsInstalled = "yes" Then
            cPicture = ccInfo._p02_value
        Else
            cPicture = ccInfo._p03_value
        End If
        If ccInfo.__IsEmbedded = "yes" Then
            Dim s As Stream = GetEmbeddedResourceStream("DALRETIX." & cPicture)
            If s IsNot Nothing Then pb.Image = New Bitmap(s)
        ElseIf File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cPicture) Then
            ' The bytes are read into memory first, so the picture file on disk is not held open
            ' by the Image, as Image.FromFile would do.
            pb.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(cDataFolder & "\" & cSystemFolder & "\" & cPicture)))
        End If
        lbl.Text = ccInfo.cModule
        ' In normal mode the tooltip is the _mnu value; SetDalretixFolderTooltips replaces it with
        ' the launch folder while in setup mode.
        ToolTip1.SetToolTip(pb, ccInfo._mnu_value)
    End Sub

    ''' <summary>
    ''' In setup mode each tile's tooltip names its launch folder.
    ''' </summary>
    Private Sub SetDalretixFolderTooltips()
        ' Outside setup mode nothing changes, so the tiles keep the tooltips set by ShowModule.
        If Not lIsInSetUpMode Then Exit Sub
        ToolTip1.SetToolTip(pbA01, LocA01Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA02, LocA02Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA03, LocA03Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA04, LocA04Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA05, LocA05Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA06, LocA06Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA07, LocA07Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA08, LocA08Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA09, LocA09Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA10, LocA10Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA11, LocA11Info.cLaunchPath)
        ToolTip1.SetToolTip(pbA12, LocA12Info.cLaunchPath)
    End Sub

#End Region

#Region "Downloads"

    ''' <summary>
    ''' The customer's downloads feed into aCusDmods and ListBox2.
    ''' </summary>
    Private Sub GetCustomerDownloads(ByVal cUrl As String)
        ' The same steps as GetModuleDownloads, but the results go to the customer list box and
        ' the aCusDmods array.
        Dim urlchannel As New RSSDownloadChannel(cUrl)
        Dim ListOfPosts As ArrayList = urlchannel.GetDownloadModules
        ' ReadDownloadInfo overwrites the shared Dinfo, so Dinfo describes whichever feed was read
        ' last.
        ReadDownloadInfo(urlchannel)
        ListBox2.DataSource = ListOfPosts
        ' The count keeps the true number of posts, so an empty feed gives 0 here while aCusDmods
        ' still has one blank entry; loops should use the count.
        nCusDmods = ListOfPosts.Count
        aCusDmods = ReadDownloadModules(ListOfPosts)
    End Sub

    ''' <summary>
    ''' The module-updates feed into aDmods and ListBox3.
    ''' </summary>
    Private Sub GetModuleDownloads(ByVal cUrl As String)
        Dim urlchannel As New RSSDownloadChannel(cUrl)
        Dim ListOfPosts As ArrayList = urlchannel.GetDownloadModules
        ReadDownloadInfo(urlchannel)
        ListBox3.DataSource = ListOfPosts
        nDmods = ListOfPosts.Count
        aDmods = ReadDownloadModules(ListOfPosts)
    End Sub

    ''' <summary>
    ''' Copies the feed's header fields into the single Dinfo record, replacing any earlier values.
    ''' </summary>
    Private Sub ReadDownloadInfo(ByVal urlchannel As RSSDownloadChannel)
        Dinfo.DownloadUrl = urlchannel.FeedURL
        Dinfo.Title = urlchannel.iTitle
        Dinfo.Link = urlchannel.iLink
        Dinfo.Status = urlchannel.iStatus
        Dinfo.Text = urlchannel.iText
        Dinfo.lCode = urlchannel.ilCode
        Dinfo.lAction = urlchannel.ilaction
        Dinfo.lversion = urlchannel.ilversion
        Dinfo.lText = urlchannel.ilText
    End Sub

    ''' <summary>
    ''' One entry per feed item; an empty feed still gives one blank entry, as aSrvLicense does.
    ''' </summary>
    Private Function ReadDownloadModules(ByVal ListOfPosts As ArrayList) As DownloadModules()
        ' Math.Max keeps at least one element: 0 posts give one blank entry at index 0, and 3
        ' posts give indexes 0 to 2.
        Dim aMods(Math.Max(ListOfPosts.Count, 1) - 1) As DownloadModules
        Dim n As Integer
        For n = 0 To ListOfPosts.Count - 1
            ' Every list item must be an RSSDownloadModules, because CType throws
            ' InvalidCastException for any other type.
            Dim objPost As RSSDownloadModules = CType(ListOfPosts(n), RSSDownloadModules)
            Dim m As DownloadModules = Nothing
            m.cModule = objPost.iModule
            m.cPubdate = objPost.iPubDate
            m.caStatus = objPost.iaStatus
            m.cOrder = objPost.iOrder
            m.cMenu = objPost.iMenu
            m.cFolder = objPost.iFolder
            ' Each of the sixteen parts of a post is split into the same seven fields, one
            ' SplitDownloadItem call per part.
            SplitDownloadItem(objPost.iApp, m.cApp_Version, m.cApp_Action, m.cApp_Display, m.cApp_Install, m.cApp_Required, m.cApp_Size, m.cApp_Value)
            SplitDownloadItem(objPost.iExe, m.cExe_Version, m.cExe_Action, m.cExe_Display, m.cExe_Install, m.cExe_Required, m.cExe_Size, m.cExe_Value)
            SplitDownloadItem(objPost.iLic, m.cLic_Version, m.cLic_Action, m.cLic_Display, m.cLic_Install, m.cLic_Required, m.cLic_Size, m.cLic_Value)
            SplitDownloadItem(objPost.iDba, m.cDba_Version, m.cDba_Action, m.cDba_Display, m.cDba_Install, m.cDba_Required, m.cDba_Size, m.cDba_Value)
            SplitDownloadItem(objPost.iPdf, m.cPdf_Version, m.cPdf_Action, m.cPdf_Display, m.cPdf_Install, m.cPdf_Required, m.cPdf_Size, m.cPdf_Value)
            SplitDownloadItem(objPost.iMnu, m.cMnu_Version, m.cMnu_Action, m.cMnu_Display, m.cMnu_Install, m.cMnu_Required, m.cMnu_Size, m.cMnu_Value)
            SplitDownloadItem(objPost.iTip, m.cTip_Version, m.cTip_Action, m.cTip_Display, m.cTip_Install, m.cTip_Required, m.cTip_Size, m.cTip_Value)
            SplitDownloadItem(objPost.iTxt, m.cTxt_Version, m.cTxt_Action, m.cTxt_Display, m.cTxt_Install, m.cTxt_Required, m.cTxt_Size, m.cTxt_Value)
            SplitDownloadItem(objPost.iP01, m.cP01_Version, m.cP01_Action, m.cP01_Display, m.cP01_Install, m.cP01_Required, m.cP01_Size, m.cP01_Value)
            SplitDownloadItem(objPost.iP02, m.cP02_Version, m.cP02_Action, m.cP02_Display, m.cP02_Install, m.cP02_Required, m.cP02_Size, m.cP02_Value)
            SplitDownloadItem(objPost.iP03, m.cP03_Version, m.cP03_Action, m.cP03_Display, m.cP03_Install, m.cP03_Required, m.cP03_Size, m.cP03_Value)
            SplitDownloadItem(objPost.iTg1, m.cTg1_Version, m.cTg1_Action, m.cTg1_Display, m.cTg1_Install, m.cTg1_Required, m.cTg1_Size, m.cTg1_Value)
            SplitDownloadItem(objPost.iTg2, m.cTg2_Version, m.cTg2_Action, m.cTg2_Display, m.cTg2_Install, m.cTg2_Required, m.cTg2_Size, m.cTg2_Value)
            SplitDownloadItem(objPost.iTg3, m.cTg3_Version, m.cTg3_Action, m.cTg3_Display, m.cTg3_Install, m.cTg3_Required, m.cTg3_Size, m.cTg3_Value)
            SplitDownloadItem(objPost.iTg4, m.cTg4_Version, m.cTg4_Action, m.cTg4_Display, m.cTg4_Install, m.cTg4_Required, m.cTg4_Size, m.cTg4_Value)
            SplitDownloadItem(objPost.iTg5, m.cTg5_Version, m.cTg5_Action, m.cTg5_Display, m.cTg5_Install, m.cTg5_Required, m.cTg5_Size, m.cTg5_Value)
            aMods(n) = m
        Next
        Return aMods
    End Function

    ''' <summary>
    ''' A feed item is Version|Action|Display|Install|Required|Size|Value.
    ''' </summary>
    Private Sub SplitDownloadItem(ByVal cItem As String, ByRef cVersion As String, ByRef cAction As String, ByRef cDisplay As String, ByRef cInstall As String, ByRef cRequired As String, ByRef cSize As String, ByRef cValue As String)
        ' For example, "2.1|a|y|y|n|200|x.zip" gives version 2.1, action a, display y, install y,
        ' required n, size 200 and value x.zip.
        cVersion = cParseString(cItem, 1)
        cAction = cParseString(cItem, 2)
        cDisplay = cParseString(cItem, 3)
        cInstall = cParseString(cItem, 4)
        cRequired = cParseString(cItem, 5)
        cSize = cParseString(cItem, 6)
        cValue = cParseString(cItem, 7)
    End Sub

#End Region

#Region "Activation and buttons"

    ''' <summary>
    ''' Administrator login, then the activation panel; after an activation the customer is read
    ''' again and the window refreshed.
    ''' </summary>
    Private Sub InitiateActivationPanel()
        ' cLoginHeader must be set before ShowLogin reads it, and the result comes back through
        ' lAdministratorOk.
        cLoginHeader = cAdministrator
        ShowLogin()
        If Not lAdministratorOk Then Exit Sub

        ' The flag is cleared first, so a True left over from an earlier activation cannot trigger
        ' the refresh below.
        lActivateOk = False
        ShowActivation()
        If lActivateOk Then
            ' The customer is re-read in the same order as at load, and then the buttons and tiles
            ' are rebuilt from the new data.
            ReadECusInfoFile()
            ReadLocalCustomerFile(cCustomerFile)
            SetupButtons()
            SetupModules()
        End If
    End Sub

    Private Sub EnableButtons()
        SetButtons(True)
    End Sub

    Private Sub DisableButtons()
        SetButtons(False)
    End Sub

    ''' <summary>
    ''' Covers the company picture and the seven top buttons. DoEvents lets the change repaint at
    ''' once, before any long work that follows.
    ''' </summary>
    Private Sub SetButtons(ByVal lEnabled As Boolean)
        pbCompany.Enabled = lEnabled
        pbM01.Enabled = lEnabled
        pbM02.Enabled = lEnabled
        pbM03.Enabled = lEnabled
        pbM04.Enabled = lEnabled
        pbM05.Enabled = lEnabled
        pbM06.Enabled = lEnabled
        pbM07.Enabled = lEnabled
        Application.DoEvents()
    End Sub

    Private Sub EnablePictures()
        SetPictures(True)
    End Sub

    Private Sub DisablePictures()
        SetPictures(False)
    End Sub

    ''' <summary>
    ''' pbCompany is also set by SetButtons, so when both are used, the last call decides its state.
    ''' </summary>
    Private Sub SetPictures(ByVal lEnabled As Boolean)
        pbA01.Enabled = lEnabled
        pbA02.Enabled = lEnabled
        pbA03.Enabled = lEnabled
        pbA04.Enabled = lEnabled
        pbA05.Enabled = lEnabled
        pbA06.Enabled = lEnabled
        pbA07.Enabled = lEnabled
        pbA08.Enabled = lEnabled
        pbA09.Enabled = lEnabled
        pbA10.Enabled = lEnabled
        pbA11.Enabled = lEnabled
        pbA12.Enabled = lEnabled
        pbCompany.Enabled = lEnabled
        Application.DoEvents()
    End Sub

#End Region

#Region "Module Set up buttons"

    Private Sub btnSetUpBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetUpBrowse.Click
        ' The dialog opens at the folder currently typed. Cancelling leaves the text unchanged and
        ' skips the check.
        FolderBrowserDialog1.SelectedPath = txtModuleLaunchFolder.Text
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtModuleLaunchFolder.Text = FolderBrowserDialog1.SelectedPath
        CheckSetUpFolder()
    End Sub

    ''' <summary>
    ''' As FillModuleSetUp: the folder mark turns green and Test is enabled only when the
    ''' executable stands in the folder.
    ''' </summary>
    Private Sub CheckSetUpFolder()
        ' The folder text and lblExecutable.Text are joined with no separator added, so any
        ' backslash must already be in one of the two texts.
        lIsCorrectFolder = File.Exists(txtModuleLaunchFolder.Text & lblExecutable.Text)
        If lIsCorrectFolder Then
            pbSetUpCorrectFolder.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & "but_green001.jpg"))
        Else
            pbSetUpCorrectFolder.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & "but_red001.jpg"))
        End If
        pbSetUpCorrectFolder.Refresh()
        ' Test and Ok both follow the folder check, while Cancel stays available, so setup can
        ' always be left.
        btnSetUpTest.Enabled = lIsCorrectFolder
        btnSetUpOk.Enabled = lIsCorrectFolder
    End Sub

    ''' <summary>
    ''' Ok and Cancel both only call LeaveSetUp; no setting is written in either handler.
    ''' </summary>
    Private Sub btnSetUpOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetUpOk.Click
        LeaveSetUp()
    End Sub

    Private Sub btnSetUpCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetUpCancel.Click
        LeaveSetUp()
    End Sub

    Private Sub LeaveSetUp()
        lIsInSetUpMode = False
        cIsInSetUpMode = ""
        pSetup.Visible = False
        ' Any exception from closing frmMessage is ignored, so leaving setup always goes on to
        ' rebuild the tiles.
        Try
            frmMessage.Close()
        Catch ex As Exception
        End Try
        ' Reloading the tiles resets every tooltip to its _mnu value, since setup mode is now off.
        SetupModules()
    End Sub

#End Region

End Class
