' Reconciles the list of menu modules published on the server with the locally installed list and,
' when they differ, rewrites the local INI data and refreshes the modules. UpdateModuleFromServer
' fills aLocalMenuInfo through ReadAllLocalMenus. It then cross-links each server entry with the
' local entry of the same module name, ignoring case, and records section names and existence
' flags in the double-underscore fields of both arrays. If every server module already exists
' locally, it compares version codes per component to find outdated rows. Any missing module or
' older version sets one flag, which drives the Ini and Dwl rewrite, the menu updates and two
' SetupModules runs; otherwise nothing is written.
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Object
Imports System.Diagnostics
Imports System.Threading.Thread
Imports System.Net.Sockets

Partial Public Class frmMain
    Inherits Form

#Region "Updating Modules"
    ''' <summary>
    ''' Returns True on every path that completes; problems surface as exceptions, for example from
    ''' CLng or file access, never as a False result.
    ''' </summary>
    Private Function UpdateModuleFromServer() As Boolean
        Dim x As Integer = 0
        Dim y As Integer = 0

        ' Single decision flag: set when a server module has no local match, or when a local
        ' component is missing or older. It both skips the version pass and triggers the rewrite.
        Dim lModifiedMenuIni As Boolean = False
        Dim lMenuIsCurrent As Boolean = True
        Dim lMenuExists As Boolean = False

        Dim cSection As String = ""
        Dim sSectionTag As String = ""
        Dim nCounter As Integer = 0
        Dim sNow As String = ""
        Dim cModule As String = ""
        Dim sSection As String = ""

        Dim sAppCode As String = ""
        Dim sExeCode As String = ""
        Dim sLicCode As String = ""
        Dim sPdfCode As String = ""
        Dim sMnuCode As String = ""
        Dim sTipCode As String = ""
        Dim sTxtCode As String = ""
        Dim sP01Code As String = ""
        Dim sP02Code As String = ""
        Dim sP03Code As String = ""
        Dim sTg1Code As String = ""
        Dim sTg2Code As String = ""
        Dim sTg3Code As String = ""
        Dim sTg4Code As String = ""
        Dim sTg5Code As String = ""

        Dim sModule As String = ""
        Dim sPubDate As String = ""
        Dim sMstatus As String = ""
        Dim sAstatus As String = ""
        Dim sIssues As String = ""
        Dim sSpares As String = ""
        Dim sAppPath As String = ""
        Dim sLchPath As String = ""
        Dim sExecutable As String = ""
        Dim sAppCsv As String = ""
        Dim sExeCsv As String = ""
        Dim sLicCsv As String = ""
        Dim sDba1Csv As String = ""
        Dim sMnuCsv As String = ""
        Dim sTipCsv As String = ""
        Dim sOCITtxt As String = ""
        Dim sP01Csv As String = ""
        Dim sP02Csv As String = ""
        Dim sP03Csv As String = ""
        Dim sTg1Csv As String = ""
        Dim sTg2Csv As String = ""
        Dim sTg3Csv As String = ""
        Dim sTg4Csv As String = ""
        Dim sTg5Csv As String = ""

        ' Set only just before the return, so it carries no information about what happened in
        ' between.
        Dim cDone As Boolean = False

        '============================================================================================================
        'These Ini files will be rewritten so this sub will be ran only once and that is why a module will not be set
        '============================================================================================================


        ReadAllLocalMenus()

        ' aLocalMenuInfo must already be filled by ReadAllLocalMenus at this point, since every
        ' pass below matches against it.
        lModifiedMenuIni = False
        ' First pass: for each server entry, clear its four section tags, then look up the local
        ' entry with the same module name; the first local match wins.
        For x = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
            aServerMenuInfo(x).__SectionNew = ""
            aServerMenuInfo(x).__SectionOld = ""
            aServerMenuInfo(x).__SectionServer = ""
            aServerMenuInfo(x).__SectionLocal = ""
            ' Entries whose section is "[---]" take no part in matching; they end with no local
            ' match and cNone as both section tags.
            If aServerMenuInfo(x).cSection <> "[---]" Then
                cModule = UCase(aServerMenuInfo(x).cModule)
                lMenuExists = False
                ' Stays cNone unless the loop below finds a local match.
                cSection = cNone

                For y = LBound(aLocalMenuInfo) To UBound(aLocalMenuInfo)
                    If UCase(aLocalMenuInfo(y).cModule) = cModule Then
                        lMenuExists = True
                        cSection = aLocalMenuInfo(y).cSection
                        Exit For
                    End If
                Next

                If lMenuExists Then
                    aServerMenuInfo(x).__MenuExistsLocal = True
                    aServerMenuInfo(x).__SectionServer = aServerMenuInfo(x).cSection
                    aServerMenuInfo(x).__SectionLocal = cSection
                Else
                    ' A single server module that is absent locally is enough to force the full
                    ' rewrite further down and to skip the version comparison.
                    lModifiedMenuIni = True
                    aServerMenuInfo(x).__MenuExistsLocal = False
                    aServerMenuInfo(x).__SectionServer = aServerMenuInfo(x).cSection
                    aServerMenuInfo(x).__SectionLocal = cNone
                End If

            Else
                aServerMenuInfo(x).__MenuExistsLocal = False
                aServerMenuInfo(x).__SectionServer = cNone
                aServerMenuInfo(x).__SectionLocal = cNone
            End If

        Next x


        lMenuExists = False
        ' Second pass runs from the local side, so local modules absent on the server are marked
        ' too; it relies on the server tags set in the first pass.
        For x = LBound(aLocalMenuInfo) To UBound(aLocalMenuInfo)
            cModule = UCase(aLocalMenuInfo(x).cModule)
            lMenuExists = False
            sSectionTag = ""
            ' Placeholder rows whose module equals cNone are skipped and keep whatever tags and
            ' flags they already had.
            If UCase(cModule) = UCase(cNone) Then
                Continue For
            End If

            For y = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
                If UCase(aServerMenuInfo(y).cModule) = cModule Then
                    ' The first pass copied the server's cSection into __SectionServer, so this
                    ' branch fires when the server entry's section is "[yes]". The local section
                    ' name then replaces it in both records. Example: server "[yes]" and local
                    ' "[A03]" leave "[A03]" on both sides.
                    If aServerMenuInfo(y).__SectionServer = "[yes]" Then
                        aLocalMenuInfo(x).__SectionServer = aServerMenuInfo(y).__SectionLocal
                        aServerMenuInfo(y).__SectionServer = aServerMenuInfo(y).__SectionLocal
                    Else
                        aLocalMenuInfo(x).__SectionServer = aServerMenuInfo(y).__SectionServer
                    End If
                    aLocalMenuInfo(x).__SectionLocal = aServerMenuInfo(y).__SectionLocal
                    lMenuExists = True
                    sSectionTag = aServerMenuInfo(y).cSection
                    Exit For
                End If
            Next

            If lMenuExists Then
                aLocalMenuInfo(x).__MenuExistsLocal = True
                ' __SectionNew takes the server's section name and __SectionOld the current local
                ' one, pairing old and new placement for each module.
                aLocalMenuInfo(x).__SectionNew = sSectionTag
                aLocalMenuInfo(x).__SectionOld = aLocalMenuInfo(x).cSection
            Else
                ' Local-only modules get cNone for every server-derived tag but still record their
                ' current section as __SectionOld.
                aLocalMenuInfo(x).__SectionServer = cNone
                aLocalMenuInfo(x).__SectionLocal = cNone
                aLocalMenuInfo(x).__MenuExistsLocal = False
                aLocalMenuInfo(x).__SectionNew = cNone
                aLocalMenuInfo(x).__SectionOld = aLocalMenuInfo(x).cSection
            End If

        Next x


        ' Version pass runs only when every server module already exists locally; otherwise the
        ' rewrite is already certain and __MenuDirty is not evaluated.
        If Not lModifiedMenuIni Then
            For x = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
                If aServerMenuInfo(x).cSection <> "[---]" Then
                    cModule = UCase(aServerMenuInfo(x).cModule)

                    sSection = aServerMenuInfo(x).cSection

                    ' Server codes are captured once per server entry, so each matching local row
                    ' is compared against the same values.
                    sAppCode = aServerMenuInfo(x)._app_code
                    sExeCode = aServerMenuInfo(x)._exe_code
                    sLicCode = aServerMenuInfo(x)._lic_code
                    sPdfCode = aServerMenuInfo(x)._pdf_code
                    sMnuCode = aServerMenuInfo(x)._mnu_code
                    sTipCode = aServerMenuInfo(x)._tip_code
                    sTxtCode = aServerMenuInfo(x)._txt_code
                    sP01Code = aServerMenuInfo(x)._p01_code
                    sP02Code = aServerMenuInfo(x)._p02_code
                    sP03Code = aServerMenuInfo(x)._p03_code
                    sTg1Code = aServerMenuInfo(x)._tg1_code
                    sTg2Code = aServerMenuInfo(x)._tg2_code
                    sTg3Code = aServerMenuInfo(x)._tg3_code
                    sTg4Code = aServerMenuInfo(x)._tg4_code
                    sTg5Code = aServerMenuInfo(x)._tg5_code

                    For y = LBound(aLocalMenuInfo) To UBound(aLocalMenuInfo)
                        ' Matching ignores case. A matched row starts clean and is marked dirty by
                        ' the first test in the chain that succeeds. Exit For then leaves only the
                        ' local loop, so the outer loop still checks the remaining server modules.
                        If UCase(aLocalMenuInfo(y).cModule) = cModule Then
                            'Now that we match the server module to the local module we have entered what is
                            '1 short of the most complicated part of updating. All to do is to determine if the
                            'version on the server is a higher version then we need to make this as an
                            'item that needs attantion.
                            '============================================================================================
                            'Note: We will be using the Server Profile to process the updates
                            'Therefore we only have a problem when we detect that the Server version to be
                            'higher then the LOCAL version
                            '============================================================================================
                            aLocalMenuInfo(y).__MenuDirty = False

                            ' A component code still equal to cNone counts as missing and marks
                            ' the row dirty. These tests come first, so CLng below is reached only
                            ' when none of the local codes tested here is cNone.
                            If aLocalMenuInfo(y)._app_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._exe_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._lic_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._pdf_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tip_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._txt_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._p01_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._p02_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._p03_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tg1_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tg2_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tg3_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tg4_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf aLocalMenuInfo(y)._tg5_code = cNone Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._app_code) < CLng(sAppCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._exe_code) < CLng(sExeCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._lic_code) < CLng(sLicCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._pdf_code) < CLng(sPdfCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tip_code) < CLng(sTipCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._txt_code) < CLng(sTxtCode) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._p01_code) < CLng(sP01Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._p02_code) < CLng(sP02Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._p03_code) < CLng(sP03Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tg1_code) < CLng(sTg1Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tg2_code) < CLng(sTg2Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tg3_code) < CLng(sTg3Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tg4_code) < CLng(sTg4Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            ElseIf CLng(aLocalMenuInfo(y)._tg5_code) < CLng(sTg5Code) Then
                                aLocalMenuInfo(y).__MenuDirty = True
                                lModifiedMenuIni = True
                                Exit For
                            End If
                        End If
                    Next y
                End If
            Next x
        End If

        ' In debug mode both arrays are dumped to log files under cDataFolder and cLogFolder,
        ' replacing the previous run's logs; File.Delete does nothing when the file is absent.
        If lDebugMode Then
            Dim s As String = ""
            Dim cSeperator As String = ""
            s = cDataFolder & "\" & cLogFolder & "\aServerMenuInfo3_log.txt"
            File.Delete(s)
            ' Server entries are logged with section tags and flags only; the server-side
            ' __SectionServer and __SectionLocal values are not included here.
            For x = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
                cSeperator = ""
                cSeperator = cSeperator & "Module    : " & aServerMenuInfo(x).cModule & vbCrLf
                cSeperator = cSeperator & "Section   : " & aServerMenuInfo(x).cSection & _
                             " | SectionNew : " & aServerMenuInfo(x).__SectionNew & _
                             " | SectionOld : " & aServerMenuInfo(x).__SectionOld & vbCrLf
                cSeperator = cSeperator & "MenuDirty : " & aServerMenuInfo(x).__MenuDirty.ToString & _
                             " | MenuExistsLocal : " & aServerMenuInfo(x).__MenuExistsLocal.ToString & vbCrLf

                DumpToFile(cSeperator, s)
            Next x

            s = cDataFolder & "\" & cLogFolder & "\aLocalMenuInfo3_log.txt"
            File.Delete(s)
            ' Local entries are logged with all four section tags, showing the links made by the
            ' two matching passes.
            For x = LBound(aLocalMenuInfo) To UBound(aLocalMenuInfo)
                cSeperator = ""
                cSeperator = cSeperator & "Section       : " & aLocalMenuInfo(x).cSection & " | " & "Module       : " & aLocalMenuInfo(x).cModule & vbCrLf
                cSeperator = cSeperator & "SectionNew    : " & aLocalMenuInfo(x).__SectionNew & " | " & "SectionOld   : " & aLocalMenuInfo(x).__SectionOld & vbCrLf
                cSeperator = cSeperator & "SectionServer : " & aLocalMenuInfo(x).__SectionServer & " | " & "SectionLocal : " & aLocalMenuInfo(x).__SectionLocal & vbCrLf
                cSeperator = cSeperator & "MenuDirty : " & aLocalMenuInfo(x).__MenuDirty.ToString & _
                             " | MenuExistsLocal : " & aLocalMenuInfo(x).__MenuExistsLocal.ToString & vbCrLf

                DumpToFile(cSeperator, s)

            Next x

        End If
        '==========================================================================
        'This is the entry point for building the indi files that will be used
        'To update or build each module.
        '===========================================================================


        If lModifiedMenuIni Then
            ' One timestamp is taken for the whole rewrite, so every code|time|value string
            ' written in this run carries the same time.
            sNow = Format(Now, cNowFormat)
            For x = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
                ' Rewrite pass: every server entry except "[---]" is turned into the values for
                ' its INI section, keyed by the server's own section name.
                If aServerMenuInfo(x).cSection <> "[---]" Then
                    'These modules need to be prepared
                    sModule = UCase(aServerMenuInfo(x).cModule)
                    sPubDate = aServerMenuInfo(x).cPubDate
                    ' Module status is always written as active, while the application status
                    ' comes from the server entry.
                    sMstatus = "active"
                    sAstatus = aServerMenuInfo(x).cAppStatus
                    sIssues = cNone
                    sSpares = cNone & "|" & cNone & "|" & cNone
                    sAppPath = cNone
                    sLchPath = aServerMenuInfo(x).cLaunchPath
                    sExecutable = aServerMenuInfo(x).cExecutable
                    ' Each component value is packed as code|timestamp|value; for example, code
                    ' 0012 with value x gives 0012, the sNow text and x, joined by pipes.
                    sAppCsv = aServerMenuInfo(x)._app_code & "|" & sNow & "|" & aServerMenuInfo(x)._app_value
                    sExeCsv = aServerMenuInfo(x)._exe_code & "|" & sNow & "|" & aServerMenuInfo(x)._exe_value
                    sLicCsv = aServerMenuInfo(x)._lic_code & "|" & sNow & "|" & aServerMenuInfo(x)._lic_value
                    sDba1Csv = aServerMenuInfo(x)._dba_code & "|" & sNow & "|" & aServerMenuInfo(x)._dba_value1
                    sMnuCsv = aServerMenuInfo(x)._mnu_code & "|" & sNow & "|" & aServerMenuInfo(x)._mnu_value
                    sTipCsv = aServerMenuInfo(x)._tip_code & "|" & sNow & "|" & aServerMenuInfo(x)._tip_value
                    sOCITtxt = aServerMenuInfo(x)._txt_code & "|" & sNow & "|" & aServerMenuInfo(x)._txt_value
                    sP01Csv = aServerMenuInfo(x)._p01_code & "|" & sNow & "|" & aServerMenuInfo(x)._p01_value
                    sP02Csv = aServerMenuInfo(x)._p02_code & "|" & sNow & "|" & aServerMenuInfo(x)._p02_value
                    sP03Csv = aServerMenuInfo(x)._p03_code & "|" & sNow & "|" & aServerMenuInfo(x)._p03_value
                    sTg1Csv = aServerMenuInfo(x)._tg1_code & "|" & sNow & "|" & aServerMenuInfo(x)._tg1_value
                    sTg2Csv = aServerMenuInfo(x)._tg2_code & "|" & sNow & "|" & aServerMenuInfo(x)._tg2_value
                    sTg3Csv = aServerMenuInfo(x)._tg3_code & "|" & sNow & "|" & aServerMenuInfo(x)._tg3_value
                    sTg4Csv = aServerMenuInfo(x)._tg4_code & "|" & sNow & "|" & aServerMenuInfo(x)._tg4_value
                    sTg5Csv = aServerMenuInfo(x)._tg5_code & "|" & sNow & "|" & aServerMenuInfo(x)._tg5_value

                    sSection = aServerMenuInfo(x).cSection
                    ' Entries whose executable is "NA" get no INI keys written and are not marked
                    ' done.
                    If sExecutable <> "NA" Then
                        ' Keys written per section: module, pubdate, mstatus, astatus and
                        ' executable, then the _app, _exe, _mnu, _tip, _txt and _p01 to _p03
                        ' component strings.
                        cDalretixIni.WriteTo(Ini, sSection, "module", sModule)
                        cDalretixIni.WriteTo(Ini, sSection, "pubdate", sPubDate)
                        cDalretixIni.WriteTo(Ini, sSection, "mstatus", sMstatus)
                        cDalretixIni.WriteTo(Ini, sSection, "astatus", sAstatus)


                        cDalretixIni.WriteTo(Ini, sSection, "executable", sExecutable)
                        cDalretixIni.WriteTo(Ini, sSection, "_app", sAppCsv)
                        cDalretixIni.WriteTo(Ini, sSection, "_exe", sExeCsv)
                        cDalretixIni.WriteTo(Ini, sSection, "_mnu", sMnuCsv)
                        cDalretixIni.WriteTo(Ini, sSection, "_tip", sTipCsv)
                        cDalretixIni.WriteTo(Ini, sSection, "_txt", sOCITtxt)
                        cDalretixIni.WriteTo(Ini, sSection, "_p01", sP01Csv)
                        cDalretixIni.WriteTo(Ini, sSection, "_p02", sP02Csv)
                        cDalretixIni.WriteTo(Ini, sSection, "_p03", sP03Csv)

                        ' Marks this server entry as written in this run.
                        aServerMenuInfo(x).__Done = True
                    End If
                End If
            Next x

            Dim destFilename, destVersion, destStatus As String

            destFilename = ""
            destVersion = ""
            destStatus = ""
            ' Server module packages at version "0000" with component "_mod" are recorded as done
            ' through UpdateActionDwlFile. For example, module name X gives "[X]" with version
            ' "0000_mod".
            For x = LBound(aDmodsOnServer) To UBound(aDmodsOnServer)
                If aDmodsOnServer(x).cModVersion = "0000" Then
                    If aDmodsOnServer(x).cModComponent = "_mod" Then
                        destFilename = "[" & aDmodsOnServer(x).cModName & "]"
                        destVersion = aDmodsOnServer(x).cModVersion & aDmodsOnServer(x).cModComponent
                        destStatus = "done"
                        Call UpdateActionDwlFile(destFilename, destVersion, destStatus, "", "")
                    End If
                End If
            Next x

            ' The Dwl and Ini objects are handed to WriteIniFile only after every section write
            ' and download entry above has been made.
            cDalretixDwl.WriteIniFile(Dwl)
            cDalretixIni.WriteIniFile(Ini)
            ' SetupModules runs once on the saved data before the menu updates, and again after
            ' them.
            SetupModules()

            'Copy Ini Data (Program Updates) To Menu Folder As Mnu (Program Update Instructions
            UpdateMnuFromMnu2(LocA01Info)
            ' UpdateMnuFromMnu2 is called on each Loc record in turn, A01 through A12, each in its
            ' own call.
            UpdateMnuFromMnu2(LocA02Info)
            UpdateMnuFromMnu2(LocA03Info)
            UpdateMnuFromMnu2(LocA04Info)
            UpdateMnuFromMnu2(LocA05Info)
            UpdateMnuFromMnu2(LocA06Info)
            UpdateMnuFromMnu2(LocA07Info)
            UpdateMnuFromMnu2(LocA08Info)
            UpdateMnuFromMnu2(LocA09Info)
            UpdateMnuFromMnu2(LocA10Info)
            UpdateMnuFromMnu2(LocA11Info)
            UpdateMnuFromMnu2(LocA12Info)
            ' Second SetupModules call comes after all twelve menu updates, so it follows every
            ' one of them.
            SetupModules()

        End If

        ' cDone is set unconditionally, so the function reports True whether or not anything was
        ' rewritten.
        cDone = True
        Return cDone

    End Function
#End Region
End Class
