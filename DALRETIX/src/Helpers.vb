Imports System.Threading
Imports System.ComponentModel
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

''' <summary>
''' Holds the loader's shared state and helpers: INI-style files under cDataFolder, customer data
''' from local files and RSS channels, and module files moved by action code. Each clsIniFile
''' instance is called with its own IniFileType buffer (Ini, Dwl, Prg, Pxy, Mnu2), which must be
''' loaded before lookups. ReadLocalCustomerFile builds the customer URLs and GetCustomerInfo fills
''' SrvCusInfo and aSrvLicense. Field 2 of each Dwl value is a four-digit action code: the Filter
''' functions select entries by code, and DoProcessing2 moves files, advances codes through
''' NextUpAction and UpdateActionDwlFile, then saves Dwl once.
''' </summary>
Module Helpers

    ''' <summary>
    ''' Each clsIniFile instance is paired with the IniFileType buffer declared after it and is
    ''' handed that buffer on every call. Ini holds the menu slot sections [A01] to [A12] that
    ''' CheckCreateIniFle writes, each with module, launchpath and per-component keys.
    ''' </summary>
    Public cDalretixIni As New clsIniFile()
    Public Ini As IniFileType
    '
    Public cDalretixDwl As New clsIniFile()
    ''' <summary>
    ''' Dwl holds one bracketed section per module plus a [Downloads] header section that the
    ''' filters skip. Each item key is a four-character version followed by a four-character
    ''' component, such as 0003_app, and each value has five pipe-separated fields: field 2 is the
    ''' action code, field 4 the time of the last update and field 5 the download value.
    ''' </summary>
    Public Dwl As IniFileType
    '
    Public cDalretixPrg As New clsIniFile()
    ''' <summary>
    ''' Prg is keyed by module section and component; PrgGetItem splits its pipe-separated values,
    ''' and the filters read field 2 as the order, fields 3 to 6 as install order, display, install
    ''' and required, and field 8 as the launch path.
    ''' </summary>
    Public Prg As IniFileType
    '
    Public cDalretixPxy As New clsIniFile()
    ''' <summary>
    ''' Pxy holds the [Email] and [Proxy] sections that ReadEpInfoFile copies into aEpInfo and
    ''' UpdateEpInfoFile writes back.
    ''' </summary>
    Public Pxy As IniFileType

    Public cDalretixMnu2 As New clsIniFile()
    ''' <summary>
    ''' Mnu2 holds a single [Modules] section that maps each module name to a launch path, with
    ''' cNone meaning no path is known.
    ''' </summary>
    Public Mnu2 As IniFileType

    Public iTimeOut As Integer = 180000
    ''' <summary>
    ''' Set by UpdateActionDwlFile just before it logs the text and shows it in a message box.
    ''' </summary>
    Public cErrorMsg As String = ""
    ''' <summary>
    ''' Filled by ReadLocalCustomerFile from the local customer file; CheckCreateIniFle,
    ''' CheckCreateDwlFle and CheckCreatePrgFile read its name, code, key and email fields, so it
    ''' should be loaded before they create new files.
    ''' </summary>
    Public LocCusInfo As CustomerInfo
    ''' <summary>
    ''' Filled by GetCustomerInfo from the server customer channel and kept apart from LocCusInfo;
    ''' UpdateCustomerInfoFile accepts either structure.
    ''' </summary>
    Public SrvCusInfo As CustomerInfo
    ''' <summary>
    ''' These five URLs are set only by ReadLocalCustomerFile, and only when the customer file
    ''' exists; TestServerConnection reads CustomerTestConnectionUrl.
    ''' </summary>
    Public CustomerInfoUrl As String
    Public CustomerDownloadsUrl As String
    Public CustomerUpdatesUrl As String
    Public CustomerTestConnectionUrl As String
    Public CustomerTestDownloadUrl As String
    ' server
    Public srvCustomerInfoUrl As String
    ''' <summary>
    ''' The srv URLs are built by GetCustomerInfo with the same shapes as the local ones, joining
    ''' SrvCusInfo.dServer and the folder names with single slashes.
    ''' </summary>
    Public srvCustomerDownloadsUrl As String
    Public srvCustomerUpdatesUrl As String
    Public srvCustomerTestConnectionUrl As String

    ''' <summary>
    ''' CheckLoaderUpdate looks for ccUpdater in the System folder and ccUpdateFile in the Downloads
    ''' folder, then copies the latter to ccUpdateFile2 in Downloads before starting the updater.
    ''' </summary>
    Public ccUpdater As String = "MMloaderv2_upd.exe"
    Public ccUpdateFile As String = "_MMloaderv2.exe"
    Public ccUpdateFile2 As String = "0000_MMloaderv2.exe"
    Public ccDestination As String = "MMloaderv2.exe"
    Public ccPdfHelp As String = "Minute-Manager_Installation_Instructions.pdf"
    ''' <summary>
    ''' Appended to the RSS folder URL to form CustomerTestDownloadUrl in ReadLocalCustomerFile.
    ''' </summary>
    Public ccTestApplication As String = "DownloadTestApplication01.exe"

    Public cPressStart As String = "Please press Start"
    Public cCannotCancel As String = "Cannot cancel current system process"
    Public nInstallChoiceReturn As Integer = 0
    ''' <summary>
    ''' Five customer fields entered by the user; ReadECusInfoFile fills them,
    ''' UpdateReadEcusInfoFile saves them, and CheckCreateCustomerFile copies them into a new
    ''' customer file.
    ''' </summary>
    Public aECusInfo As EmailCusInfo
    ''' <summary>
    ''' In-memory copy of the Pxy file's email and proxy settings, in the same order as the keys of
    ''' its two sections.
    ''' </summary>
    Public aEpInfo As ProxyEmailInfo
    Public lActivateOk As Boolean = False

    ''' <summary>
    ''' lUseProxy and lUseProxyDefaultCredentials are recomputed only by ReadEpInfoFile, each True
    ''' when the matching Proxy value (Use or UseDefault) equals yes in any letter case.
    ''' </summary>
    Public lUseProxy As Boolean = False
    Public lUseProxyDefaultCredentials As Boolean = False
    Public lUseEmail As Boolean = False
    Public lSystemCancelled As Boolean = False

    ''' <summary>
    ''' Rebuilt by GetCustomerInfo. Index 0 exists even when the server lists no modules, so
    ''' nSrvLicense, not UBound, gives the real count: with three modules the slots are 0 to 2 and
    ''' nSrvLicense is 3.
    ''' </summary>
    Public aSrvLicense() As CustomerModules
    Public nSrvLicense As Integer
    '
    Public cNowFormat As String = "ddMMyy-hhmmtt"
    '
    Public cBkbasis As String = "Bkbasis01.jpg"
    Public cBkbasis2 As String = "Bkbasis02.jpg"
    Public cBkicon As String = "Bkicon01.jpg"
    '
    Public cInstallHelp As String = ""
    Public cInstallHelp_H As String = "bInstallhelp_H.jpg"
    Public cInstallHelp_I As String = "bInstallhelp_I.jpg"
    Public cInstallHelp_N As String = "bInstallhelp_N.jpg"
    '
    Public cPicError As String = "error01.jpg"
    Public cPicInfo As String = "info01.jpg"
    Public cPicSupport As String = "support01.jpg"
    Public cPicWarning As String = "warning01.jpg"
    '
    Public nnLeft As Integer = 144
    ''' <summary>
    ''' nnLeft and nnTop are the offsets from frmMain's top-left corner at which the Show helpers
    ''' place their dialogs; ShowLogin uses nnLeft with a fixed 313 instead of nnTop, and
    ''' ShowMessage and ShowInstallChoice add further offsets.
    ''' </summary>
    Public nnTop As Integer = 300
    Public lLoginOk As Boolean = False
    Public lAdministratorOk As Boolean = False
    Public lExitLogin As Boolean = False
    '-----------------------------------------------------------------------
    Public cLogin As String = "Login"
    Public cAdministrator As String = "Administrator"
    Public lKeyPressed As Boolean = False
    '
    Public cLoginHeader As String = ""
    Public cInvestigateHeader As String = ""
    Public cMessageHeader As String = ""
    Public cMessageText As String = ""
    Public lMessageCancel As Boolean = False
    Public nMessageShutDown As Integer = 0
    '
    Public nMessagePict As Integer = 0
    ''' <summary>
    ''' Named picture values 0 to 4 on the same integer scale as nMessagePict, whose default 0
    ''' equals nPicBlank.
    ''' </summary>
    Public nPicBlank As Integer = 0
    Public nPicInfo As Integer = 1
    Public nPicWarning As Integer = 2
    Public nPicError As Integer = 3
    Public nPicSupport As Integer = 4
    '
    Public nMessageMode As Integer = 0
    ''' <summary>
    ''' Named button values 0 to 3 on the same integer scale as nMessageMode, whose default 0 equals
    ''' nButNo.
    ''' </summary>
    Public nButNo As Integer = 0
    Public nButOk As Integer = 1
    Public nButOkCancel As Integer = 2
    Public nButYesNo As Integer = 3
    '
    Public cLogFile As String = ""
    ''' <summary>
    ''' cLogFile and cDownLoadsFile are the files DalretixLog and DwlLog append to; they start
    ''' empty, and File.AppendText rejects an empty path, so they must be set before the first log
    ''' call. cCustomerInfoFile is reassigned by ReadECusInfoFile and UpdateReadEcusInfoFile.
    ''' </summary>
    Public cCustomerFile As String = ""
    Public cCustomerInfoFile As String = ""
    Public cDownLoadsFile As String = ""
    '-----------------------------------------------------------------------
    Public lDebugMode As Boolean = False
    Public lIsInSetUpMode As Boolean = False
    Public cIsInSetUpMode As String = ""
    '
    Public lIsCorrectFolder As Boolean = False
    Public CustomerWebSite As String = ""
    '
    Public nDwlIndex As Integer = 0
    Public lDownloadDone As Boolean = False
    ''' <summary>
    ''' Passed as the seed to every Encryption.Encrypt and Encryption.Decrypt call in this module;
    ''' the customer, download and program files written here are read back with this same seed.
    ''' </summary>
    Public cSeedDefault As String = "YOUR_DEFAULT_SEED"
    Public cEncrPfx As String = "###"
    Public cNotInstalled As String = ""
    Public nServerMenuInfo As Integer = 0
    Public nLocalMenuInfo As Integer = 0
    Public lServerConnection As Boolean = False
    '
    Public cApplicationRootPath As String = ""
    ''' <summary>
    ''' Folder names joined under cDataFolder with backslashes, giving cDataFolder\Downloads, \Log,
    ''' \System and \Info. cDataFolder starts empty, so it must be set before any helper builds a
    ''' path from these, or the paths start at the drive root.
    ''' </summary>
    Public cDownloadFolder As String = "Downloads"
    Public cLogFolder As String = "Log"
    Public cSystemFolder As String = "System"
    Public cInfoFolder As String = "Info"
    Public cDataFolder As String = ""

    ''' <summary>
    ''' Starts with a backslash, as GetDataStoragePath appends its argument directly to the
    ''' ALLUSERSPROFILE value with no separator.
    ''' </summary>
    Public cLoaderFolderPart As String = "\Application Data\Sample Software House\DALRETIX.Loader"

    '
    ' Get customer info ( from Lic file )
    Public cSrvCustomerName As String = ""
    Public cSrvCustomerCode As String = ""
    Public cSrvCustomerUnlockCode As String = ""
    Public cSrvCustomerStatus As String = ""
    '
    ' General Download
    Public cDownloadingText As String = "Updates"
    Public cProcessingText As String = "Processing"
    ''' <summary>
    ''' Placeholder written into newly created files for values not yet known; UpdateMnu2FromMnu,
    ''' UpdateMnuFromMnu2 and Mnu2ReadLaunchPathGivenModule treat it like an empty string, and
    ''' IniGetMenuLaunchGivenMenuSlot returns it for an empty launch path.
    ''' </summary>
    Public cNone As String = "{none}"
    Public lDwlIsLoading As Boolean = False
    '
    ' Download Modules File Structure
    Public Dinfo As DownloadInfo
    Public aDmods() As DownloadModules
    Public nDmods As Integer
    ' Customer Download Modules File Structure
    Public aCusDmods() As DownloadModules
    Public nCusDmods As Integer
    ' List of Modules on Server
    Public aDmodsOnServer() As DwlToDo
    ''' <summary>
    ''' Each array here is paired with a count. The filter functions reset their array with ReDim to
    ''' index 0 and grow it with ReDim Preserve, so slot 0 exists even when the count is 0, and
    ''' otherwise UBound is one less than the count. aDmodsOnServer must be dimensioned before
    ''' FilterModsToDownload reads its bounds.
    ''' </summary>
    Public nDmodsOnServer As Integer
    ' List of Modules to Download
    Public aDmodsToDownload() As DwlToDo
    Public nDmodsToDownload As Integer
    ' List of Modules to Process
    Public aDmodsToProcess() As DwlToDo
    Public nDmodsToProcess As Integer
    ' List of Modules to Install
    Public aDmodsToInstall() As DwlToDo
    Public nDmodsToInstall As Integer

    '
    '  Proxy
    Public cConnectionTitle As String
    ''' <summary>
    ''' dServer with a trailing slash, set by ReadLocalCustomerFile and used as the prefix of every
    ''' local customer URL.
    ''' </summary>
    Public cRssDomainPart As String
    Public cRssUsername As String
    Public cRssPassword As String
    Public cSeedUsed As String
    '
    ' Downloads.ini file structure
    Structure IniFileType
        ''' <summary>
        ''' Buffer that a clsIniFile instance loads and saves: FileName must be set before
        ''' LoadIniFile, as CheckLoaderUpdate does for Dwl. Section indexes run from 1 to
        ''' SectionCount, SectionName keeps the square brackets (the filters compare against
        ''' [Downloads]), and NumItems gives the item count of each section.
        ''' </summary>
        Dim FileName As String      ' Name of file and path
        Dim TotalIniLines As Integer    ' Total Number of Lines
        Dim IniFile() As String     ' dim the array
        Dim SectionCount As Short     ' the number of Sections
        Dim SectionName() As String   ' dim the array
        Dim SectionIndex() As Integer    ' dim the array
        Dim NumItems() As Short   ' dim the array
    End Structure

    ''' <summary>
    ''' State of one menu slot. UpdateMnu2FromMnu and UpdateMnuFromMnu2 use cSection, cModule and
    ''' cLaunchPath; each component group holds three strings, matching the three pipe-separated
    ''' fields CheckCreateIniFle writes for each _xxx key.
    ''' </summary>
    Structure ModuleInfo
        Dim __SectionNew As String
        Dim __SectionOld As String
        Dim __SectionServer As String
        Dim __SectionLocal As String
        Dim __IsEmbedded As String
        Dim __IsDownloaded As String
        Dim __IsInstalled As String
        Dim __IsLicensed As String
        Dim __Folder As String
        Dim __TextFileContent As String
        Dim __Error As String
        ' Button
        Dim __Busy As Boolean
        Dim __MenuDone As Boolean
        Dim __MenuDirty As Boolean
        Dim __MenuExistsLocal As Boolean
        Dim __Done As Boolean
        ' General Info
        Dim cSection As String
        Dim cModule As String
        Dim cPubDate As String
        Dim cMenuStatus As String
        Dim cAppStatus As String
        Dim cUserGroup As String
        Dim cAppProcess_downloaded As String
        Dim cAppProcess_installed As String
        Dim cAppProcess_licensed As String
        Dim cCheckSum As String
        Dim cLaunchPath As String
        Dim cExecutable As String
        ' App
        Dim _app_code As String
        Dim _app_datetime As String
        Dim _app_value As String
        ' Exe
        Dim _exe_code As String
        Dim _exe_datetime As String
        Dim _exe_value As String
        ' Lic
        Dim _lic_code As String
        Dim _lic_datetime As String
        Dim _lic_value As String
        ' Dba
        Dim _dba_code As String
        Dim _dba_datetime As String
        Dim _dba_value1 As String
        Dim _dba_value2 As String
        Dim _dba_value3 As String
        ' Pdf
        Dim _pdf_code As String
        Dim _pdf_datetime As String
        Dim _pdf_value As String
        ' Mnu
        Dim _mnu_code As String
        Dim _mnu_datetime As String
        Dim _mnu_value As String
        ' Tip
        Dim _tip_code As String
        Dim _tip_datetime As String
        Dim _tip_value As String
        ' Txt
        Dim _txt_code As String
        Dim _txt_datetime As String
        Dim _txt_value As String
        ' P01
        Dim _p01_code As String
        Dim _p01_datetime As String
        Dim _p01_value As String
        ' P02
        Dim _p02_code As String
        Dim _p02_datetime As String
        Dim _p02_value As String
        ' P03
        Dim _p03_code As String
        Dim _p03_datetime As String
        Dim _p03_value As String
        ' Tg1
        Dim _tg1_code As String
        Dim _tg1_datetime As String
        Dim _tg1_value As String
        ' Tg2
        Dim _tg2_code As String
        Dim _tg2_datetime As String
        Dim _tg2_value As String
        ' Tg3
        Dim _tg3_code As String
        Dim _tg3_datetime As String
        Dim _tg3_value As String
        ' Tg4
        Dim _tg4_code As String
        Dim _tg4_datetime As String
        Dim _tg4_value As String
        ' Tg5
        Dim _tg5_code As String
        Dim _tg5_datetime As String
        Dim _tg5_value As String

    End Structure

    ''' <summary>
    ''' Twelve slot records, one per [A01] to [A12] section; CheckCreateMnu2File passes each in turn
    ''' to UpdateMnu2FromMnu.
    ''' </summary>
    Public LocA01Info As ModuleInfo
    Public LocA02Info As ModuleInfo
    Public LocA03Info As ModuleInfo
    Public LocA04Info As ModuleInfo
    Public LocA05Info As ModuleInfo
    Public LocA06Info As ModuleInfo
    Public LocA07Info As ModuleInfo
    Public LocA08Info As ModuleInfo
    Public LocA09Info As ModuleInfo
    Public LocA10Info As ModuleInfo
    Public LocA11Info As ModuleInfo
    Public LocA12Info As ModuleInfo
    '
    Public aServerMenuInfo() As ModuleInfo
    Public aLocalMenuInfo() As ModuleInfo
    Public LocBt00 As MbuttonInfo
    Public LocBt01 As MbuttonInfo
    Public LocBt02 As MbuttonInfo
    Public LocBt03 As MbuttonInfo
    Public LocBt04 As MbuttonInfo
    Public LocBt05 As MbuttonInfo
    Public LocBt06 As MbuttonInfo
    Public LocBt07 As MbuttonInfo
    '
    Public cCurrentStatus As String

    ''' <summary>
    ''' Held in aECusInfo; UpdateReadEcusInfoFile and ReadECusInfoFile store the five fields as five
    ''' lines in this order.
    ''' </summary>
    Structure EmailCusInfo
        Dim eCusName As String
        Dim eCusCode As String
        Dim eCusKey As String
        Dim eCusEmail As String
        Dim eCusEmail2 As String
    End Structure
    ' Email and Proxy Info
    Structure ProxyEmailInfo
        Dim eUse As String          ' SMN
        Dim eSMTP As String         ' SMTP Server eg smtp.server.com
        Dim ePOP3 As String         ' POP3 Server eg pop.server.com
        Dim eLogin As String        ' Login if SMTP cert needed
        Dim ePword As String        ' Password if SMTP cert needed
        Dim eDomain As String       ' Domain Name if SMTP cert needed
        Dim pUse As String          ' NEW Y/N 
        Dim pServer As String       ' Proxy Server eg 192.168.1.100
        Dim pPort As String         ' Proxy Port No eg 8080
        Dim pDefault As String      ' Use Default eg Yes
        Dim pLogin As String        ' Login if proxy cert needed
        Dim pPword As String        ' Password if proxy cert needed
        Dim pDomain As String       ' Domain Name if proxy cert needed
    End Structure
    ' RSS Facility variables
    Structure CustomerInfo
        Dim Title As String
        Dim pCode As String
        Dim pAction As String       ' NEW Y/N 
        Dim Provider As String      ' Internal or Server
        Dim pUrl As String          ' Provider Homepage Url
        Dim pUrl2 As String         ' Provider Alternate Homepage Url
        Dim pSupport As String      ' Support email
        Dim pSupport2 As String     ' Support email 2
        Dim pSales As String        ' Sales Email
        Dim pictn As String         ' Provider picture without internet
        Dim picth As String         ' Provider picture with internet
        Dim picti As String         ' Provider picture with internet
        Dim cCode As String
        Dim cAction As String       ' NEW Y/N 
        '
        Dim cusName As String       ' Customer Name 
        Dim cusCode As String       ' Customer Code
        Dim cusKey As String        ' Customer Key
        Dim cusStatus As String     ' Customer Status = [Trial,Standard,Platinum]
        Dim cusExpire As String     ' Days remaining in Trial Period
        Dim CusEmail As String      ' Email Listed with License 
        Dim CusEmail2 As String     ' Email Listed with License 
        '
        Dim dServer As String       ' Download server url
        Dim dlUsr As String         ' Rss Facility UserName 
        Dim dlPw As String          ' Rss Facility Password
        Dim dSeed As String         ' Rss Facility Download Seed
        Dim dcFolder As String      ' Customer Main folder eg customers
        Dim dcVersion As String     ' Version number lf cfolder structure and content
        Dim dcInfo As String        ' Customer Info    File eg customerinfo.xml
        Dim dDownloads As String    ' Customer Downloads File eg downloads.xml
        Dim dRss As String          ' Rss Folder
        Dim dUpdates As String      ' Updates File
        Dim dTest As String         ' Test Connection File
    End Structure

    ''' <summary>
    ''' One module row from the server feed, copied from RSSCustModules by GetCustomerInfo;
    ''' cDownloadUrl is computed there rather than read from the feed.
    ''' </summary>
    Structure CustomerModules
        Dim cModule As String
        Dim cStatus As String
        Dim cPubdate As String
        Dim cMenu As String
        Dim cModType As String
        Dim cVersion As String
        Dim cAction As String
        Dim cDisplay As String
        Dim cInstall As String
        Dim cRequired As String
        Dim cSize As String
        Dim cValue As String
        Dim cFolder As String
        Dim cDownloadUrl As String
    End Structure

    Structure DownloadInfo
        Dim DownloadUrl As String
        Dim Title As String
        Dim Link As String
        Dim Status As String
        Dim Text As String
        Dim lCode As String
        Dim lAction As String
        Dim lversion As String
        Dim lText As String
    End Structure
    '
    Structure DownloadModules
        Dim cModule As String
        Dim cPubdate As String
        Dim caStatus As String
        Dim cOrder As String
        Dim cMenu As String
        Dim cFolder As String
        '   
        Dim cApp_Version As String
        Dim cApp_Action As String
        Dim cApp_Display As String
        Dim cApp_Install As String
        Dim cApp_Required As String
        Dim cApp_Size As String
        Dim cApp_Value As String
        '
        Dim cExe_Version As String
        Dim cExe_Action As String
        Dim cExe_Display As String
        Dim cExe_Install As String
        Dim cExe_Required As String
        Dim cExe_Size As String
        Dim cExe_Value As String

        Dim cLic_Version As String
        Dim cLic_Action As String
        Dim cLic_Display As String
        Dim cLic_Install As String
        Dim cLic_Required As String
        Dim cLic_Size As String
        Dim cLic_Value As String

        Dim cDba_Version As String
        Dim cDba_Action As String
        Dim cDba_Display As String
        Dim cDba_Install As String
        Dim cDba_Required As String
        Dim cDba_Size As String
        Dim cDba_Value As String

        Dim cPdf_Version As String
        Dim cPdf_Action As String
        Dim cPdf_Display As String
        Dim cPdf_Install As String
        Dim cPdf_Required As String
        Dim cPdf_Size As String
        Dim cPdf_Value As String

        Dim cMnu_Version As String
        Dim cMnu_Action As String
        Dim cMnu_Display As String
        Dim cMnu_Install As String
        Dim cMnu_Required As String
        Dim cMnu_Size As String
        Dim cMnu_Value As String

        Dim cTip_Version As String
        Dim cTip_Action As String
        Dim cTip_Display As String
        Dim cTip_Install As String
        Dim cTip_Required As String
        Dim cTip_Size As String
        Dim cTip_Value As String

        Dim cTxt_Version As String
        Dim cTxt_Action As String
        Dim cTxt_Display As String
        Dim cTxt_Install As String
        Dim cTxt_Required As String
        Dim cTxt_Size As String
        Dim cTxt_Value As String

        Dim cP01_Version As String
        Dim cP01_Action As String
        Dim cP01_Display As String
        Dim cP01_Install As String
        Dim cP01_Required As String
        Dim cP01_Size As String
        Dim cP01_Value As String

        Dim cP02_Version As String
        Dim cP02_Action As String
        Dim cP02_Display As String
        Dim cP02_Install As String
        Dim cP02_Required As String
        Dim cP02_Size As String
        Dim cP02_Value As String

        Dim cP03_Version As String
        Dim cP03_Action As String
        Dim cP03_Display As String
        Dim cP03_Install As String
        Dim cP03_Required As String
        Dim cP03_Size As String
        Dim cP03_Value As String

        Dim cTg1_Version As String
        Dim cTg1_Action As String
        Dim cTg1_Display As String
        Dim cTg1_Install As String
        Dim cTg1_Required As String
        Dim cTg1_Size As String
        Dim cTg1_Value As String

        Dim cTg2_Version As String
        Dim cTg2_Action As String
        Dim cTg2_Display As String
        Dim cTg2_Install As String
        Dim cTg2_Required As String
        Dim cTg2_Size As String
        Dim cTg2_Value As String

        Dim cTg3_Version As String
        Dim cTg3_Action As String
        Dim cTg3_Display As String
        Dim cTg3_Install As String
        Dim cTg3_Required As String
        Dim cTg3_Size As String
        Dim cTg3_Value As String

        Dim cTg4_Version As String
        Dim cTg4_Action As String
        Dim cTg4_Display As String
        Dim cTg4_Install As String
        Dim cTg4_Required As String
        Dim cTg4_Size As String
        Dim cTg4_Value As String

        Dim cTg5_Version As String
        Dim cTg5_Action As String
        Dim cTg5_Display As String
        Dim cTg5_Install As String
        Dim cTg5_Required As String
        Dim cTg5_Size As String
        Dim cTg5_Value As String

        Dim lError As Boolean
        Dim lDone As Boolean

    End Structure

    Structure MbuttonInfo
        Dim cName As String
        Dim lBusy As Boolean
        Dim cToolTip As String
        Dim lIsEmbedded As Boolean
        Dim cStatus As String
        Dim cPictI As String
        Dim cPictH As String
        Dim cPictN As String
    End Structure

    ' download
    Structure DwlToDo
        ' Main Area
        Dim cModOrder As String
        ''' <summary>
        ''' In FilterModsToProcess cMenuSlot is the Ini slot section found by
        ''' IniGetMenuSlotGivenModule, such as [A03]; FilterModsToProcess and FilterModsToInstall
        ''' leave cMenuSlot2 empty, and install entries leave cMenuSlot empty too.
        ''' </summary>
        Dim cMenuSlot As String
        Dim cMenuSlot2 As String
        '
        ' Remote
        Dim cModName As String
        ''' <summary>
        ''' Characters 5 to 8 of the Dwl item key, such as _app; FilterModsToDownload skips entries
        ''' whose component is _mod.
        ''' </summary>
        Dim cModComponent As String
        ''' <summary>
        ''' Characters 1 to 4 of the Dwl item key; DoProcessing2 joins it with cModComponent to
        ''' rebuild the key it updates.
        ''' </summary>
        Dim cModVersion As String
        Dim cModAction1 As String
        ''' <summary>
        ''' Field 2 of the Dwl value, the action code that selects filtering and processing;
        ''' cModAction1 holds field 1.
        ''' </summary>
        Dim cModAction2 As String
        Dim cModDisplay As String
        Dim cModInstall As String
        Dim cModRequired As String
        Dim cModSize As String
        ''' <summary>
        ''' Field 5 of the Dwl value; DoProcessing2 and DwlGetLatestFileNameGivenModulePart take the
        ''' text after its last slash as the file name.
        ''' </summary>
        Dim cModValue As String
        Dim cModFolder As String
        '
        ' Local Use
        Dim cModTag1 As String
        Dim cModTag2 As String
        Dim cModTag3 As String
        Dim cModTag4 As String
        Dim cModTag5 As String
        '
        Dim lModMenuDone As Boolean
        Dim lModMenuDone2 As Boolean
        Dim lDownloadDone As Boolean
        Dim lInstallDone As Boolean
        Dim lModError As Boolean
        Dim lModDone As Boolean
    End Structure

    ''' <summary>
    ''' Collects every environment string returned by Environ(1), Environ(2) and onward, one per
    ''' line, and shows them in a message box; Environ returns an empty string past the last index,
    ''' which ends the loop.
    ''' </summary>
    Public Sub ShowEnvVars()

        Dim S As String
        Dim Temp As String
        Dim Count As Integer

        'Make sure variables are initialized and get first one.  
        S = ""
        Temp = ""
        Count = 1

        'Return values for variables until none are left.  
        Temp = Environ(Count)
        ' Temp is re-read at the same Count inside the loop, so Environ(1) both passes the test
        ' and becomes the first line; the pass that reads the empty value past the end still
        ' appends one blank line before the test stops.
        Do While Temp <> ""
            'Get next variable.
            Temp = Environ(Count)
            S = S & Temp & vbCrLf
            Count = Count + 1
        Loop

        MsgBox(S)
    End Sub

    'This function returns the All_Users Default Data Storage Path on the computer running an application.

    Public Function GetDataStoragePath(ByVal cApplicationPart As String) As String
        '
        Dim cReturn As String = ""
        ' Scans the environment strings for the one beginning ALLUSERSPROFILE= (16 characters),
        ' takes its value from character 17, appends cApplicationPart with no separator and
        ' creates that folder if needed. Example: ALLUSERSPROFILE=C:\ProgramData with \App gives
        ' C:\ProgramData\App. If the variable is absent the result is an empty string and nothing
        ' is created.
        Dim lIsApplicationData As Boolean
        '
        Dim S As String
        Dim Temp As String
        Dim Count As Integer

        'Make sure variables are initialized and get first one.  
        S = ""
        Temp = ""
        Count = 1
        lIsApplicationData = False
        'Return values for variables until none are left.  

        Temp = Environ(Count)
        ' Stops on the first match or on the first empty string, which Environ returns past the
        ' last variable.
        Do While (lIsApplicationData = False) And Temp <> ""
            '
            S = Left(Temp, 16)
            If S = "ALLUSERSPROFILE=" Then
                lIsApplicationData = True
            Else
                'Get next variable.
                Count = Count + 1
                Temp = Environ(Count)
            End If
            '
        Loop
        '
        Dim cPath As String
        If lIsApplicationData Then
            cPath = Mid(Temp, 17) & cApplicationPart
            ' No Try surrounds CreateDirectory, so a path that cannot be created raises to the
            ' caller.
            If Not System.IO.Directory.Exists(cPath) Then
                System.IO.Directory.CreateDirectory(cPath)
            End If
        Else
            cPath = ""
        End If

        cReturn = cPath
        Return cReturn
    End Function

    ''' <summary>
    ''' Tries once a second to open the file for appending with FileShare.None; success means no
    ''' other handle held it at that moment, and the handle is closed at once. The default of 5
    ''' gives at most five tries over about five seconds, while WaitInSeconds 0 returns False
    ''' without trying. FileMode.Append creates a missing file, so an absent file reports True and
    ''' is left behind empty.
    ''' </summary>
    Private Function HasExclusiveAccess(Filename As String, Optional ByVal WaitInSeconds As Integer = 5) As Boolean
        ' Returns true if it is able to open the file with exclusive read/write access.

        Dim MustAbort As Boolean
        Dim Counter As Integer

        Do Until MustAbort Or Counter >= WaitInSeconds

            Try
                Dim Handle As New FileStream(Filename, FileMode.Append, FileAccess.Write, FileShare.None)
                Handle.Close()
                MustAbort = True
            Catch
                MustAbort = False
                Counter += 1
                System.Threading.Thread.Sleep(1000)
            End Try

        Loop

        Return MustAbort

    End Function

    ' Reads Command Line Parameters - Return With Out Parameters
    Public Function ReturnWithoutParameter(ByVal cValue As String) As String
        ' Returns the text before the first slash, trimmed, or the input unchanged when there is
        ' no slash. Example: app.exe /debug gives app.exe, and a leading slash gives an empty
        ' string. Any runtime error jumps to L0, which returns the input.
        On Error GoTo L0
        '
        Dim nn As Integer = 0
        Dim cTxt As String = ""
        '
        cTxt = ""
        cTxt = cValue
        '
Top:    Select Case cTxt
            Case Else

        End Select
        '
        nn = InStr(cValue, "/", CompareMethod.Text)
        '
        Select Case nn
            Case Is > 0
                cTxt = Trim(Mid(cValue, 1, nn - 1))
            Case Else
                cTxt = cValue
        End Select
        '
        Return cTxt
        '
L0:     Return cValue

    End Function

    ' Reads Command Line Parameters - Return the Parameter
    Public Function ReturnParameter(ByVal cValue As String) As String
        ' Counterpart of ReturnWithoutParameter: returns the text from the first slash onward,
        ' slash included and trimmed, or an empty string when there is none. Example: app.exe
        ' /debug gives /debug. A runtime error returns an empty string.
        On Error GoTo L0
        '
        Dim nn As Integer = 0
        Dim cTxt As String = ""
        '
        cTxt = ""
        cTxt = cValue
        '
Top:    Select Case cTxt
            Case Else

        End Select
        '
        nn = InStr(cValue, "/", CompareMethod.Text)
        '
        Select Case nn
            Case Is > 0
                cTxt = Trim(Mid(cValue, nn))
            Case Else
                cTxt = ""
        End Select
        '
        Return cTxt
        '
L0:     Return ""

    End Function

    ''' <summary>
    ''' Maps an action code to the one that follows it. In the 01xx, 02xx, 03xx, 11xx and 12xx
    ''' groups a code ending in 0 steps to the matching code ending in 1, such as 0110 to 0111, and
    ''' that code steps to done; 0001 goes to 0002 and 0030 to 0031 before done. Any code not
    ''' listed, the empty string included, returns done.
    ''' </summary>
    Public Function NextUpAction(ByVal cAction As String) As String
        Dim cRet As String = ""

        Select Case cAction
            ' DoProcessing2 calls this after each successful step, so 0001 needs two passes (0001,
            ' then 0002) before it reads done, while 0101 needs one.
            Case "0000"
                cRet = "done"
            Case "0001"
                cRet = "0002"
            Case "0002"
                cRet = "done"
                '
            Case "0010"
                cRet = "done"
            Case "0020"
                cRet = "done"
            Case "0030"
                cRet = "0031"
            Case "0031"
                cRet = "done"
            Case "0032"
                cRet = "done"
                '
            Case "0100"
                cRet = "0101"
            Case "0101"
                cRet = "done"
            Case "0110"
                cRet = "0111"
            Case "0111"
                cRet = "done"
            Case "0120"
                cRet = "0121"
            Case "0121"
                cRet = "done"
            Case "0130"
                cRet = "0131"
            Case "0131"
                cRet = "done"
                '
            Case "0200"
                cRet = "0201"
            Case "0201"
                cRet = "done"
            Case "0210"
                cRet = "0211"
            Case "0211"
                cRet = "done"
            Case "0220"
                cRet = "0221"
            Case "0221"
                cRet = "done"
            Case "0230"
                cRet = "0231"
            Case "0231"
                cRet = "done"
                '
            Case "0300"
                cRet = "0301"
            Case "0301"
                cRet = "done"
            Case "0310"
                cRet = "0311"
            Case "0311"
                cRet = "done"
            Case "0320"
                cRet = "0321"
            Case "0321"
                cRet = "done"
            Case "0330"
                cRet = "0331"
            Case "0331"
                cRet = "done"
                ' =======================================================================
            Case "1100"
                cRet = "1101"
            Case "1101"
                cRet = "done"
            Case "1110"
                cRet = "1111"
            Case "1111"
                cRet = "done"
            Case "1120"
                cRet = "1121"
            Case "1121"
                cRet = "done"
            Case "1130"
                cRet = "1131"
            Case "1131"
                cRet = "done"
                ' =======================================================================
            Case "1200"
                cRet = "1201"
            Case "1201"
                cRet = "done"
            Case "1210"
                cRet = "1211"
            Case "1111"
                cRet = "done"
            Case "1220"
                cRet = "1221"
            Case "1221"
                cRet = "done"
            Case "1230"
                cRet = "1231"
            Case "12321"
                cRet = "done"
                ' =======================================================================
            Case Else
                cRet = "done"
        End Select
        Return cRet
    End Function


    ' Wait loop for X seconds
    Public Sub WaitFor(ByVal DelayInSeconds As Integer)
        ' Keeps the main window responsive while this loop is running.

        ' Add the desired delay to the current time
        Dim WaitUntil As DateTime = DateTime.Now.AddSeconds(DelayInSeconds)
        Dim ts As TimeSpan

        ' Each pass pumps Windows messages with DoEvents and then sleeps 50 ms, so the window
        ' keeps responding and WaitFor(1) runs about twenty passes. The remaining time is measured
        ' before the sleep, so the wait can overrun by one pass, and a delay of 0 or less still
        ' runs one pass. Handlers run by DoEvents can re-enter code that changes the shared state
        ' in this module.
        Do
            ts = WaitUntil.Subtract(DateTime.Now)
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            ' Keep looping while the timespan represents a positive amount of time
        Loop While ts.TotalSeconds > 0

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns field nCount (counted from 1) of cString split on cDelim. Example with a|b|c: 1
    ''' gives a, 2 gives b, and 5 gives c because the last field is returned once the delimiters run
    ''' out. A blank string gives an empty result, nCount 0 is read as 1, a negative nCount gives an
    ''' empty result, and any exception also gives an empty result.
    ''' </summary>
    Public Function cParseString(ByVal cString As String, ByVal nCount As Integer, Optional ByVal cDelim As String = "|") As String

        Dim n As Integer
        Dim n1 As Integer
        Dim cTemp1 As String
        Dim cTemp2 As String
        Dim cTempSection As String
        Dim cReturn As String

        Try
            n1 = 0
            cTemp1 = ""
            cTemp2 = ""
            cTempSection = ""
            cReturn = ""

            If Trim(cString) = "" Then
                cReturn = ""
                GoTo L0
            End If

            If nCount = 0 Then nCount = 1

            For n = 1 To nCount
                ' Each pass cuts the leading field off the working copy, so after pass n
                ' cTempSection holds field n; an empty field, such as the middle of a||c, comes
                ' back as an empty string.
                n1 = InStr(1, cString, cDelim, CompareMethod.Binary)
                If n1 <> 0 Then
                    cTemp1 = Mid(cString, 1, InStr(1, cString, cDelim, CompareMethod.Binary) - 1)
                    cTemp2 = Mid(cString, InStr(1, cString, cDelim, CompareMethod.Binary) + 1)
                    cString = cTemp2
                    cTempSection = cTemp1
                Else
                    ' No delimiter is left, so the remainder is the last field and is returned for
                    ' this and any higher nCount. With a trailing delimiter, as in a|b| with
                    ' nCount 3, the remainder is empty.
                    cTempSection = cString
                    Exit For
                End If
            Next n

            cReturn = cTempSection
        Catch ex As Exception
            cReturn = ""
        End Try
L0:
        Return cReturn

    End Function

    ' get date, checksum and populate
    Public Function CheckCreateIniFle(ByVal cIniFileName As String) As Boolean
        '
        Dim bIniInitialised As Boolean = False
        ' When the file is missing, writes an [Identification] section and twelve slot sections
        ' [A01] to [A12] filled with cNone, and returns True on success. An existing file is
        ' neither read nor changed and also returns True, so a damaged file is not rebuilt here.
        ' The FileStream is opened outside the Try, so a bad path or locked file raises to the
        ' caller instead of returning False.
        Dim nn As Integer = 0
        Dim [cDate] As String = ""
        Dim cChecksum As String = ""
        Dim sw As StreamWriter
        Dim fs As FileStream
        '
        [cDate] = Format(Now(), cNowFormat)
        ' Built from the date one month ahead of now and stored, after Encryption.Encrypt, as the
        ' Checksum key.
        cChecksum = Format(DateAdd("m", 1, Now()), "ddmmyy")

        If Not File.Exists(cIniFileName) Then
            '-----------------------------' create the file
            fs = New FileStream(cIniFileName, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            sw.BaseStream.Seek(0, SeekOrigin.End)
            '
            Try

                sw.WriteLine("[Identification]")
                sw.WriteLine("DateTime=" & [cDate])
                ' Empty fields are written as cNone so every key has a value. A LocCusInfo that
                ' was never loaded holds Nothing, which compares equal to an empty string in
                ' Visual Basic, so it also produces cNone.
                If LocCusInfo.cusName = "" Then
                    sw.WriteLine("Name=" & cNone)
                Else
                    sw.WriteLine("Name=" & LocCusInfo.cusName)
                End If
                If LocCusInfo.cusCode = "" Then
                    sw.WriteLine("Code=" & cNone)
                Else
                    sw.WriteLine("Code=" & LocCusInfo.cusCode)
                End If
                If LocCusInfo.cusKey = "" Then
                    sw.WriteLine("Key=" & cNone)
                Else
                    sw.WriteLine("Key=" & LocCusInfo.cusKey)
                End If
                If LocCusInfo.CusEmail = "" Then
                    sw.WriteLine("ContactEmail=" & cNone)
                Else
                    sw.WriteLine("ContactEmail=" & LocCusInfo.CusEmail)
                End If
                If LocCusInfo.CusEmail2 = "" Then
                    sw.WriteLine("ContactEmail2=" & cNone)
                Else
                    sw.WriteLine("ContactEmail2=" & LocCusInfo.CusEmail2)
                End If
                sw.WriteLine("Machine=" & GetLocalMachineName())
                sw.WriteLine("InstallType=" & cNone)
                sw.WriteLine("LocalPath=" & cNone)
                sw.WriteLine("NetworkPath=" & cNone)
                sw.WriteLine("Checksum=" & DALRETIX.Encryption.Encrypt(cChecksum, cSeedDefault))
                sw.WriteLine("")
                ' create 12 menu slots
                For nn = 1 To 12
                    sw.WriteLine("[A" & Right("00" & nn, 2) & "]")
                    sw.WriteLine("module=" & cNone)
                    sw.WriteLine("pubdate=" & cNone)
                    sw.WriteLine("mstatus=" & cNone)
                    sw.WriteLine("astatus=" & cNone)
                    sw.WriteLine("usergroup=" & cNone)
                    ' Combined keys such as aprocess and the _xxx keys get three cNone parts
                    ' separated by pipes, the shape cParseString splits.
                    sw.WriteLine("aprocess=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("checksum=" & cNone)
                    sw.WriteLine("launchpath=" & cNone)
                    sw.WriteLine("executable=" & cNone)
                    sw.WriteLine("_app=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_exe=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_lic=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_dba=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_mnu=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tip=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_txt=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_p01=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_p02=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_p03=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tg1=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tg2=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tg3=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tg4=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("_tg5=" & cNone & "|" & cNone & "|" & cNone)
                    sw.WriteLine("")
                    ' -- end of loop
                Next

                ' ====================================================================

                sw.Close()
                bIniInitialised = True
            Catch ex As Exception
                bIniInitialised = False
            End Try
            ' The writer is disposed outside the Try so the file handle is released whether or not
            ' writing failed.
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        Else
            bIniInitialised = True
        End If

        Return bIniInitialised

    End Function

    ' create download file only
    Public Function CheckCreateDwlFle(ByVal cDwlFileName As String) As Boolean
        '
        Dim lFileLoad As Boolean = False
        ' Creates the Dwl file with only the [Downloads] header section, whose Name and Code
        ' values are the local customer name and code after Encryption.Encrypt and Trim. The
        ' filter functions skip this section by name. An existing file returns True unchanged; a
        ' write failure returns False, but the FileStream itself is opened outside the Try.
        Dim sw As StreamWriter
        Dim fs As FileStream
        '
        If Not File.Exists(cDwlFileName) Then
            '-----------------------------
            fs = New FileStream(cDwlFileName, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            Try

                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine("[Downloads]")
                sw.WriteLine("Name=" & Trim(Encryption.Encrypt(LocCusInfo.cusName, cSeedDefault)))
                sw.WriteLine("Code=" & Trim(Encryption.Encrypt(LocCusInfo.cusCode, cSeedDefault)))
                sw.WriteLine("")
                sw.Close()
                lFileLoad = True
            Catch ex As Exception
                lFileLoad = False
            End Try
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        Else
            lFileLoad = True
        End If

        Return lFileLoad

    End Function

    ' Update User -- should be editted spontaneously (electronic form)
    Public Function UpdateReadEcusInfoFile() As Boolean
        '
        Dim bReadIniOk As Boolean = False
        ' Saves aECusInfo as five lines, each through Encryption.Encrypt, in the order name, code,
        ' key, email, second email. Name, code, key and first email must all be non-empty,
        ' otherwise nothing is written and False is returned. The result is True only when every
        ' line was written.
        Dim lAllGood As Boolean = True
        '
        If aECusInfo.eCusName = "" Then lAllGood = False
        If aECusInfo.eCusCode = "" Then lAllGood = False
        If aECusInfo.eCusKey = "" Then lAllGood = False
        If aECusInfo.eCusEmail = "" Then lAllGood = False
        ' A missing second email becomes NA in aECusInfo itself, before the check and even when
        ' the check fails.
        If aECusInfo.eCusEmail2 = "" Then aECusInfo.eCusEmail2 = "NA"
        '
        If lAllGood Then
            ' Writes to the System folder copy when one already exists and otherwise to the
            ' application folder; ReadECusInfoFile tries these two locations in the reverse order.
            If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt") Then
                cCustomerInfoFile = cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt"
            Else
                cCustomerInfoFile = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt"
            End If
            ' check if file exists
            If File.Exists(cCustomerInfoFile) Then
                ' The old file is deleted and recreated rather than overwritten in place;
                ' File.Delete is outside any Try, so a locked file raises to the caller.
                File.Delete(cCustomerInfoFile)
                System.Windows.Forms.Application.DoEvents()
            End If
            System.Windows.Forms.Application.DoEvents()
            '
            Dim fs As New FileStream(cCustomerInfoFile, FileMode.Create, FileAccess.Write)
            Dim sw As New StreamWriter(fs)
            Try
                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusName, cSeedDefault))
                sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusCode, cSeedDefault))
                sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusKey, cSeedDefault))
                sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusEmail, cSeedDefault))
                sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusEmail2, cSeedDefault))
                sw.Close()
                bReadIniOk = True
            Catch ex As Exception
                bReadIniOk = False
            End Try
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        End If

        Return bReadIniOk

    End Function

    ' Update User -- should be editted spontaneously (electronic form)
    Public Function ReadECusInfoFile() As Boolean
        '
        Dim bReadIniOk As Boolean = False
        Dim bChk As Boolean = False
        Dim str As String = ""
        Dim n As Integer = 0
        Dim sr As StreamReader

        ' Prefers the copy beside the executable and falls back to the System folder under
        ' cDataFolder; the chosen path is kept in cCustomerInfoFile.
        If File.Exists(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt") Then
            cCustomerInfoFile = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt"
        Else
            cCustomerInfoFile = cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName & "_CustomerInfo.txt"
        End If

        ' check if file exists
        aECusInfo.eCusName = ""
        aECusInfo.eCusCode = ""
        aECusInfo.eCusKey = ""
        aECusInfo.eCusEmail = ""
        aECusInfo.eCusEmail2 = ""

        If File.Exists(cCustomerInfoFile) Then
            n = 1
            ' File OK - read it
            sr = File.OpenText(cCustomerInfoFile)
            Do While sr.Peek() <> -1
                str = sr.ReadLine()
                Select Case n
                    Case 1
                        aECusInfo.eCusName = Encryption.Decrypt(str, cSeedDefault)
                    Case 2
                        aECusInfo.eCusCode = Encryption.Decrypt(str, cSeedDefault)
                    Case 3
                        aECusInfo.eCusKey = Encryption.Decrypt(str, cSeedDefault)
                    Case 4
                        aECusInfo.eCusEmail = Encryption.Decrypt(str, cSeedDefault)
                    Case 5
                        aECusInfo.eCusEmail2 = Encryption.Decrypt(str, cSeedDefault)
                End Select
                n = n + 1
            Loop
            sr.Close()
            sr.Dispose()
            '
            bChk = False

            ' Only the first four fields are required, matching the check UpdateReadEcusInfoFile
            ' makes before writing.
            If aECusInfo.eCusName = "" Then
                bChk = True
            ElseIf aECusInfo.eCusCode = "" Then
                bChk = True
            ElseIf aECusInfo.eCusKey = "" Then
                bChk = True
            ElseIf aECusInfo.eCusEmail = "" Then
                bChk = True
            End If

            If bChk Then
                bReadIniOk = False
            Else
                bReadIniOk = True
            End If
        Else
            bReadIniOk = False
        End If

        Return bReadIniOk

    End Function

    ''' <summary>
    ''' Resets aEpInfo and, when cFileName exists, copies the [Email] and [Proxy] values from the
    ''' Pxy buffer. The file is only tested for existence; the values come from whatever Pxy last
    ''' loaded, so Pxy must be loaded from the same file first. With no file every field is empty
    ''' and both proxy flags end False.
    ''' </summary>
    Public Sub ReadEpInfoFile(cFileName As String)
        '
        aEpInfo.eUse = ""
        aEpInfo.eSMTP = ""
        aEpInfo.ePOP3 = ""
        aEpInfo.eLogin = ""
        aEpInfo.ePword = ""
        aEpInfo.eDomain = ""
        aEpInfo.pUse = ""
        aEpInfo.pServer = ""
        aEpInfo.pPort = ""
        aEpInfo.pDefault = ""
        aEpInfo.pLogin = ""
        aEpInfo.pPword = ""
        aEpInfo.pDomain = ""

        If File.Exists(cFileName) Then
            aEpInfo.eUse = cDalretixPxy.ReadFrom(Pxy, "[Email]", "Use", "")
            aEpInfo.eSMTP = cDalretixPxy.ReadFrom(Pxy, "[Email]", "SMTP", "")
            aEpInfo.ePOP3 = cDalretixPxy.ReadFrom(Pxy, "[Email]", "POP3", "")
            aEpInfo.eLogin = cDalretixPxy.ReadFrom(Pxy, "[Email]", "Login", "")
            aEpInfo.ePword = cDalretixPxy.ReadFrom(Pxy, "[Email]", "Password", "")
            aEpInfo.eDomain = cDalretixPxy.ReadFrom(Pxy, "[Email]", "Domain", "")
            aEpInfo.pUse = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Use", "")
            aEpInfo.pServer = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Server", "")
            aEpInfo.pPort = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Port", "")
            aEpInfo.pDefault = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "UseDefault", "")
            aEpInfo.pLogin = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Login", "")
            aEpInfo.pPword = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Password", "")
            aEpInfo.pDomain = cDalretixPxy.ReadFrom(Pxy, "[Proxy]", "Domain", "")
        Else
        End If
        ' The feed requests use the proxy as these flags say.
        lUseProxy = (LCase(aEpInfo.pUse) = "yes")
        lUseProxyDefaultCredentials = (LCase(aEpInfo.pDefault) = "yes")

    End Sub

    ''' <summary>
    ''' Copies all thirteen aEpInfo fields into the Pxy buffer, saves it, reloads it and reads it
    ''' back through ReadEpInfoFile, so aEpInfo and the proxy flags end up matching the saved file.
    ''' Nothing is written when cFileName is missing, and the edits then stay only in aEpInfo.
    ''' </summary>
    Public Sub UpdateEpInfoFile(cFileName As String)

        If File.Exists(cFileName) Then

            cDalretixPxy.WriteTo(Pxy, "[Email]", "Use", aEpInfo.eUse)
            cDalretixPxy.WriteTo(Pxy, "[Email]", "SMTP", aEpInfo.eSMTP)
            cDalretixPxy.WriteTo(Pxy, "[Email]", "POP3", aEpInfo.ePOP3)
            cDalretixPxy.WriteTo(Pxy, "[Email]", "Login", aEpInfo.eLogin)
            cDalretixPxy.WriteTo(Pxy, "[Email]", "Password", aEpInfo.ePword)
            cDalretixPxy.WriteTo(Pxy, "[Email]", "Domain", aEpInfo.eDomain)

            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Use", aEpInfo.pUse)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Server", aEpInfo.pServer)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Port", aEpInfo.pPort)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "UseDefault", aEpInfo.pDefault)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Login", aEpInfo.pLogin)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Password", aEpInfo.pPword)
            cDalretixPxy.WriteTo(Pxy, "[Proxy]", "Domain", aEpInfo.pDomain)

            ' The buffer is saved before it is reloaded and read back, so aEpInfo and the flags
            ' reflect what reached the file.
            cDalretixPxy.WriteIniFile(Pxy)
            cDalretixPxy.LoadIniFile(Pxy)
            '
            ReadEpInfoFile(Pxy.FileName)
            '
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    ''   update menu module status
    ''   this function updates the mnu file from (A) sections of the ini file (Menu)
    Public Function CheckCreateMnu2File(ByVal cFile As String) As Boolean

        ' When the file is missing, writes a [Modules] section with a fixed list of module keys,
        ' then merges the launch path of each of the twelve LocAxxInfo slots through
        ' UpdateMnu2FromMnu. Those calls load and save Mnu2 by its own FileName, so Mnu2.FileName
        ' must already equal cFile and the slots must already be filled. An existing file returns
        ' True without any merge.
        Dim lFileLoad As Boolean = False
        Dim sw As StreamWriter
        Dim fs As FileStream

        If Not File.Exists(cFile) Then
            '-----------------------------
            fs = New FileStream(cFile, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            sw.BaseStream.Seek(0, SeekOrigin.End)
            '
            Try
                sw.WriteLine("[Modules]")
                sw.WriteLine("ISESPRPv2={none}")
                sw.WriteLine("ISESORM={none}")
                sw.WriteLine("ISESCMSD={none}")
                sw.WriteLine("ISESDT={none}")
                sw.WriteLine("ISESSRM={none}")
                sw.WriteLine("ISESACI={none}")
                sw.WriteLine("SQL2005MANAGER=C:\Program Files\Microsoft SQL Server\90\Tools\Binn\VSShell\Common7\IDE")
                ' The writer is closed and disposed before the merge, so the new lines are on disk
                ' when Mnu2WriteLaunchPathGivenModule reloads the file.
                sw.Close()
                sw.Dispose()
                fs.Dispose()
                sw = Nothing
                fs = Nothing
                ' update mnu2 file
                UpdateMnu2FromMnu(LocA01Info)
                UpdateMnu2FromMnu(LocA02Info)
                UpdateMnu2FromMnu(LocA03Info)
                UpdateMnu2FromMnu(LocA04Info)
                UpdateMnu2FromMnu(LocA05Info)
                UpdateMnu2FromMnu(LocA06Info)
                UpdateMnu2FromMnu(LocA07Info)
                UpdateMnu2FromMnu(LocA08Info)
                UpdateMnu2FromMnu(LocA09Info)
                UpdateMnu2FromMnu(LocA10Info)
                UpdateMnu2FromMnu(LocA11Info)
                UpdateMnu2FromMnu(LocA12Info)

                lFileLoad = True
            Catch ex As Exception
                If sw IsNot Nothing Then sw.Dispose()
                lFileLoad = False
            End Try
        Else
            lFileLoad = True
        End If

        Return lFileLoad

    End Function

    ''   update menu module status
    ''   this function updates the mnu file from (A) sections of the ini file (Menu)
    Private Function UpdateMnu2FromMnu(ccModInfo As ModuleInfo) As Boolean
        '
        Dim blnFileUpdated As Boolean = False
        ' Copies one slot's launch path into Mnu2 under the slot's module name, but only when both
        ' are neither empty nor cNone. The result of Mnu2WriteLaunchPathGivenModule is not
        ' consulted, so True comes back whenever the function returns.
        Dim cModule As String = ""
        Dim cLaunchPath As String = ""
        Dim lAllGood As Boolean = False
        '
        cModule = ccModInfo.cModule
        cLaunchPath = ccModInfo.cLaunchPath
        '
        ' checks
        lAllGood = False

        ' The empty-string and cNone cases have no body, so they leave lAllGood False; any other
        ' module name sets it True.
        Select Case cModule
            Case ""
            Case cNone
            Case Else
                lAllGood = True
        End Select

        If lAllGood Then
            lAllGood = False

            Select Case cLaunchPath
                Case ""
                Case cNone
                Case Else
                    lAllGood = True
            End Select
        End If

        If lAllGood Then
            Mnu2WriteLaunchPathGivenModule(cModule, cLaunchPath)
            '
            If lDebugMode Then
                ' Debug lines are appended to aMnu2_log.txt and the file is not cleared here, so
                ' it grows across runs.
                Dim cFileName As String = ""
                Dim cString As String = ""
                cFileName = cDataFolder & "\" & cLogFolder & "\" & "aMnu2_log.txt"
                cString = ""
                cString = cString & "Added [" & cModule & "] => " & cLaunchPath
                DumpToFile(cString, cFileName)
            End If
        End If

        blnFileUpdated = True

        Return blnFileUpdated

    End Function

    ' update the ini from the mnu2 file
    Public Function UpdateMnuFromMnu2(ccModInfo As ModuleInfo) As Boolean
        '
        Dim blnFileUpdated As Boolean = False
        ' Reverse of UpdateMnu2FromMnu: looks up the module's launch path in Mnu2 and writes it to
        ' the launchpath key of the slot section held in cSection, then saves Ini. cSection must
        ' carry brackets, as Ini section names do. Empty or cNone module names and launch paths
        ' leave Ini unchanged, and the result is True whenever the function returns.
        Dim cSection As String = ""
        Dim cModule As String = ""
        Dim cLaunchPath As String = ""
        Dim lAllGood As Boolean = False
        '
        cSection = ccModInfo.cSection
        cModule = ccModInfo.cModule
        ' Mnu2ReadLaunchPathGivenModule reloads Mnu2 from disk on each call, so values saved by
        ' other code are picked up.
        cLaunchPath = Mnu2ReadLaunchPathGivenModule(cModule)
        '
        ' checks
        lAllGood = False

        Select Case cModule
            Case ""
            Case cNone
            Case Else
                lAllGood = True
        End Select

        If lAllGood Then
            lAllGood = False

            Select Case cLaunchPath
                Case ""
                Case cNone
                Case Else
                    lAllGood = True
            End Select
        End If

        If lAllGood Then
            cDalretixIni.WriteTo(Ini, cSection, "launchpath", cLaunchPath)
            ' Ini is saved on every qualifying call, so updating twelve slots saves the file up to
            ' twelve times.
            cDalretixIni.WriteIniFile(Ini)
            '
            If lDebugMode Then
                Dim cFileName As String = ""
                Dim cString As String = ""
                cFileName = cDataFolder & "\" & cLogFolder & "\" & "aUpdateMnuFromMnu2_log.txt"
                cString = ""
                cString = cString & "Added [" & cModule & "] => " & cLaunchPath
                DumpToFile(cString, cFileName)
            End If
        End If


        blnFileUpdated = True

        Return blnFileUpdated

    End Function

    Public Function CheckCreateProxyEmailFile(ByVal cFile As String) As Boolean
        '
        Dim bCreateOk As Boolean = False
        ' Writes a template with empty email settings and a proxy section whose Use is empty, Port
        ' is 8080 and UseDefault is yes. Once that file is loaded into Pxy, ReadEpInfoFile gives
        ' lUseProxy False and lUseProxyDefaultCredentials True. An existing file returns True
        ' unchanged.
        Dim sw As StreamWriter
        Dim fs As FileStream

        If Not File.Exists(cFile) Then
            '-----------------------------
            fs = New FileStream(cFile, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            sw.BaseStream.Seek(0, SeekOrigin.End)
            Try
                sw.WriteLine("[Email]")
                sw.WriteLine("Use=")
                sw.WriteLine("SMTP=")
                sw.WriteLine("POP3=")
                sw.WriteLine("Login=")
                sw.WriteLine("Password=")
                sw.WriteLine("Domain=")
                sw.WriteLine("")
                sw.WriteLine("[Proxy]")
                sw.WriteLine("Use=")
                sw.WriteLine("Server=")
                sw.WriteLine("Port=8080")
                sw.WriteLine("UseDefault=yes")
                sw.WriteLine("Login=")
                sw.WriteLine("Password=")
                sw.WriteLine("Domain=")
                bCreateOk = True
            Catch ex As Exception
                bCreateOk = False
            End Try
            ' Closing after the Try runs on both outcomes, so the handle is released even when a
            ' write failed.
            sw.Close()
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        Else
            bCreateOk = True
        End If

        Return bCreateOk

    End Function

    ' create customer info file 
    Public Function CheckCreateCustomerFile(ByVal cFile As String) As Boolean
        '
        Dim lFileCreated As Boolean = False
        ' Creates the customer file as 32 lines, each through Encryption.Encrypt, in the order
        ' ReadLocalCustomerFile reads them: 14 provider and connection lines, 7 license lines,
        ' then 11 download lines. An existing file returns True unchanged.
        Dim sw As StreamWriter
        Dim fs As FileStream
        Dim lAllGood As Boolean = False
        Dim [cDate] As String = ""
        '
        [cDate] = Format(DateAdd("m", 1, Now()), "ddMMyy")
        '
        If Not File.Exists(cFile) Then
            '-----------------------------
            fs = New FileStream(cFile, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)
            sw.BaseStream.Seek(0, SeekOrigin.End)
            '
            Try
                ' lAllGood is set True when any of the four required aECusInfo fields is empty,
                ' and that choice writes NA placeholders in place of the customer's details.
                lAllGood = False
                If aECusInfo.eCusName = "" Then
                    lAllGood = True
                ElseIf aECusInfo.eCusCode = "" Then
                    lAllGood = True
                ElseIf aECusInfo.eCusKey = "" Then
                    lAllGood = True
                ElseIf aECusInfo.eCusEmail = "" Then
                    lAllGood = True
                End If
                sw.WriteLine(Encryption.Encrypt("CustomerInfo", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("0000", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("0001", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("Sample Software House", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("http://www.vendor.example", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("http://www.vendor.example", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("support@vendor.example", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("support@vendor.example", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("sales@vendor.example", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("bCompany_N.jpg", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("bCompany_H.jpg", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("bCompany_I.jpg", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("0000", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("0001", cSeedDefault))
                ' In the placeholder block the fifth line, read back as cusExpire, holds the date
                ' one month ahead.
                If lAllGood Then
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt([cDate], cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("NA", cSeedDefault))
                Else
                    sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusName, cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusCode, cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt("grace", cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt([cDate], cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusKey, cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusEmail, cSeedDefault))
                    sw.WriteLine(Encryption.Encrypt(aECusInfo.eCusEmail2, cSeedDefault))
                End If
                ' These eleven lines become dServer through dTest when read back; the fifth of
                ' them, 0001, lands in dcVersion and the sixth, customers, in dcFolder.
                sw.WriteLine(Encryption.Encrypt("http://www.vendor.example/downloads", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("YOUR_RSS_USERNAME", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("YOUR_RSS_PASSWORD", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("YOUR_RSS_SEED", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("0001", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("customers", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("customerinfo.xml", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("downloads.xml", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("rss", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("updates.xml", cSeedDefault))
                sw.WriteLine(Encryption.Encrypt("testconnection.xml", cSeedDefault))
                lFileCreated = True
            Catch ex As Exception
                lFileCreated = False
            End Try
            sw.Close()
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        Else
            lFileCreated = True
        End If

        Return lFileCreated

    End Function

    ' Update Customer File Info
    Public Function UpdateCustomerInfoFile(ByVal cFile As String, CusInfo As CustomerInfo) As Boolean

        ' Rewrites the file from CusInfo as 32 lines through Encryption.Encrypt, in the order
        ' ReadLocalCustomerFile reads, with dcVersion before dcFolder. An empty Title leaves the
        ' file alone and returns False. The old file is deleted first, so the file is absent until
        ' the new one is written.
        Dim bUpdateCustomerInfoOk As Boolean = False
        '
        If CusInfo.Title <> "" Then
            Try
                If File.Exists(cFile) Then
                    File.Delete(cFile)
                End If
                '
                Dim fs As New FileStream(cFile, FileMode.Create, FileAccess.Write)
                Dim sw As New StreamWriter(fs)
                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.Title, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pCode, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pAction, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.Provider, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pUrl, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pUrl2, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pSupport, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pSupport2, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pSales, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.pictn, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.picth, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.picti, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cCode, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cAction, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cusName, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cusCode, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cusKey, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cusStatus, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.cusExpire, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.CusEmail, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.CusEmail2, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dServer, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dlUsr, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dlPw, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dSeed, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dcVersion, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dcFolder, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dcInfo, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dDownloads, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dRss, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dUpdates, cSeedDefault))
                sw.WriteLine(DALRETIX.Encryption.Encrypt(CusInfo.dTest, cSeedDefault))
                sw.Close()
            Catch ex As Exception
                bUpdateCustomerInfoOk = False
            End Try
            bUpdateCustomerInfoOk = True
        End If

        Return bUpdateCustomerInfoOk

    End Function

    ' create program structure
    Public Function CheckCreatePrgFile(ByVal cFile As String) As Boolean

        ' Same shape as CheckCreateDwlFle but with a [Modules] header: Name and Code hold the
        ' local customer name and code after Encryption.Encrypt and Trim. An existing file returns
        ' True unchanged.
        Dim lFileLoad As Boolean = False
        Dim sw As StreamWriter
        Dim fs As FileStream

        If Not File.Exists(cFile) Then
            '-----------------------------
            fs = New FileStream(cFile, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)

            Try
                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine("[Modules]")
                sw.WriteLine("Name=" & Trim(Encryption.Encrypt(LocCusInfo.cusName, cSeedDefault)))
                sw.WriteLine("Code=" & Trim(Encryption.Encrypt(LocCusInfo.cusCode, cSeedDefault)))
                sw.WriteLine("")
                sw.Close()
                lFileLoad = True
            Catch ex As Exception
                lFileLoad = False
            End Try
            sw.Dispose()
            fs.Dispose()
            sw = Nothing
            fs = Nothing
        Else
            lFileLoad = True
        End If

        Return lFileLoad

    End Function

    ' Test connection
    Public Function TestUrl(ByVal cUrl As String) As Boolean

        ' The local cConnectionTitle hides the module field of the same name, so testing a URL
        ' leaves the shared title untouched.
        Dim cConnectionTitle As String
        ' create a channel
        Dim lFound As Boolean = False
        '
        Try
            ' Any channel whose Title is non-empty counts as reachable; an exception while
            ' building or reading it gives False.
            Dim urlchannel As New RSSConnectionChannel(cUrl)
            cConnectionTitle = urlchannel.Title
            If cConnectionTitle <> "" Then
                lFound = True
            Else
                lFound = False
            End If

            Return lFound
        Catch ex As Exception
            lFound = False
        End Try
        Return False

    End Function

    ' Server Connection
    Public Function TestServerConnection() As Boolean
        '
        Dim cConnectionTitle As String
        ' create a channel
        Dim lFound As Boolean = False
        '
        cConnectionTitle = ""

        ' Unlike TestUrl, the channel at CustomerTestConnectionUrl must report the exact title
        ' TestConnection; any other title or any exception gives False. ReadLocalCustomerFile must
        ' have built the URL first.
        Try
            Dim urlchannel As New RSSConnectionChannel(CustomerTestConnectionUrl)
            cConnectionTitle = urlchannel.Title
            If cConnectionTitle = "TestConnection" Then
                lFound = True
            Else
                lFound = False
            End If
            Return lFound
        Catch ex As Exception
            lFound = False
        End Try

        Return False

    End Function

    ' Get Machine Name
    Public Function GetLocalMachineName() As String
        '
        Dim cMachine As String
        cMachine = Trim(Environment.MachineName)
        Return cMachine

    End Function

    ' Get Machine OS 
    Public Function GetOsVersion() As String
        '
        Dim cVersion As String
        cVersion = Trim(Environment.OSVersion.VersionString)
        Return cVersion

    End Function

    ' Check if Folder Exists - if not create it
    Public Sub ChkCreateFolder(ByVal cFolder As String)
        ' CreateDirectory also creates any missing parent folders, so a nested path needs only
        ' this one call.
        If Not System.IO.Directory.Exists(cFolder) Then
            System.IO.Directory.CreateDirectory(cFolder)
        End If
    End Sub

    ''' <summary>
    ''' Appends one line to cLogFile, creating the file if needed: an empty string writes a blank
    ''' line, anything else is prefixed with the time as yy-MM-dd_hh:mm:ss. hh is the 12-hour clock
    ''' and no AM or PM marker is written. The Using block disposes the writer even if WriteLine
    ''' raises.
    ''' </summary>
    Public Sub DalretixLog(ByVal cString As String)

        ' checks
        If cString = "" Then
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cLogFile)
                w.WriteLine("")
                ' Update the underlying file.
                w.Close()
            End Using
        Else
            Dim cDateTime As String = ""
            cDateTime = Format(Now(), "yy-MM-dd_hh:mm:ss")
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cLogFile)
                w.WriteLine(cDateTime & " " & cString)
                ' Update the underlying file.
                w.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' File.Delete does nothing when the file is already absent, but raises if cLogFile is empty or
    ''' the file is open elsewhere.
    ''' </summary>
    Public Sub CleanDalretixLog()
        File.Delete(cLogFile)
    End Sub

    ''' <summary>
    ''' Same format and empty-string rule as DalretixLog, written to cDownLoadsFile.
    ''' </summary>
    Public Sub DwlLog(ByVal cString As String)
        '
        ' checks
        If cString = "" Then
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cDownLoadsFile)
                w.WriteLine("")
                ' Update the underlying file.
                w.Close()
            End Using
        Else
            Dim cDateTime As String = ""
            cDateTime = Format(Now(), "yy-MM-dd_hh:mm:ss")
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cDownLoadsFile)
                w.WriteLine(cDateTime & " " & cString)
                ' Update the underlying file.
                w.Close()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Appends cString to cFileName without a timestamp. The filter logs pass lines that already
    ''' end in vbCrLf, and WriteLine adds another, so their entries are separated by blank lines.
    ''' </summary>
    Public Sub DumpToFile(ByVal cString As String, ByVal cFileName As String)

        ' checks
        If cString = "" Then
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cFileName)
                w.WriteLine("")
                ' Update the underlying file.
                w.Close()
            End Using
        Else
            Using w As System.IO.StreamWriter = System.IO.File.AppendText(cFileName)
                w.WriteLine(cString)
                ' Update the underlying file.
                w.Close()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Deletes the download log; an absent file is ignored by File.Delete.
    ''' </summary>
    Public Sub CleanDwkLog()
        File.Delete(cDownLoadsFile)
    End Sub

    ' read any file return in string
    Public Function ReadAllFile(ByVal cFile As String) As String

        ' Returns the whole file with vbCrLf after every line, so line endings become CRLF and the
        ' result ends with one even when the file does not. A missing file and an empty file both
        ' give an empty string.
        Dim cTxt As String = ""
        If File.Exists(cFile) Then
            ' File OK - read it
            Dim str As String
            Dim sr1 As StreamReader
            sr1 = File.OpenText(cFile)
            Do While sr1.Peek() <> -1
                str = sr1.ReadLine()
                cTxt = cTxt & str & vbCrLf
            Loop
            sr1.Close()
            sr1.Dispose()
        Else
            cTxt = ""
        End If

        Return cTxt
    End Function

    ''' <summary>
    ''' Rewrites one Dwl value in memory; the caller saves with WriteIniFile. Field 1 is kept, field
    ''' 4 becomes the current time, and an empty argument keeps the old action, menu or value.
    ''' Example: A|0110|x|t|f.zip with new action 0111 and the rest empty becomes
    ''' A|0111|x|now|f.zip. A missing key is logged and shown in a blocking message box.
    ''' </summary>
    Public Sub UpdateActionDwlFile(ByVal cSection As String, ByVal cKey As String, ByVal cNewAction As String, ByVal cNewMenu As String, ByVal cNewValue As String)
        '
        Dim cFileIn As String = ""
        Dim cTmp1 As String = ""
        Dim cTmp2 As String = ""
        Dim cElement1 As String = ""
        Dim cElement2 As String = ""
        Dim cElement3 As String = ""
        Dim cElement4 As String = ""
        Dim cElement5 As String = ""
        Dim cElement6 As String = ""
        Dim cTmp3 As String = ""
        '
        cFileIn = ""
        cTmp1 = ""
        cTmp2 = ""
        '
        ' find last entry and return value
        cFileIn = cDalretixDwl.ReadFrom(Dwl, cSection, cKey, "")
        '
        If cFileIn <> "" Then
            ' found a line 
            cElement1 = cParseString(cFileIn, 1, "|")
            cElement2 = cParseString(cFileIn, 2, "|")
            cElement3 = cParseString(cFileIn, 3, "|")
            cElement4 = cParseString(cFileIn, 4, "|")
            cElement5 = cParseString(cFileIn, 5, "|")
            ' The new time uses cNowFormat, the same day-month-year and 12-hour layout as the
            ' DateTime key of the ini file.
            cElement6 = Format(Now(), cNowFormat)
            '
            If cNewAction = "" Then cNewAction = cElement2
            If cNewMenu = "" Then cNewMenu = cElement3
            If cNewValue = "" Then cNewValue = cElement5
            ' Fields are rebuilt as element1|action|menu|time|value, matching the positions read
            ' elsewhere with cParseString: 2 for the action and 5 for the value.
            cTmp3 = cElement1 & "|" & cNewAction & "|" & cNewMenu & "|" & cElement6 & "|" & cNewValue
            cDalretixDwl.WriteTo(Dwl, cSection, cKey, cTmp3)
        Else
            cErrorMsg = "DWL module section not found !"
            DalretixLog(cErrorMsg)
            MsgBox(cErrorMsg)
        End If

    End Sub

    ' read customer details file 
    Public Sub ReadLocalCustomerFile(ByVal cCustomerFile)
        '
        Dim n1 As Integer = 0
        '
        ' open file
        LocCusInfo.Title = ""
        ' Clears LocCusInfo, then decrypts line n of the customer file into the field numbered n
        ' in the case list below, ignoring lines past 32. The parameter has no declared type, so
        ' it arrives as Object. When the file is missing every field stays empty and the URL
        ' globals keep their earlier values.
        LocCusInfo.pCode = ""
        LocCusInfo.pAction = ""
        LocCusInfo.Provider = ""
        LocCusInfo.pUrl = ""
        LocCusInfo.pUrl2 = ""
        LocCusInfo.pSupport = ""
        LocCusInfo.pSupport2 = ""
        LocCusInfo.pSales = ""
        LocCusInfo.pictn = ""
        LocCusInfo.picth = ""
        LocCusInfo.picti = ""
        LocCusInfo.cCode = ""
        LocCusInfo.cAction = ""
        LocCusInfo.cusName = ""
        LocCusInfo.cusCode = ""
        LocCusInfo.cusKey = ""
        LocCusInfo.cusStatus = ""
        LocCusInfo.cusExpire = ""
        LocCusInfo.CusEmail = ""
        LocCusInfo.CusEmail2 = ""
        LocCusInfo.dServer = ""
        LocCusInfo.dlUsr = ""
        LocCusInfo.dlPw = ""
        LocCusInfo.dSeed = ""
        LocCusInfo.dcVersion = ""
        LocCusInfo.dcFolder = ""
        LocCusInfo.dcInfo = ""
        LocCusInfo.dDownloads = ""
        LocCusInfo.dRss = ""
        LocCusInfo.dUpdates = ""
        LocCusInfo.dTest = ""

        If File.Exists(cCustomerFile) Then
            n1 = 1
            ' File OK - read it
            Dim str As String
            Dim sr1 As StreamReader
            sr1 = File.OpenText(cCustomerFile)
            ' Each line is read and decrypted on its own; a short file leaves the later fields
            ' empty rather than failing.
            Do While sr1.Peek() <> -1
                str = sr1.ReadLine()
                Select Case n1
                    Case 1 ' [Customer]
                        LocCusInfo.Title = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 2
                        LocCusInfo.pCode = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 3
                        LocCusInfo.pAction = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 4
                        LocCusInfo.Provider = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 5 ' [Website]
                        LocCusInfo.pUrl = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 6
                        LocCusInfo.pUrl2 = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 7
                        LocCusInfo.pSupport = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 8
                        LocCusInfo.pSupport2 = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 9
                        LocCusInfo.pSales = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 10
                        LocCusInfo.pictn = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 11
                        LocCusInfo.picth = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 12
                        LocCusInfo.picti = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 13 ' [Connection]
                        LocCusInfo.cCode = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 14
                        LocCusInfo.cAction = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 15 ' [License]
                        LocCusInfo.cusName = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 16
                        LocCusInfo.cusCode = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 17
                        LocCusInfo.cusKey = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 18
                        LocCusInfo.cusStatus = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 19
                        LocCusInfo.cusExpire = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 20
                        LocCusInfo.CusEmail = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 21
                        LocCusInfo.CusEmail2 = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 22 ' [Download]
                        LocCusInfo.dServer = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 23
                        LocCusInfo.dlUsr = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 24
                        LocCusInfo.dlPw = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 25
                        LocCusInfo.dSeed = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 26 ' [Customer_Download]
                        LocCusInfo.dcVersion = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 27
                        LocCusInfo.dcFolder = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 28
                        LocCusInfo.dcInfo = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 29
                        LocCusInfo.dDownloads = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 30 ' [Rss_Download]
                        LocCusInfo.dRss = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 31
                        LocCusInfo.dUpdates = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                    Case 32
                        LocCusInfo.dTest = DALRETIX.Encryption.Decrypt(str, cSeedDefault)
                End Select
                n1 = n1 + 1
            Loop
            sr1.Close()
            sr1.Dispose()

            ' Derived settings are set only when the file was read, from the decrypted values.
            cConnectionTitle = LocCusInfo.Title
            cRssDomainPart = LocCusInfo.dServer & "/"
            cRssUsername = LocCusInfo.dlUsr
            cRssPassword = LocCusInfo.dlPw
            cSeedUsed = LocCusInfo.dSeed

            CustomerWebSite = LocCusInfo.pUrl

            ' Example: dServer S, dcFolder customers, cusCode C1 and dcInfo customerinfo.xml give
            ' S/customers/C1/customerinfo.xml; the downloads URL differs only in the last part.
            CustomerInfoUrl = cRssDomainPart & LocCusInfo.dcFolder & "/" & LocCusInfo.cusCode & "/" & LocCusInfo.dcInfo
            CustomerDownloadsUrl = cRssDomainPart & LocCusInfo.dcFolder & "/" & LocCusInfo.cusCode & "/" & LocCusInfo.dDownloads
            ' The updates, test connection and test download URLs sit in the shared RSS folder and
            ' do not include the customer code.
            CustomerUpdatesUrl = cRssDomainPart & LocCusInfo.dRss & "/" & LocCusInfo.dUpdates
            CustomerTestConnectionUrl = cRssDomainPart & LocCusInfo.dRss & "/" & LocCusInfo.dTest
            CustomerTestDownloadUrl = cRssDomainPart & LocCusInfo.dRss & "/" & ccTestApplication
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Builds a mailto URI and asks the shell to open it with Process.Start, returning False only
    ''' if that call raises. An empty address or subject is replaced by the constants below, so the
    ''' subject is never empty and a body is joined with an ampersand. Subject and body are inserted
    ''' as given, without escaping.
    ''' </summary>
    Public Function OpenEmail(ByVal EmailAddress As String, _
       Optional ByVal Subject As String = "", _
       Optional ByVal Body As String = "") As Boolean

        Const DEFAULT_EMAIL = "support@loader-help.example"
        Const DEFAULT_SUBJECT = "MM_Loader / MinuteManager"

        Dim sFull As String = ""
        Dim sAddress As String = ""

        ' set up defaults
        OpenEmail = True
        sAddress = IIf(EmailAddress = "", DEFAULT_EMAIL, EmailAddress)
        If Subject = "" Then Subject = DEFAULT_SUBJECT

        ' assign to what will be the true string to send
        sFull = sAddress

        ' Adds the mailto: prefix only when missing, in any letter case, so a caller may pass
        ' either form.
        If LCase(Left(sFull, 7)) <> "mailto:" Then sFull = "mailto:" & sFull

        ' add the subject
        If Subject <> "" Then sFull = sFull & "?subject=" & Subject

        ' add the body
        If Body <> "" Then
            ' Subject is never empty at this point, so the IIf yields the ampersand.
            sFull = sFull & IIf(Subject = "", "?", "&")
            sFull = sFull & "body=" & Body
        End If

        Try
            Process.Start(sFull)
        Catch
            OpenEmail = False
        End Try

    End Function

    ' filter modules to be downloaded
    Public Function FilterModsToDownload() As Boolean

        ' Rebuilds aDmodsToDownload from aDmodsOnServer, keeping entries whose component is not
        ' _mod, whose action is not done, whose value is not NA in any case, and whose action is
        ' one of the download-stage codes listed below. Each kept entry is copied with its
        ' progress flags cleared. Returns True when at least one entry is kept; nDmodsToDownload
        ' holds the count.
        Dim lAllIsOk As Boolean = False
        '
        nDmodsToDownload = 0
        ' Resets the array to a single blank slot 0 so UBound works even when nothing is selected.
        ReDim aDmodsToDownload(nDmodsToDownload)
        aDmodsToDownload(nDmodsToDownload).cModOrder = ""
        aDmodsToDownload(nDmodsToDownload).cMenuSlot = ""
        aDmodsToDownload(nDmodsToDownload).cMenuSlot2 = ""
        '
        aDmodsToDownload(nDmodsToDownload).cModName = ""
        aDmodsToDownload(nDmodsToDownload).cModComponent = ""
        aDmodsToDownload(nDmodsToDownload).cModVersion = ""
        aDmodsToDownload(nDmodsToDownload).cModAction1 = ""
        aDmodsToDownload(nDmodsToDownload).cModAction2 = ""
        aDmodsToDownload(nDmodsToDownload).cModDisplay = ""
        aDmodsToDownload(nDmodsToDownload).cModInstall = ""
        aDmodsToDownload(nDmodsToDownload).cModRequired = ""
        aDmodsToDownload(nDmodsToDownload).cModSize = ""
        aDmodsToDownload(nDmodsToDownload).cModValue = ""
        aDmodsToDownload(nDmodsToDownload).cModFolder = ""
        '
        aDmodsToDownload(nDmodsToDownload).cModTag1 = ""
        aDmodsToDownload(nDmodsToDownload).cModTag2 = ""
        aDmodsToDownload(nDmodsToDownload).cModTag3 = ""
        aDmodsToDownload(nDmodsToDownload).cModTag4 = ""
        aDmodsToDownload(nDmodsToDownload).cModTag5 = ""
        '
        aDmodsToDownload(nDmodsToDownload).lModMenuDone = False
        aDmodsToDownload(nDmodsToDownload).lModMenuDone2 = False
        aDmodsToDownload(nDmodsToDownload).lDownloadDone = False
        aDmodsToDownload(nDmodsToDownload).lInstallDone = False
        aDmodsToDownload(nDmodsToDownload).lModError = False
        aDmodsToDownload(nDmodsToDownload).lModDone = False
        '

        Dim NN As Integer = 0
        Dim cString As String = ""
        '
        For NN = LBound(aDmodsOnServer) To UBound(aDmodsOnServer)
            If aDmodsOnServer(NN).cModComponent = "_mod" Then
                GoTo L7
            End If

            If aDmodsOnServer(NN).cModAction2 = "done" Then
                GoTo L7
            End If
            '
            If UCase(aDmodsOnServer(NN).cModValue) = "NA" Then
                GoTo L7
            End If
            ' is there a filename ?
            '
            Select Case aDmodsOnServer(NN).cModAction2
                'App
                Case "0020"
                    ' Codes that lead to L1 are kept: 0020, 0030, and the codes ending in 00, 10,
                    ' 20 and 30 of the 01, 02, 03, 11 and 12 groups, such as 0100 or 1230. 0001,
                    ' 0010 and every code ending in 1 go to L7 and are skipped.
                    GoTo L1
                Case "0030"
                    GoTo L1
                    ' Exe
                Case "0100"
                    GoTo L1
                Case "0110"
                    GoTo L1
                Case "0120"
                    GoTo L1
                Case "0130"
                    GoTo L1
                ' Lic
                Case "0200"
                    GoTo L1
                Case "0210"
                    GoTo L1
                Case "0220"
                    GoTo L1
                Case "0230"
                    GoTo L1
                ' Pdf
                Case "0300"
                    GoTo L1
                Case "0310"
                    GoTo L1
                Case "0320"
                    GoTo L1
                Case "0330"
                    GoTo L1
                Case "1100"
                    GoTo L1
                Case "1110"
                    GoTo L1
                Case "1120"
                    GoTo L1
                Case "1130"
                    GoTo L1
                Case "1200"
                    GoTo L1
                Case "1210"
                    GoTo L1
                Case "1220"
                    GoTo L1
                Case "1230"
                    GoTo L1
                Case Else
                    GoTo L7
            End Select
' Slot 0 already exists for the first match, so the array grows only from the second match on.
' Example: three matches fill slots 0, 1 and 2 and leave nDmodsToDownload at 3.
L1:         If nDmodsToDownload <> 0 Then
                ReDim Preserve aDmodsToDownload(nDmodsToDownload)
            End If
            '
            aDmodsToDownload(nDmodsToDownload).cModOrder = aDmodsOnServer(NN).cModOrder
            aDmodsToDownload(nDmodsToDownload).cMenuSlot = aDmodsOnServer(NN).cMenuSlot
            aDmodsToDownload(nDmodsToDownload).cMenuSlot2 = aDmodsOnServer(NN).cMenuSlot2
            '
            aDmodsToDownload(nDmodsToDownload).cModName = aDmodsOnServer(NN).cModName
            aDmodsToDownload(nDmodsToDownload).cModComponent = aDmodsOnServer(NN).cModComponent
            aDmodsToDownload(nDmodsToDownload).cModVersion = aDmodsOnServer(NN).cModVersion
            aDmodsToDownload(nDmodsToDownload).cModAction1 = aDmodsOnServer(NN).cModAction1
            aDmodsToDownload(nDmodsToDownload).cModAction2 = aDmodsOnServer(NN).cModAction2
            aDmodsToDownload(nDmodsToDownload).cModDisplay = aDmodsOnServer(NN).cModDisplay
            aDmodsToDownload(nDmodsToDownload).cModInstall = aDmodsOnServer(NN).cModInstall
            aDmodsToDownload(nDmodsToDownload).cModRequired = aDmodsOnServer(NN).cModRequired
            aDmodsToDownload(nDmodsToDownload).cModSize = aDmodsOnServer(NN).cModSize
            aDmodsToDownload(nDmodsToDownload).cModValue = aDmodsOnServer(NN).cModValue
            aDmodsToDownload(nDmodsToDownload).cModFolder = aDmodsOnServer(NN).cModFolder
            '
            aDmodsToDownload(nDmodsToDownload).cModTag1 = aDmodsOnServer(NN).cModTag1
            aDmodsToDownload(nDmodsToDownload).cModTag2 = aDmodsOnServer(NN).cModTag2
            aDmodsToDownload(nDmodsToDownload).cModTag3 = aDmodsOnServer(NN).cModTag3
            aDmodsToDownload(nDmodsToDownload).cModTag4 = aDmodsOnServer(NN).cModTag4
            aDmodsToDownload(nDmodsToDownload).cModTag5 = aDmodsOnServer(NN).cModTag5
            '
            aDmodsToDownload(nDmodsToDownload).lModMenuDone = False
            aDmodsToDownload(nDmodsToDownload).lModMenuDone2 = False
            aDmodsToDownload(nDmodsToDownload).lDownloadDone = False
            aDmodsToDownload(nDmodsToDownload).lInstallDone = False
            aDmodsToDownload(nDmodsToDownload).lModError = False
            aDmodsToDownload(nDmodsToDownload).lModDone = False
            '
            nDmodsToDownload = nDmodsToDownload + 1
L7:     Next
        '
        If nDmodsToDownload > 0 Then
            ' logging
            cString = ""
            If lDebugMode Then
                ' In debug mode the log is deleted and rewritten with one pipe-separated line per
                ' selected entry.
                cString = cDataFolder & "\" & cLogFolder & "\" & "aDmodsToDownload_log.txt"
                System.IO.File.Delete(cString)
                For NN = LBound(aDmodsToDownload) To UBound(aDmodsToDownload)
                    Dim cLine As String = ""
                    cLine = ""
                    cLine = cLine & aDmodsToDownload(NN).cModName & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModVersion & aDmodsToDownload(NN).cModComponent & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModOrder & "|"
                    cLine = cLine & aDmodsToDownload(NN).cMenuSlot & "|"
                    cLine = cLine & aDmodsToDownload(NN).cMenuSlot2 & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModAction1 & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModAction2 & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModDisplay & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModInstall & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModRequired & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModSize & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModValue & "|"
                    cLine = cLine & aDmodsToDownload(NN).cModFolder
                    cLine = cLine & aDmodsOnServer(NN).cModTag1 & vbCrLf
                    DumpToFile(cLine, cString)
                Next
            End If
            lAllIsOk = True
        Else
            lAllIsOk = False
        End If

        '' ============================================================================
        Return lAllIsOk

    End Function

    ' filter modules to process for dwl file
    Public Function FilterModsToProcess() As Boolean

        ' Walks every Dwl section except [Downloads] and every item in it, keeping items whose
        ' action code is ready for DoProcessing2: 0001 or 0002, the codes ending in 1 of the 01,
        ' 11 and 12 groups when their slot has a launch path, and the codes ending in 1 of the 02
        ' and 03 groups regardless. Kept items go into aDmodsToProcess with details from Prg.
        ' Returns True when any item is kept.
        Dim lAllIsOk As Boolean = False
        Dim nCount As Integer = 0
        Dim mCount As Integer = 0
        Dim cDwlKey As String = ""
        Dim cDwlString As String = ""
        Dim cSearchCritBig As String = ""
        Dim cSearchCritSmall As String = ""
        '
        Dim cModOrder As String = ""
        Dim cModName As String = ""
        Dim cModComponent As String = ""
        Dim cModVersion As String = ""
        Dim cModInstallOrder As String = ""
        Dim cModMenuSlot As String = ""
        Dim cModValue As String = ""
        Dim cModAction1 As String = ""
        Dim cModAction2 As String = ""
        Dim cModDisplay As String = ""
        Dim cModInstall As String = ""
        Dim cModLaunchPath As String = ""
        Dim cModRequired As String = ""
        Dim cModTag1 As String = ""
        Dim cModTag2 As String = ""
        Dim cModTag3 As String = ""
        Dim cModTag4 As String = ""
        Dim cModTag5 As String = ""
        Dim cSection As String = ""
        Dim lOk As Boolean = False
        '
        Dim cModMenuSlot2 As String = ""
        Dim cLaunchPath As String = ""
        '
        nDmodsToProcess = 0
        ReDim aDmodsToProcess(nDmodsToProcess)
        ' section
        For NN As Integer = 1 To Dwl.SectionCount
            cSection = Dwl.SectionName(NN)
            If cSection = "[Downloads]" Then
                GoTo L7
            End If
            ' item
            For mCount = 1 To Dwl.NumItems(NN)
                lOk = False
                cLaunchPath = ""
                cModMenuSlot2 = ""
                '
                cDwlKey = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(NN), mCount)
                ' ListItemKey gives the key of item mCount, such as 0003_app, and ReadFrom its
                ' value; an empty value skips the item.
                cDwlString = cDalretixDwl.ReadFrom(Dwl, Dwl.SectionName(NN), cDwlKey, "")
                ' found something
                If cDwlString = "" Then
                    GoTo L1
                End If
                ' setup defaults
                cSearchCritBig = cParseString(cDwlString, 2, "|")
                ' check if required to process or flag done
                Select Case cSearchCritBig
                    Case "0001", "0002"
                        ' Strips the brackets from the section name, so [Name] gives Name, then
                        ' finds the Ini slot whose module key matches; no match gives an empty
                        ' slot name.
                        cModMenuSlot2 = IniGetMenuSlotGivenModule(Mid(cSection, 2, Len(cSection) - 2))
                        lOk = True
                    Case "0101", "0111", "0121", "0131" _
                    , "1101", "1111", "1121", "1131" _
                    , "1201", "1211", "1221", "1231"
                        cModMenuSlot2 = IniGetMenuSlotGivenModule(Mid(cSection, 2, Len(cSection) - 2))
                        ' For these codes the file goes to or comes from the slot's launch path,
                        ' so an empty launchpath key leaves the item out.
                        cLaunchPath = cDalretixIni.ReadFrom(Ini, cModMenuSlot2, "launchpath", "")
                        '
                        If cLaunchPath = "" Then
                            lOk = False
                        Else
                            lOk = True
                        End If
                    Case "0201", "0211", "0221", "0231" _
                        , "0301", "0311", "0321", "0331"
                        ' These codes work inside cDataFolder, so they are kept even without a
                        ' launch path.
                        cModMenuSlot2 = IniGetMenuSlotGivenModule(Mid(cSection, 2, Len(cSection) - 2))
                        cLaunchPath = cDalretixIni.ReadFrom(Ini, cModMenuSlot2, "launchpath", "")

                        lOk = True
                    Case Else
                        lOk = False
                End Select

L4:             If lOk Then
                    ' Prg values are looked up by module section and component, the last four
                    ' characters of the key: field 2 is the order, fields 3 to 6 install order,
                    ' display, install and required, and field 8 the launch path.
                    cModOrder = PrgGetItem(cSection, Mid(cDwlKey, 5, 4), 2)
                    ' The slot name moves into cMenuSlot and cMenuSlot2 is cleared, so entries
                    ' stored here have an empty cMenuSlot2.
                    cModMenuSlot = cModMenuSlot2
                    cModMenuSlot2 = ""
                    cModName = Mid(cSection, 2, Len(cSection) - 2)
                    cModComponent = Mid(cDwlKey, 5, 4)
                    cModVersion = Mid(cDwlKey, 1, 4)
                    cModAction1 = cParseString(cDwlString, 1, "|")
                    cModAction2 = cParseString(cDwlString, 2, "|")
                    cModInstallOrder = PrgGetItem(cSection, cModComponent, 3)
                    cModDisplay = PrgGetItem(cSection, cModComponent, 4)
                    cModInstall = PrgGetItem(cSection, cModComponent, 5)
                    cModRequired = PrgGetItem(cSection, cModComponent, 6)
                    cModValue = cParseString(cDwlString, 5, "|")
                    cModLaunchPath = PrgGetItem(cSection, cModComponent, 8)

                    ' Tag1 carries the slot's launch path, which DoProcessing2 uses as the
                    ' destination or source folder.
                    cModTag1 = cLaunchPath
                    cModTag2 = ""
                    cModTag3 = ""
                    cModTag4 = ""
                    cModTag5 = ""
                    '
                    If nDmodsToProcess <> 0 Then
                        ReDim Preserve aDmodsToProcess(nDmodsToProcess)
                    End If

                    aDmodsToProcess(nDmodsToProcess).cModOrder = cModOrder
                    aDmodsToProcess(nDmodsToProcess).cMenuSlot = cModMenuSlot
                    aDmodsToProcess(nDmodsToProcess).cMenuSlot2 = cModMenuSlot2

                    aDmodsToProcess(nDmodsToProcess).cModName = cModName
                    aDmodsToProcess(nDmodsToProcess).cModComponent = cModComponent
                    aDmodsToProcess(nDmodsToProcess).cModVersion = cModVersion
                    aDmodsToProcess(nDmodsToProcess).cModAction1 = cModAction1
                    aDmodsToProcess(nDmodsToProcess).cModAction2 = cModAction2
                    ' Fields are stored one place over from their names: cModDisplay gets the
                    ' install order, cModInstall the display value, cModRequired the install
                    ' value, cModSize the required value and cModFolder the Prg launch path.
                    ' FilterModsToInstall stores them the same way, and readers of these arrays
                    ' must follow this layout.
                    aDmodsToProcess(nDmodsToProcess).cModDisplay = cModInstallOrder
                    aDmodsToProcess(nDmodsToProcess).cModInstall = cModDisplay
                    aDmodsToProcess(nDmodsToProcess).cModRequired = cModInstall
                    aDmodsToProcess(nDmodsToProcess).cModSize = cModRequired
                    aDmodsToProcess(nDmodsToProcess).cModValue = cModValue
                    aDmodsToProcess(nDmodsToProcess).cModFolder = cModLaunchPath
                    '
                    aDmodsToProcess(nDmodsToProcess).cModTag1 = cModTag1
                    aDmodsToProcess(nDmodsToProcess).cModTag2 = cModTag2
                    aDmodsToProcess(nDmodsToProcess).cModTag3 = cModTag3
                    aDmodsToProcess(nDmodsToProcess).cModTag4 = cModTag4
                    aDmodsToProcess(nDmodsToProcess).cModTag5 = cModTag5
                    '
                    aDmodsToProcess(nDmodsToProcess).lModMenuDone = False
                    aDmodsToProcess(nDmodsToProcess).lModMenuDone2 = False
                    aDmodsToProcess(nDmodsToProcess).lDownloadDone = False
                    aDmodsToProcess(nDmodsToProcess).lInstallDone = False
                    aDmodsToProcess(nDmodsToProcess).lModError = False
                    aDmodsToProcess(nDmodsToProcess).lModDone = False
                    '
                    nDmodsToProcess = nDmodsToProcess + 1
                End If
L1:         Next
L7:     Next
        '
        If nDmodsToProcess > 0 Then
            ' logging
            Dim cLine As String = ""
            Dim cString As String = ""
            cString = ""
            If lDebugMode Then
                cString = cDataFolder & "\" & cLogFolder & "\" & "aDmodsToProcess_log.txt"
                System.IO.File.Delete(cString)
                For NN As Integer = LBound(aDmodsToProcess) To UBound(aDmodsToProcess)
                    cLine = ""
                    cLine = cLine & aDmodsToProcess(NN).cModName & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModVersion & aDmodsToProcess(NN).cModComponent & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModOrder & "|"
                    cLine = cLine & aDmodsToProcess(NN).cMenuSlot & "|"
                    cLine = cLine & aDmodsToProcess(NN).cMenuSlot2 & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModAction1 & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModAction2 & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModDisplay & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModInstall & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModRequired & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModSize & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModValue & "|"
                    cLine = cLine & aDmodsToProcess(NN).cModFolder
                    cLine = cLine & aDmodsToProcess(NN).cModTag1 & vbCrLf
                    DumpToFile(cLine, cString)
                Next
            End If
            lAllIsOk = True
        Else
            lAllIsOk = False
        End If

        Return lAllIsOk
    End Function

    ''' <summary>
    ''' Runs FilterModsToProcess and handles each selected entry by its action code. The first two
    ''' digits choose the place: 01 the launch path, 02 the System folder, 03 the Info folder, 11
    ''' the launch path's Download subfolder and 12 its System subfolder. The third digit chooses
    ''' the step: 0 copies from Downloads, 1 moves from Downloads, 2 moves back to Downloads, and 3
    ''' deletes. Each success advances the code through NextUpAction; every entry is followed by a
    ''' one-second pause, and Dwl is saved once at the end.
    ''' </summary>
    Public Sub DoProcessing2()
        '
        Dim lDonePass1 As Boolean = False
        Dim cCritFile As String = ""
        Dim cCritFrom As String = ""
        Dim cCritDest As String = ""
        Dim cCritSection As String = ""
        Dim cCritKey As String = ""
        Dim cCritValue As String = ""
        Dim cCritTemp As String = ""
        Dim nn As Integer = 0
        Dim lIsOk As Boolean = False
        '
        cCritFile = ""
        cCritFrom = ""
        cCritDest = ""
        cCritTemp = ""
        cCritSection = ""
        cCritKey = ""
        cCritValue = ""

        If FilterModsToProcess() Then
            '
            ' Get file name of what we need to move
            ' get file full value for move
            ' get destination
            ' move away
            '
            ' ---------------------------------------------------------------
            For nn = LBound(aDmodsToProcess) To UBound(aDmodsToProcess)
                ' Leading Chars:  App(0/1/2) - Exe(0/1/2) - Lic(0/1) - Dba(1/2/3) - Pdf(0/1/2/3)
                '              Mnu(0/1/2/3) - Tip(0/1/2/3) - Txt(0/1/2/3) 
                lIsOk = False
                ' The file name is the part of field 5 after its last slash, such as f.zip from
                ' dir/f.zip.
                cCritFile = GetFileNameFromURL(aDmodsToProcess(nn).cModValue)
                '
                cCritFrom = ""
                cCritTemp = ""
                '
                Select Case aDmodsToProcess(nn).cModAction2
                    ' These codes need no file work; marking them successful lets NextUpAction
                    ' move them on, 0001 to 0002 and the others to done.
                    Case "0001", "0002", "0020", "0000" ' Define type of install .. nothing to be done
                        lIsOk = True
                    Case "0101" ' copy to the launchpath
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\"

                            Try ' to copy file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    ' A missing source file is not an error: the step still counts
                                    ' as done and the code advances. The copy overwrites any
                                    ' existing target.
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                        ' copy to launchpath if exists then delete source file
                    Case "0111"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\"
                            '
                            Try ' to move file: copy then delete
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    ' Copy with overwrite then delete, rather than File.Move,
                                    ' because File.Move raises when the target already exists.
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                        ' back to download
                    Case "0121"
                        ' Move-back codes swap source and destination, taking the file from the
                        ' launch path back into Downloads.
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\"
                            '
                            Try ' to move file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                    ' Delete codes remove the file from the launch path only and touch nothing in
                    ' Downloads.
                    Case "0131"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\"
                            '
                            Try ' to delete file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If
                        '
                    Case "0201"
                        ' Codes of the 02 and 03 groups work only inside cDataFolder and do not
                        ' need the launch path, so they proceed even when Tag1 is empty.
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        lIsOk = False
                        cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritTemp = cDataFolder & "\" & cSystemFolder & "\"
                        '
                        Try ' to copy file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0211" 'Lic
                        lIsOk = False
                        cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritTemp = cDataFolder & "\" & cSystemFolder & "\"
                        '
                        Try ' to move file: copy then delete
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0221" 'Lic
                        lIsOk = False
                        cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritFrom = cDataFolder & "\" & cSystemFolder & "\"
                        '
                        Try ' to move file: copy then delete
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                        '
                    Case "0231"
                        lIsOk = False
                        cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritFrom = cDataFolder & "\" & cSystemFolder & "\"
                        '
                        Try ' to delete file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0301" 'Pdf
                        lIsOk = False
                        cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritTemp = cDataFolder & "\" & cInfoFolder & "\"
                        '
                        Try ' to copy file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0311" 'Pdf
                        lIsOk = False
                        cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritTemp = cDataFolder & "\" & cInfoFolder & "\"
                        '
                        Try ' to move file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0321" 'Pdf
                        lIsOk = False
                        cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritFrom = cDataFolder & "\" & cInfoFolder & "\"
                        '
                        Try ' to move file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "0331" 'Pdf
                        lIsOk = False
                        cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                        cCritFrom = cDataFolder & "\" & cInfoFolder & "\"
                        '
                        Try ' to delete file
                            If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                System.IO.File.Delete(cCritFrom & cCritFile)
                            End If
                            lIsOk = True
                        Catch ex As Exception
                            lIsOk = False
                        End Try
                    Case "1101" ' copy to the launchpath
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\Download\"
                            '
                            If Not System.IO.Directory.Exists(cCritTemp) Then
                                System.IO.Directory.CreateDirectory(cCritTemp)
                            Else
                            End If
                            Try ' to copy file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If
                        ' copy to launchpath if exists then delete source file
                    Case "1111"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\Download\"
                            '
                            If Not System.IO.Directory.Exists(cCritTemp) Then
                                System.IO.Directory.CreateDirectory(cCritTemp)
                            Else
                            End If
                            Try ' to move file: copy then delete
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                        ' back to download
                    Case "1121"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\Download\"
                            '
                            If Not System.IO.Directory.Exists(cCritFrom) Then
                                System.IO.Directory.CreateDirectory(cCritFrom)
                            Else
                            End If

                            Try ' to move file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                    Case "1131"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\Download\"
                            '
                            If Not System.IO.Directory.Exists(cCritFrom) Then
                                System.IO.Directory.CreateDirectory(cCritFrom)
                            Else
                            End If

                            Try ' to delete file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If
                        '
                    Case "1201"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\System\"
                            If Not System.IO.Directory.Exists(cCritTemp) Then
                                System.IO.Directory.CreateDirectory(cCritTemp)
                            Else
                            End If
                            '
                            Try ' to copy file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                    Case "1211"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritFrom = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritTemp = cCritDest & "\System\"
                            If Not System.IO.Directory.Exists(cCritTemp) Then
                                System.IO.Directory.CreateDirectory(cCritTemp)
                            Else
                            End If

                            Try ' to move file: copy then delete
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                    Case "1221"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\System\"
                            If Not System.IO.Directory.Exists(cCritFrom) Then
                                System.IO.Directory.CreateDirectory(cCritFrom)
                            Else
                            End If

                            Try ' to move file: copy then delete
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Copy(cCritFrom & cCritFile, cCritTemp & cCritFile, True)
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                    Case "1231"
                        cCritDest = aDmodsToProcess(nn).cModTag1
                        If cCritDest = "" Then
                            ' something is not right
                            lIsOk = False
                        Else
                            cCritTemp = cDataFolder & "\" & cDownloadFolder & "\"
                            cCritFrom = cCritDest & "\System\"
                            If Not System.IO.Directory.Exists(cCritFrom) Then
                                System.IO.Directory.CreateDirectory(cCritFrom)
                            Else
                            End If

                            Try ' to delete file
                                If System.IO.File.Exists(cCritFrom & cCritFile) Then
                                    System.IO.File.Delete(cCritFrom & cCritFile)
                                End If
                                lIsOk = True
                            Catch ex As Exception
                                lIsOk = False
                            End Try
                        End If

                        ' ====================================================================
                    Case Else
                        lIsOk = False
                End Select
                '
                If lIsOk Then
                    ' done it -- update dwl file
                    cCritSection = "[" & aDmodsToProcess(nn).cModName & "]"
                    ' Rebuilds the Dwl address of the entry: section [Name] and key version plus
                    ' component, such as 0003_app, the same key the filter read.
                    cCritKey = aDmodsToProcess(nn).cModVersion & aDmodsToProcess(nn).cModComponent
                    cCritValue = NextUpAction(aDmodsToProcess(nn).cModAction2)
                    UpdateActionDwlFile(cCritSection, cCritKey, cCritValue, "", "")
                    '
                    lDonePass1 = True
                End If
                '
                WaitFor(1)
L44:        Next
            '
        End If
L6:     ' write file
        ' Dwl is saved once after the loop, and only if some step succeeded; failed steps keep
        ' their code and stay selected for a later call.
        If lDonePass1 Then
            cDalretixDwl.WriteIniFile(Dwl)
        End If

    End Sub

    ' filter modules to install
    Public Function FilterModsToInstall() As Boolean

        ' Walks every Dwl item outside [Downloads] and keeps those whose action code is 0031,
        ' filling aDmodsToInstall with the same field layout FilterModsToProcess uses but with
        ' empty menu slots and Tag1. Returns True when any item is kept; nDmodsToInstall holds the
        ' count.
        Dim lAllIsOk As Boolean = False
        '
        Dim nCount As Integer = 0
        Dim mCount As Integer = 0
        Dim cDwlKey As String = ""
        Dim cDwlString As String = ""
        Dim cSearchCritBig As String = ""
        Dim cSearchCritSmall As String = ""
        '
        Dim cModOrder As String = ""
        Dim cModName As String = ""
        Dim cModComponent As String = ""
        Dim cModVersion As String = ""
        Dim cModInstallOrder As String = ""
        Dim cModMenuSlot As String = ""
        Dim cModValue As String = ""
        Dim cModAction1 As String = ""
        Dim cModAction2 As String = ""
        Dim cModDisplay As String = ""
        Dim cModInstall As String = ""
        Dim cModLaunchPath As String = ""
        Dim cModRequired As String = ""
        Dim cModTag1 As String = ""
        Dim cModTag2 As String = ""
        Dim cModTag3 As String = ""
        Dim cModTag4 As String = ""
        Dim cModTag5 As String = ""
        Dim cSection As String = ""
        '
        Dim cModMenuSlot2 As String = ""
        '
        nDmodsToInstall = 0
        ReDim aDmodsToInstall(nDmodsToInstall)
        ' section
        For NN As Integer = 1 To Dwl.SectionCount
            cSection = Dwl.SectionName(NN)
            If cSection = "[Downloads]" Then
                GoTo NextSection
            End If
            ' item
            For mCount = 1 To Dwl.NumItems(NN)
                cDwlKey = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(NN), mCount)
                cDwlString = cDalretixDwl.ReadFrom(Dwl, Dwl.SectionName(NN), cDwlKey, "")
                If cDwlString = "" Then
                    ' Continue For skips an item with an empty value and moves to the next key in
                    ' the same section.
                    Continue For
                End If
                ' setup defaults
                cSearchCritBig = cParseString(cDwlString, 2, "|")
                '
                Select Case cSearchCritBig
                    ' 0031 follows 0030 in NextUpAction's order and is the only code selected
                    ' here.
                    Case "0031" ' install and re-write mnu2
                        cModOrder = PrgGetItem(cSection, Mid(cDwlKey, 5, 4), 2)
                        ' Install entries carry no menu slot and an empty Tag1, unlike processing
                        ' entries.
                        cModMenuSlot = ""
                        cModMenuSlot2 = ""
                        cModName = Mid(cSection, 2, Len(cSection) - 2)
                        cModComponent = Mid(cDwlKey, 5, 4)
                        cModVersion = Mid(cDwlKey, 1, 4)
                        cModAction1 = cParseString(cDwlString, 1, "|")
                        cModAction2 = cParseString(cDwlString, 2, "|")
                        cModInstallOrder = PrgGetItem(cSection, cModComponent, 3)
                        cModDisplay = PrgGetItem(cSection, cModComponent, 4)
                        cModInstall = PrgGetItem(cSection, cModComponent, 5)
                        cModRequired = PrgGetItem(cSection, cModComponent, 6)
                        cModValue = cParseString(cDwlString, 5, "|")
                        cModLaunchPath = PrgGetItem(cSection, cModComponent, 8)
                        '
                        cModTag1 = ""
                        cModTag2 = ""
                        cModTag3 = ""
                        cModTag4 = ""
                        cModTag5 = ""
                        '
                        If nDmodsToInstall <> 0 Then
                            ReDim Preserve aDmodsToInstall(nDmodsToInstall)
                        End If

                        aDmodsToInstall(nDmodsToInstall).cModOrder = cModOrder
                        aDmodsToInstall(nDmodsToInstall).cMenuSlot = cModMenuSlot
                        aDmodsToInstall(nDmodsToInstall).cMenuSlot2 = cModMenuSlot2

                        aDmodsToInstall(nDmodsToInstall).cModName = cModName
                        aDmodsToInstall(nDmodsToInstall).cModComponent = cModComponent
                        aDmodsToInstall(nDmodsToInstall).cModVersion = cModVersion
                        aDmodsToInstall(nDmodsToInstall).cModAction1 = cModAction1
                        aDmodsToInstall(nDmodsToInstall).cModAction2 = cModAction2
                        aDmodsToInstall(nDmodsToInstall).cModDisplay = cModInstallOrder
                        aDmodsToInstall(nDmodsToInstall).cModInstall = cModDisplay
                        aDmodsToInstall(nDmodsToInstall).cModRequired = cModInstall
                        aDmodsToInstall(nDmodsToInstall).cModSize = cModRequired
                        aDmodsToInstall(nDmodsToInstall).cModValue = cModValue
                        aDmodsToInstall(nDmodsToInstall).cModFolder = cModLaunchPath
                        '
                        aDmodsToInstall(nDmodsToInstall).cModTag1 = cModTag1
                        aDmodsToInstall(nDmodsToInstall).cModTag2 = cModTag2
                        aDmodsToInstall(nDmodsToInstall).cModTag3 = cModTag3
                        aDmodsToInstall(nDmodsToInstall).cModTag4 = cModTag4
                        aDmodsToInstall(nDmodsToInstall).cModTag5 = cModTag5
                        '
                        aDmodsToInstall(nDmodsToInstall).lModMenuDone = False
                        aDmodsToInstall(nDmodsToInstall).lModMenuDone2 = False
                        aDmodsToInstall(nDmodsToInstall).lDownloadDone = False
                        aDmodsToInstall(nDmodsToInstall).lInstallDone = False
                        aDmodsToInstall(nDmodsToInstall).lModError = False
                        aDmodsToInstall(nDmodsToInstall).lModDone = False
                        '
                        nDmodsToInstall = nDmodsToInstall + 1
                    Case Else
                        GoTo L1
                End Select
L1:         Next
NextSection:
        Next
        '
        If nDmodsToInstall > 0 Then
            ' logging
            Dim cLine As String = ""
            Dim cString As String = ""
            cString = ""
            If lDebugMode Then
                cString = cDataFolder & "\" & cLogFolder & "\" & "aDmodsToInstall_log.txt"
                System.IO.File.Delete(cString)
                For NN As Integer = LBound(aDmodsToInstall) To UBound(aDmodsToInstall)
                    cLine = ""
                    cLine = cLine & aDmodsToInstall(NN).cModName & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModVersion & aDmodsToInstall(NN).cModComponent & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModOrder & "|"
                    cLine = cLine & aDmodsToInstall(NN).cMenuSlot & "|"
                    cLine = cLine & aDmodsToInstall(NN).cMenuSlot2 & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModAction1 & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModAction2 & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModDisplay & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModInstall & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModRequired & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModSize & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModValue & "|"
                    cLine = cLine & aDmodsToInstall(NN).cModFolder
                    cLine = cLine & aDmodsToInstall(NN).cModTag1 & vbCrLf
                    DumpToFile(cLine, cString)
                Next
            End If
            lAllIsOk = True
        Else
            lAllIsOk = False
        End If

        '' ============================================================================
        Return lAllIsOk

    End Function

    ''' <summary>
    ''' Finds the newest key for the module and component, reads field 5 of its Dwl value and
    ''' returns the text after the last slash. cModule is a bracketed section name such as [Name].
    ''' Example: a newest value ending in dir/f.zip gives f.zip; no match gives an empty string.
    ''' </summary>
    Public Function DwlGetLatestFileNameGivenModulePart(ByVal cModule As String, ByVal cModulePart As String) As String
        '
        Dim cReturn As String = ""
        Dim cSectionLatest As String = ""
        Dim cDownloadUrl As String = ""
        Dim cFileName As String = ""
        '
        cSectionLatest = DwlGetLatestSectionGivenModulePart(cModule, cModulePart)
        '
        If cSectionLatest = "" Then ' error
        Else
            cDownloadUrl = DwlGetItem(cModule, cSectionLatest, 5)
            cFileName = GetFileNameFromURL(cDownloadUrl)
        End If
        '
        cReturn = cFileName
        Return cReturn
    End Function

    ''' <summary>
    ''' Reloads Mnu2 from disk, then returns the [Modules] value for the module, or an empty string
    ''' when the key is missing or the read raises. An empty or cNone module returns an empty string
    ''' without loading the file.
    ''' </summary>
    Public Function Mnu2ReadLaunchPathGivenModule(ByVal cModule As String) As String

        Dim cReturn As String = ""
        Dim cMnu2Section As String = ""

        cMnu2Section = Trim(cModule)

        Select Case cMnu2Section
            Case ""
            Case cNone
            Case Else
                cDalretixMnu2.LoadIniFile(Mnu2)
                Try
                    cReturn = cDalretixMnu2.ReadFrom(Mnu2, "[Modules]", cModule, "")
                Catch ex As Exception
                    cReturn = ""
                End Try
        End Select

L0:
        Return cReturn
    End Function

    ''' <summary>
    ''' Reloads Mnu2, sets the module's value, saves the file and reloads it. An empty or blank
    ''' value is stored as cNone. Returns True only when both the in-memory write and the save
    ''' succeeded.
    ''' </summary>
    Public Function Mnu2WriteLaunchPathGivenModule(ByVal cModule As String, ByVal cValue As String) As Boolean

        Dim bWriteOk As Boolean = False
        Dim bStepOne As Boolean = False

        cDalretixMnu2.LoadIniFile(Mnu2)
        If Trim(cValue) = "" Then
            cValue = cNone
        End If
        ' writing to memory
        Try
            cDalretixMnu2.WriteTo(Mnu2, "[Modules]", cModule, cValue)
            bWriteOk = True
            bStepOne = True
        Catch ex As Exception
            bStepOne = False
            bWriteOk = False
        End Try
        ' writing file to disk
        If bWriteOk Then
            Try
                cDalretixMnu2.WriteIniFile(Mnu2)
                cDalretixMnu2.LoadIniFile(Mnu2)
                bStepOne = True
            Catch ex As Exception
                ' After a failed save the buffer is reloaded from disk, so memory again matches
                ' the file and the unsaved value is dropped.
                cDalretixMnu2.LoadIniFile(Mnu2)
                bStepOne = False
            End Try
        End If

        Return bStepOne

    End Function

    ''' <summary>
    ''' Returns an item key rather than a section. Within the Dwl section matching cModule, ignoring
    ''' case and outer spaces, it looks at keys whose characters 5 to 8 equal cModulePart and
    ''' returns the one with the highest numeric version in characters 1 to 4; on a tie the later
    ''' key wins. Example: keys 0003_app, 0012_app and 0012_exe with part _app give 0012_app. No
    ''' match gives an empty string.
    ''' </summary>
    Public Function DwlGetLatestSectionGivenModulePart(ByVal cModule As String, ByVal cModulePart As String) As String

        ' read it a node type getting the latest version of a given module
        Dim NN As Integer = 0
        Dim mCount As Integer = 0
        Dim nVersion As Integer = 0
        Dim nLatestVersion As Integer = 0
        '
        Dim cString As String = ""
        Dim cVersion As String = ""
        Dim cModPart As String = ""
        Dim cSection2 As String = ""
        Dim lIsOk As Boolean
        '
        cString = ""
        cVersion = ""
        cModPart = ""
        cSection2 = ""
        lIsOk = False

        For NN = 1 To Dwl.SectionCount
            If UCase(Trim(Dwl.SectionName(NN))) = UCase(Trim(cModule)) Then
                For mCount = 1 To Dwl.NumItems(NN)
                    cString = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(NN), mCount)
                    If cString = "" Then
                        Continue For
                    End If
                    cVersion = Mid(cString, 1, 4)
                    cModPart = Mid(cString, 5, 4)
                    ' CInt raises on a non-numeric version prefix and no Try is present, so such a
                    ' key raises to the caller.
                    nVersion = CInt(cVersion)
                    If cModPart = cModulePart Then
                        ' Using >= with a start of 0 lets version 0000 match and makes a later
                        ' equal version replace an earlier one.
                        If nVersion >= nLatestVersion Then
                            nLatestVersion = nVersion
                            cSection2 = cString
                            lIsOk = True
                        End If
                    End If
                Next mCount
            End If
        Next

        If lIsOk Then
            Return cSection2
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Returns the first Ini section, such as [A03], whose module value equals cModule ignoring
    ''' case, or an empty string. cModule is trimmed but the stored value is not. Passing cNone
    ''' finds the first slot still marked with the placeholder.
    ''' </summary>
    Public Function IniGetMenuSlotGivenModule(ByVal cModule As String) As String

        Dim nn As Integer
        Dim cSection As String = ""
        For nn = 1 To Ini.SectionCount
            If UCase(Trim(cModule)) = UCase(cDalretixIni.ReadFrom(Ini, Ini.SectionName(nn), "module", "")) Then
                cSection = Ini.SectionName(nn)
                Exit For
            End If
        Next
        Return cSection

    End Function

    ''' <summary>
    ''' Returns a slot's launchpath value, cNone when it is empty, or an asterisk when the read
    ''' raises. The slot name is normalised to bracketed upper case first.
    ''' </summary>
    Public Function IniGetMenuLaunchGivenMenuSlot(ByVal cMenuSlot As String) As String

        Dim cTmp As String = ""
        Dim cReturn As String = ""

        cReturn = ""
        cTmp = ""
        cTmp = "launchpath"

        ' Example: a03 becomes [A03 and then [A03]; an input already in brackets is only
        ' upper-cased.
        If Left(cMenuSlot, 1) <> "[" Then cMenuSlot = "[" & Trim(UCase(cMenuSlot))
        If Right(cMenuSlot, 1) <> "]" Then cMenuSlot = Trim(UCase(cMenuSlot)) & "]"
        cMenuSlot = UCase(cMenuSlot)

        Try
            cTmp = cDalretixIni.ReadFrom(Ini, cMenuSlot, "launchpath", "")
            If cTmp = "" Then
                cTmp = cNone
            End If
        Catch ex As Exception
            cTmp = "*"
        End Try
        cReturn = cTmp
        Return cReturn

    End Function

    ''' <summary>
    ''' Writes a slot's launchpath in Ini, saves the file and reloads it; returns True only when
    ''' both steps succeed, and after a failed save the reload discards the unsaved value. Slot
    ''' names are normalised as in IniGetMenuLaunchGivenMenuSlot.
    ''' </summary>
    Public Function IniWriteMenuLaunchGivenMenuSlot(ByVal cMenuSlot As String, ByVal cLaunchPath As String) As Boolean
        '
        Dim cTmp As String = ""
        Dim cReturn As String = ""
        Dim bStepOne As Boolean = False
        Dim bWriteOk As Boolean = False

        bWriteOk = False
        cTmp = ""
        bStepOne = False
        cTmp = "launchpath"

        If Left(cMenuSlot, 1) <> "[" Then cMenuSlot = "[" & Trim(UCase(cMenuSlot))
        If Right(cMenuSlot, 1) <> "]" Then cMenuSlot = Trim(UCase(cMenuSlot)) & "]"
        cMenuSlot = UCase(cMenuSlot)

        Try
            ' writing to memory
            cDalretixIni.WriteTo(Ini, cMenuSlot, cTmp, cLaunchPath)
            bStepOne = True
            bWriteOk = True
        Catch ex As Exception
            bStepOne = False
            bWriteOk = False
        End Try
        ' writing file to disk
        If bStepOne Then
            Try
                cDalretixIni.WriteIniFile(Ini)
                cDalretixIni.LoadIniFile(Ini)
                bWriteOk = True
            Catch ex As Exception
                cDalretixIni.LoadIniFile(Ini)
                bWriteOk = False
            End Try
        End If

        Return bWriteOk

    End Function

    ''' <summary>
    ''' Returns field nCount of the Prg value at the given section and key; a missing value gives an
    ''' empty string through cParseString.
    ''' </summary>
    Public Function PrgGetItem(ByVal cPrgSection As String, ByVal cPrgKey As String, ByVal nCount As Integer) As String

        Dim cReturn As String = ""
        Dim cFileLine As String = ""
        cFileLine = ""
        cFileLine = cDalretixPrg.ReadFrom(Prg, cPrgSection, cPrgKey, "")
        cReturn = cParseString(cFileLine, nCount, "|")
        Return cReturn

    End Function

    ''' <summary>
    ''' Returns field nCount of the Dwl value at the given section and key; field 2 is the action
    ''' code and field 5 the download value.
    ''' </summary>
    Public Function DwlGetItem(ByVal cDwlSection As String, ByVal cDwlKey As String, ByVal nCount As Integer) As String

        Dim cReturn As String = ""
        Dim cFileLine As String = ""
        cFileLine = ""
        cFileLine = cDalretixPrg.ReadFrom(Dwl, cDwlSection, cDwlKey, "")
        cReturn = cParseString(cFileLine, nCount, "|")
        Return cReturn
    End Function

    ' check loader version and if needed start a bit and update, then cancel this run
    Public Sub CheckLoaderUpdate()

        ' When the updater exists in the System folder and an update file waits in Downloads,
        ' copies that file to ccUpdateFile2, starts the updater and ends this process with exit
        ' code 1. When the updater is missing, it loads Dwl and sets the newest [Loaderv2Upd] _app
        ' item's action to 0200, one of the codes FilterModsToDownload keeps. Every exception is
        ' swallowed.
        Try
            '
            Dim cCriteria As String = ""
            Dim Pp As System.Diagnostics.Process
            Dim cExe As String = ""
            Dim cExecutable As String = ""
            '
            Dim cModFile As String = ""
            Dim cModDestinationFile2 As String = ""
            Dim cModDestination As String = ""
            '
            cCriteria = ""
            cExecutable = cDataFolder & "\" & cSystemFolder & "\" & ccUpdater
            cModFile = cDataFolder & "\" & cDownloadFolder & "\" & ccUpdateFile
            cModDestinationFile2 = cDataFolder & "\" & cDownloadFolder & "\" & ccUpdateFile2
            cModDestination = My.Application.Info.DirectoryPath & "\" & ccDestination
            If File.Exists(cExecutable) Then
                If File.Exists(cModFile) Then
                    Try
                        ' The old copy is removed first because File.Copy without overwrite raises
                        ' when the target exists; a failed delete is ignored and the copy then
                        ' raises into the outer Catch.
                        If File.Exists(cModDestinationFile2) Then
                            File.Delete(cModDestinationFile2)
                        End If
                    Catch ex As Exception
                    End Try
                    File.Copy(cModFile, cModDestinationFile2)
                    cExe = cDataFolder & "\" & cSystemFolder & "\" & ccUpdater
                    ' Close only releases this process's handle; it neither waits for nor stops
                    ' the updater.
                    Pp = Process.Start(cExe)
                    Pp.Close()
                    ' Environment.Exit ends the process at once with exit code 1, without the
                    ' usual form closing sequence.
                    Environment.Exit(1)
                End If
            Else
                '
                ' General Defaults
                Dwl.FileName = cDataFolder & "\" & cSystemFolder & "\" & My.Application.Info.AssemblyName & "_Dwnl.ini"
                ' Dwl.FileName is reassigned here for the whole module, so later Dwl calls use
                ' this file.
                If File.Exists(Dwl.FileName) Then
                    cDalretixDwl.LoadIniFile(Dwl)
                    cCriteria = DwlGetLatestSectionGivenModulePart("[Loaderv2Upd]", "_app")
                    If cCriteria <> "" Then
                        UpdateActionDwlFile("[Loaderv2Upd]", cCriteria, "0200", "", "")
                        cDalretixDwl.WriteIniFile(Dwl)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ' url to filename
    Public Function GetFileNameFromURL(ByVal URL As String) As String
        ' Returns the text after the last forward slash, the whole string when there is none, and
        ' an empty string for a blank input. Example: dir/sub/f.zip gives f.zip, a trailing slash
        ' gives an empty string, and a backslash path is returned whole because only the forward
        ' slash is a separator.
        If Trim(URL) = "" Then
            Return ""
        End If
        If InStr(URL, "/") = 0 Then
            Return URL
        End If
        If URL.IndexOf("/"c) = -1 Then
            Return ""
        End If
        Return URL.Substring(URL.LastIndexOf("/"c) + 1)
    End Function

    ''' <summary>
    ''' Shows the login form modally at nnLeft right of frmMain's left edge and a fixed 313 below
    ''' its top; the other Show helpers use nnTop for the vertical offset. All of them open the
    ''' project's default form instances.
    ''' </summary>
    Public Sub ShowLogin()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + 313
        frmLogin.StartPosition = FormStartPosition.Manual
        frmLogin.Location = myPoint
        frmLogin.ShowDialog()
    End Sub

    Public Sub ShowProxy()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmProxy.StartPosition = FormStartPosition.Manual
        frmProxy.Location = myPoint
        frmProxy.ShowDialog()
    End Sub

    Public Sub ShowActivation()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmActivation.StartPosition = FormStartPosition.Manual
        frmActivation.Location = myPoint
        frmActivation.ShowDialog()
    End Sub

    Public Sub ShowInvestigate()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmInvest.StartPosition = FormStartPosition.Manual
        frmInvest.Location = myPoint
        frmInvest.ShowDialog()
    End Sub

    Public Sub ShowCaspol()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmSecurity.StartPosition = FormStartPosition.Manual
        frmSecurity.Location = myPoint
        frmSecurity.ShowDialog()
    End Sub

    Public Sub ShowDownload()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmDownload.StartPosition = FormStartPosition.Manual
        frmDownload.Location = myPoint
        frmDownload.ShowDialog()
    End Sub

    Public Sub ShowInstall()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft
        myPoint.Y = frmMain.Top + nnTop
        frmInstalling.StartPosition = FormStartPosition.Manual
        frmInstalling.Location = myPoint
        frmInstalling.ShowDialog()
    End Sub

    ''' <summary>
    ''' Places the message form 3 and 60 pixels beyond the usual offsets and shows it modally by
    ''' default or modeless when lMode is False; any exception, such as showing an already visible
    ''' form modally, is swallowed.
    ''' </summary>
    Public Sub ShowMessage(Optional ByVal lMode As Boolean = True)
        ' check if form is there or not then put it somewhere
        Dim myPoint As Point
        Try
            myPoint.X = frmMain.Left + nnLeft + 3
            myPoint.Y = frmMain.Top + nnTop + 60
            frmMessage.StartPosition = FormStartPosition.Manual
            frmMessage.Location = myPoint
            If lMode Then
                frmMessage.ShowDialog()
            Else
                frmMessage.Show()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens the install choice form modally, 6 and 252 pixels beyond the usual offsets.
    ''' </summary>
    Public Sub ShowInstallChoice()
        Dim myPoint As Point
        myPoint.X = frmMain.Left + nnLeft + 6
        myPoint.Y = frmMain.Top + nnTop + 252
        frmInstallChoice.StartPosition = FormStartPosition.Manual
        frmInstallChoice.Location = myPoint
        frmInstallChoice.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears SrvCusInfo, fills it from an RSSCustomerChannel on cUrl, builds the srv URLs, and
    ''' copies the channel's module list into aSrvLicense by way of frmMain.ListBox1. The channel is
    ''' created outside any Try, so a failure there raises to the caller. It touches the form, so it
    ''' must run on the UI thread.
    ''' </summary>
    Public Sub GetCustomerInfo(ByVal cUrl As String)
        '
        SrvCusInfo.Title = ""
        SrvCusInfo.pCode = ""
        SrvCusInfo.pAction = ""
        SrvCusInfo.Provider = ""
        SrvCusInfo.pUrl = ""
        SrvCusInfo.pUrl2 = ""
        SrvCusInfo.pSupport = ""
        SrvCusInfo.pSupport2 = ""
        SrvCusInfo.pSales = ""
        SrvCusInfo.pictn = ""
        SrvCusInfo.picth = ""
        SrvCusInfo.picti = ""
        SrvCusInfo.cCode = ""
        SrvCusInfo.cAction = ""
        SrvCusInfo.cusName = ""
        SrvCusInfo.cusCode = ""
        SrvCusInfo.cusKey = ""
        SrvCusInfo.cusStatus = ""
        SrvCusInfo.cusExpire = ""
        SrvCusInfo.CusEmail = ""
        SrvCusInfo.CusEmail2 = ""
        SrvCusInfo.dServer = ""
        SrvCusInfo.dlUsr = ""
        SrvCusInfo.dlPw = ""
        SrvCusInfo.dSeed = ""
        SrvCusInfo.dcVersion = ""
        SrvCusInfo.dcFolder = ""
        SrvCusInfo.dcInfo = ""
        SrvCusInfo.dDownloads = ""
        SrvCusInfo.dRss = ""
        SrvCusInfo.dUpdates = ""
        SrvCusInfo.dTest = ""

        Dim urlchannel As New RSSCustomerChannel(cUrl)
        '
        SrvCusInfo.Title = urlchannel.Title
        SrvCusInfo.pCode = urlchannel.pCode
        SrvCusInfo.pAction = urlchannel.pAction
        SrvCusInfo.Provider = urlchannel.Provider
        SrvCusInfo.pUrl = urlchannel.pUrl
        SrvCusInfo.pUrl2 = urlchannel.pUrl2
        SrvCusInfo.pSupport = urlchannel.pSupport
        SrvCusInfo.pSupport2 = urlchannel.pSupport2
        SrvCusInfo.pSales = urlchannel.pSales
        SrvCusInfo.pictn = urlchannel.PictN
        SrvCusInfo.picth = urlchannel.PictH
        SrvCusInfo.picti = urlchannel.PictI
        SrvCusInfo.cCode = urlchannel.cCode
        SrvCusInfo.cAction = urlchannel.cAction
        SrvCusInfo.cusName = urlchannel.CusName
        SrvCusInfo.cusCode = urlchannel.CusCode
        SrvCusInfo.cusKey = urlchannel.CusKey
        SrvCusInfo.cusStatus = urlchannel.CusStatus
        SrvCusInfo.cusExpire = urlchannel.CusExpire
        SrvCusInfo.CusEmail = urlchannel.CusEmail
        SrvCusInfo.CusEmail2 = urlchannel.CusEmail2
        SrvCusInfo.dServer = urlchannel.dServer
        SrvCusInfo.dlUsr = urlchannel.dlUsr
        SrvCusInfo.dlPw = urlchannel.dlPw
        SrvCusInfo.dSeed = urlchannel.dSeed
        SrvCusInfo.dcVersion = urlchannel.dcVersion
        SrvCusInfo.dcFolder = urlchannel.dcFolder
        SrvCusInfo.dcInfo = urlchannel.dcInfo
        SrvCusInfo.dDownloads = urlchannel.dDownloads
        SrvCusInfo.dRss = urlchannel.dRss
        SrvCusInfo.dUpdates = urlchannel.dUpdates
        SrvCusInfo.dTest = urlchannel.dTest

        ' Example: dServer S, dcFolder customers, cusCode C1 and dcInfo customerinfo.xml give
        ' S/customers/C1/customerinfo.xml.
        srvCustomerInfoUrl = SrvCusInfo.dServer & "/" & SrvCusInfo.dcFolder & "/" & SrvCusInfo.cusCode & "/" & SrvCusInfo.dcInfo
        srvCustomerDownloadsUrl = SrvCusInfo.dServer & "/" & SrvCusInfo.dcFolder & "/" & SrvCusInfo.cusCode & "/" & SrvCusInfo.dDownloads
        srvCustomerUpdatesUrl = SrvCusInfo.dServer & "/" & SrvCusInfo.dRss & "/" & SrvCusInfo.dUpdates
        srvCustomerTestConnectionUrl = SrvCusInfo.dServer & "/" & SrvCusInfo.dRss & "/" & SrvCusInfo.dTest

        ' get the required version et al
        Dim ListOfPosts As ArrayList = urlchannel.GetCustomerModules
        '
        Try
            ' Items.Clear raises when the list box already has a DataSource, so the call is
            ' wrapped and its failure ignored.
            frmMain.ListBox1.Items.Clear()
        Catch ex As Exception
        End Try
        ' load it
        frmMain.ListBox1.DataSource = ListOfPosts
        '
        nSrvLicense = 0
        ' Slot 0 is kept blank so the array exists when no modules are listed; nSrvLicense stays 0
        ' in that case.
        ReDim aSrvLicense(nSrvLicense)
        aSrvLicense(nSrvLicense).cModule = ""
        aSrvLicense(nSrvLicense).cStatus = ""
        aSrvLicense(nSrvLicense).cPubdate = ""
        aSrvLicense(nSrvLicense).cMenu = ""
        aSrvLicense(nSrvLicense).cModType = ""
        aSrvLicense(nSrvLicense).cVersion = ""
        aSrvLicense(nSrvLicense).cAction = ""
        aSrvLicense(nSrvLicense).cDisplay = ""
        aSrvLicense(nSrvLicense).cInstall = ""
        aSrvLicense(nSrvLicense).cRequired = ""
        aSrvLicense(nSrvLicense).cSize = ""
        aSrvLicense(nSrvLicense).cValue = ""
        aSrvLicense(nSrvLicense).cFolder = ""
        aSrvLicense(nSrvLicense).cDownloadUrl = ""
        '
        Dim n As Integer = 0
        If frmMain.ListBox1.Items.Count > 0 Then
            Dim objPost As RSSCustModules
            For n = 0 To frmMain.ListBox1.Items.Count - 1
                ' Setting SelectedIndex before reading it makes the index equal n, so ListOfPosts
                ' is read in order; the visible selection ends on the last row and any
                ' SelectedIndexChanged handler runs once per row.
                frmMain.ListBox1.SelectedIndex = n
                ' To Get the Post at the index the current selectedIndex
                objPost = CType(ListOfPosts(frmMain.ListBox1.SelectedIndex), RSSCustModules)
                ' Now You Can use The Properties of The Object
                If nSrvLicense <> 0 Then
                    ReDim Preserve aSrvLicense(nSrvLicense)
                End If
                '
                aSrvLicense(nSrvLicense).cModule = objPost.iModule
                aSrvLicense(nSrvLicense).cStatus = objPost.iStatus
                aSrvLicense(nSrvLicense).cPubdate = objPost.iPubDate
                aSrvLicense(nSrvLicense).cMenu = objPost.iMenu
                aSrvLicense(nSrvLicense).cModType = objPost.iModType
                aSrvLicense(nSrvLicense).cVersion = objPost.iVersion
                aSrvLicense(nSrvLicense).cAction = objPost.iAction
                aSrvLicense(nSrvLicense).cDisplay = objPost.iDisplay
                aSrvLicense(nSrvLicense).cInstall = objPost.iInstall
                aSrvLicense(nSrvLicense).cRequired = objPost.iRequired
                aSrvLicense(nSrvLicense).cSize = objPost.iSize
                aSrvLicense(nSrvLicense).cValue = objPost.iValue
                aSrvLicense(nSrvLicense).cFolder = objPost.iFolder
                ' The download URL is dServer, dcFolder, cusCode and the module's value joined by
                ' slashes, such as S/customers/C1/f.zip.
                aSrvLicense(nSrvLicense).cDownloadUrl = SrvCusInfo.dServer & "/" & SrvCusInfo.dcFolder & "/" & SrvCusInfo.cusCode & "/" & aSrvLicense(nSrvLicense).cValue

                nSrvLicense = nSrvLicense + 1
            Next n
        End If
        '
        Dim cString As String = ""
        Dim cFileName As String = ""
        ' In debug mode the log is deleted and rebuilt with the customer fields, the password
        ' masked, and one pipe-separated line per license row.
        If lDebugMode Then
            cFileName = ""
            cFileName = cDataFolder & "\" & cLogFolder & "\" & "aSrvLicense_log.txt"
            System.IO.File.Delete(cFileName)
            cString = ""
            cString = cString & "Title : " & SrvCusInfo.Title & vbCrLf
            cString = cString & "pCode : " & SrvCusInfo.pCode & vbCrLf
            cString = cString & "pAction : " & SrvCusInfo.pAction & vbCrLf
            cString = cString & "Provider : " & SrvCusInfo.Provider & vbCrLf
            cString = cString & "pUrl1 : " & SrvCusInfo.pUrl & vbCrLf
            cString = cString & "pUrl2 : " & SrvCusInfo.pUrl2 & vbCrLf
            cString = cString & "pSupport1 : " & SrvCusInfo.pSupport & vbCrLf
            cString = cString & "pSupport2 : " & SrvCusInfo.pSupport2 & vbCrLf
            cString = cString & "pSales : " & SrvCusInfo.pSales & vbCrLf
            cString = cString & "PictN : " & SrvCusInfo.pictn & vbCrLf
            cString = cString & "PictH : " & SrvCusInfo.picth & vbCrLf
            cString = cString & "PictI : " & SrvCusInfo.picti & vbCrLf
            cString = cString & "cCode : " & SrvCusInfo.cCode & vbCrLf
            cString = cString & "cAction : " & SrvCusInfo.cAction & vbCrLf
            cString = cString & "cName : " & SrvCusInfo.cusName & vbCrLf
            cString = cString & "cCode : " & SrvCusInfo.cusCode & vbCrLf
            cString = cString & "cusKey : " & SrvCusInfo.cusKey & vbCrLf
            cString = cString & "cusStatus : " & SrvCusInfo.cusStatus & vbCrLf
            cString = cString & "cusExpire : " & SrvCusInfo.cusExpire & vbCrLf
            cString = cString & "cusEmail1 : " & SrvCusInfo.CusEmail & vbCrLf
            cString = cString & "cusEmail2 : " & SrvCusInfo.CusEmail2 & vbCrLf
            cString = cString & "dServer : " & SrvCusInfo.dServer & vbCrLf
            cString = cString & "dlUsr : " & SrvCusInfo.dlUsr & vbCrLf
            cString = cString & "dlPw : " & "********" & vbCrLf
            cString = cString & "dSeed : " & SrvCusInfo.dSeed & vbCrLf
            cString = cString & "dcVersion : " & SrvCusInfo.dcVersion & vbCrLf
            cString = cString & "dcFolder : " & SrvCusInfo.dcFolder & vbCrLf
            cString = cString & "dcInfo : " & SrvCusInfo.dcInfo & vbCrLf
            cString = cString & "dDownloads : " & SrvCusInfo.dcVersion & vbCrLf
            cString = cString & "dRss : " & SrvCusInfo.dRss & vbCrLf
            cString = cString & "dUpdates : " & SrvCusInfo.dUpdates & vbCrLf
            cString = cString & "dTest : " & SrvCusInfo.dTest & vbCrLf
            cString = cString & "InfoUrl : " & srvCustomerInfoUrl & vbCrLf
            cString = cString & "DownloadsUrl : " & srvCustomerDownloadsUrl & vbCrLf
            cString = cString & "UpdatesUrl : " & srvCustomerUpdatesUrl & vbCrLf
            cString = cString & "ConnectionUrl : " & srvCustomerTestConnectionUrl & vbCrLf
            cString = cString & vbCrLf
            For n = LBound(aSrvLicense) To UBound(aSrvLicense)
                cString = cString & aSrvLicense(n).cModule & "|"
                cString = cString & aSrvLicense(n).cStatus & "|"
                cString = cString & aSrvLicense(n).cPubdate & "|"
                cString = cString & aSrvLicense(n).cMenu & "|"
                cString = cString & aSrvLicense(n).cModType & "|"
                cString = cString & aSrvLicense(n).cVersion & "|"
                cString = cString & aSrvLicense(n).cAction & "|"
                cString = cString & aSrvLicense(n).cDisplay & "|"
                cString = cString & aSrvLicense(n).cInstall & "|"
                cString = cString & aSrvLicense(n).cRequired & "|"
                cString = cString & aSrvLicense(n).cSize & "|"
                cString = cString & aSrvLicense(n).cValue & "|"
                cString = cString & aSrvLicense(n).cFolder & "|"
                cString = cString & aSrvLicense(n).cDownloadUrl
                DumpToFile(cString, cFileName)
                cString = ""
            Next
        End If

    End Sub

End Module
