' Builds the form's aServerMenuInfo array, one record per menu entry, by joining the entries of
' aSrvLicense against the module tables aDmods and aCusDmods on module name. CreateServerMenus
' resets the array and walks aSrvLicense in order. For every entry whose menu is not "---", it
' copies folder, publish date, status, version codes and file values from the first matching row
' of each module table. It grows the array by one slot per record and counts the records in
' nServerMenuInfo. The datetime, dba and tg slots, the launch path and the checksum are left
' blank. In debug mode the finished array is also written to a text log under the data folder.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menu Routines"

    ''' <summary>
    ''' Returns True whenever it runs to the end, and no path returns False. Exceptions from the
    ''' array work, the lookups or the log file calls reach the caller. It reads aSrvLicense,
    ''' aDmods, aCusDmods and nServerMenuInfo, plus lDebugMode, cDataFolder and cLogFolder, so those
    ''' must be set before it is called; LBound on an array that is Nothing throws.
    ''' </summary>
    Private Function CreateServerMenus() As Boolean
        Dim bRTN As Boolean = False
        Dim cModule As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim blnFound As Boolean = False

        Dim cPath As String = ""
        Dim cFile As String = ""


        cPath = ""
        cFile = ""

        '-- create records for the apps that will show at the Home directory level
        ReDim aServerMenuInfo(nServerMenuInfo)
        ' The ReDim just above drops any earlier contents and sizes the array with upper bound
        ' nServerMenuInfo. With a count of 0 on entry there is one slot, index 0, which these
        ' lines blank and the first match then reuses without growing. Records are placed starting
        ' at whatever index the count holds on entry.
        aServerMenuInfo(nServerMenuInfo).__SectionNew = ""
        aServerMenuInfo(nServerMenuInfo).__SectionOld = ""
        aServerMenuInfo(nServerMenuInfo).__SectionServer = ""
        aServerMenuInfo(nServerMenuInfo).__SectionLocal = ""
        aServerMenuInfo(nServerMenuInfo).__IsEmbedded = ""
        aServerMenuInfo(nServerMenuInfo).__IsDownloaded = ""
        aServerMenuInfo(nServerMenuInfo).__IsInstalled = ""
        aServerMenuInfo(nServerMenuInfo).__IsLicensed = ""
        aServerMenuInfo(nServerMenuInfo).__Folder = ""
        aServerMenuInfo(nServerMenuInfo).__TextFileContent = ""
        aServerMenuInfo(nServerMenuInfo).__Error = ""
        ' __Busy, __MenuDone and __Done start False on this blank slot and again on every record
        ' built below.
        aServerMenuInfo(nServerMenuInfo).__Busy = False
        aServerMenuInfo(nServerMenuInfo).__MenuDone = False
        aServerMenuInfo(nServerMenuInfo).__Done = False
        aServerMenuInfo(nServerMenuInfo).cSection = ""
        aServerMenuInfo(nServerMenuInfo).cModule = ""
        aServerMenuInfo(nServerMenuInfo).cPubDate = ""
        aServerMenuInfo(nServerMenuInfo).cMenuStatus = ""
        aServerMenuInfo(nServerMenuInfo).cAppStatus = ""
        aServerMenuInfo(nServerMenuInfo).cUserGroup = ""
        aServerMenuInfo(nServerMenuInfo).cAppProcess_downloaded = ""
        aServerMenuInfo(nServerMenuInfo).cAppProcess_installed = ""
        aServerMenuInfo(nServerMenuInfo).cAppProcess_licensed = ""
        aServerMenuInfo(nServerMenuInfo).cCheckSum = ""
        aServerMenuInfo(nServerMenuInfo).cLaunchPath = ""
        aServerMenuInfo(nServerMenuInfo).cExecutable = ""
        aServerMenuInfo(nServerMenuInfo)._app_code = ""
        aServerMenuInfo(nServerMenuInfo)._app_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._app_value = ""
        aServerMenuInfo(nServerMenuInfo)._exe_code = ""
        aServerMenuInfo(nServerMenuInfo)._exe_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._exe_value = ""
        aServerMenuInfo(nServerMenuInfo)._lic_code = ""
        aServerMenuInfo(nServerMenuInfo)._lic_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._lic_value = ""
        aServerMenuInfo(nServerMenuInfo)._dba_code = ""
        aServerMenuInfo(nServerMenuInfo)._dba_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._dba_value1 = ""
        aServerMenuInfo(nServerMenuInfo)._dba_value2 = ""
        aServerMenuInfo(nServerMenuInfo)._dba_value3 = ""
        aServerMenuInfo(nServerMenuInfo)._pdf_code = ""
        aServerMenuInfo(nServerMenuInfo)._pdf_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._pdf_value = ""
        aServerMenuInfo(nServerMenuInfo)._mnu_code = ""
        aServerMenuInfo(nServerMenuInfo)._mnu_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._mnu_value = ""
        aServerMenuInfo(nServerMenuInfo)._tip_code = ""
        aServerMenuInfo(nServerMenuInfo)._tip_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tip_value = ""
        aServerMenuInfo(nServerMenuInfo)._txt_code = ""
        aServerMenuInfo(nServerMenuInfo)._txt_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._txt_value = ""
        aServerMenuInfo(nServerMenuInfo)._p01_code = ""
        aServerMenuInfo(nServerMenuInfo)._p01_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._p01_value = ""
        aServerMenuInfo(nServerMenuInfo)._p02_code = ""
        aServerMenuInfo(nServerMenuInfo)._p02_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._p02_value = ""
        aServerMenuInfo(nServerMenuInfo)._p03_code = ""
        aServerMenuInfo(nServerMenuInfo)._p03_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._p03_value = ""
        aServerMenuInfo(nServerMenuInfo)._tg1_code = ""
        aServerMenuInfo(nServerMenuInfo)._tg1_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tg1_value = ""
        aServerMenuInfo(nServerMenuInfo)._tg2_code = ""
        aServerMenuInfo(nServerMenuInfo)._tg2_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tg2_value = ""
        aServerMenuInfo(nServerMenuInfo)._tg3_code = ""
        aServerMenuInfo(nServerMenuInfo)._tg3_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tg3_value = ""
        aServerMenuInfo(nServerMenuInfo)._tg4_code = ""
        aServerMenuInfo(nServerMenuInfo)._tg4_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tg4_value = ""
        aServerMenuInfo(nServerMenuInfo)._tg5_code = ""
        aServerMenuInfo(nServerMenuInfo)._tg5_datetime = ""
        aServerMenuInfo(nServerMenuInfo)._tg5_value = ""

        '-- copy the name of the folders for this MODULE from aDmods
        '-- to the aServerMenuInfo Folder array for every MODULE
        For i = LBound(aSrvLicense) To UBound(aSrvLicense)
            ' Entries of aSrvLicense are visited in order, so record order follows aSrvLicense
            ' order. For a module found in both tables, its aDmods record comes before its
            ' aCusDmods record.
            cModule = aSrvLicense(i).cModule

            ' Entries whose cMenu reads "---" are skipped and produce no record at all.
            If UCase(aSrvLicense(i).cMenu) <> UCase("---") Then
                blnFound = False
                ' Only the first aDmods row whose cModule equals the entry's module is used,
                ' because Exit For ends the search once a record is made. A module with no row in
                ' aDmods adds nothing in this loop.
                For j = LBound(aDmods) To UBound(aDmods)
                    If aDmods(j).cModule = cModule Then
                        ' Worked growth: with nServerMenuInfo at 0, the first record goes into the
                        ' slot made by the initial ReDim. For the next record, nServerMenuInfo is
                        ' 1 and ReDim Preserve raises the upper bound to 1, keeping index 0. Once
                        ' at least one record exists, the upper bound therefore stays one below
                        ' the count.
                        If nServerMenuInfo <> 0 Then
                            ReDim Preserve aServerMenuInfo(nServerMenuInfo)
                        End If
                        aServerMenuInfo(nServerMenuInfo).__SectionNew = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionOld = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionServer = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionLocal = ""
                        aServerMenuInfo(nServerMenuInfo).__IsEmbedded = ""
                        aServerMenuInfo(nServerMenuInfo).__IsDownloaded = ""
                        aServerMenuInfo(nServerMenuInfo).__IsInstalled = ""
                        aServerMenuInfo(nServerMenuInfo).__IsLicensed = ""
                        ' The folder comes from the matched aDmods row, while the other __ status
                        ' fields start blank for each new record.
                        aServerMenuInfo(nServerMenuInfo).__Folder = aDmods(j).cFolder
                        aServerMenuInfo(nServerMenuInfo).__TextFileContent = ""
                        aServerMenuInfo(nServerMenuInfo).__Error = ""
                        aServerMenuInfo(nServerMenuInfo).__Busy = False
                        aServerMenuInfo(nServerMenuInfo).__MenuDone = False
                        aServerMenuInfo(nServerMenuInfo).__Done = False

                        ' The section name wraps the entry's menu text in brackets, so a cMenu of
                        ' Tools gives [Tools]. Every record made from the same aSrvLicense entry
                        ' shares that section.
                        aServerMenuInfo(nServerMenuInfo).cSection = "[" & aSrvLicense(i).cMenu & "]"
                        aServerMenuInfo(nServerMenuInfo).cModule = aDmods(j).cModule
                        aServerMenuInfo(nServerMenuInfo).cPubDate = aDmods(j).cPubdate
                        aServerMenuInfo(nServerMenuInfo).cMenuStatus = ""
                        aServerMenuInfo(nServerMenuInfo).cAppStatus = aDmods(j).caStatus
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_downloaded = ""
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_installed = ""
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_licensed = ""
                        aServerMenuInfo(nServerMenuInfo).cCheckSum = ""
                        aServerMenuInfo(nServerMenuInfo).cLaunchPath = ""
                        ' cExecutable gets the exe value after ReturnWithoutParameter, while
                        ' _exe_value below keeps the unprocessed string.
                        aServerMenuInfo(nServerMenuInfo).cExecutable = ReturnWithoutParameter(aDmods(j).cExe_Value)

                        ' Version codes copy straight across. The app, lic, pdf, txt, p01, p02 and
                        ' p03 values pass through GetFileNameFromURL, whereas exe, mnu and tip
                        ' keep the raw value.
                        aServerMenuInfo(nServerMenuInfo)._app_code = aDmods(j).cApp_Version
                        aServerMenuInfo(nServerMenuInfo)._app_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._app_value = GetFileNameFromURL(aDmods(j).cApp_Value)

                        aServerMenuInfo(nServerMenuInfo)._exe_code = aDmods(j).cExe_Version
                        aServerMenuInfo(nServerMenuInfo)._exe_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._exe_value = aDmods(j).cExe_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._lic_code = aDmods(j).cLic_Version
                        aServerMenuInfo(nServerMenuInfo)._lic_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._lic_value = GetFileNameFromURL(aDmods(j).cLic_Value)

                        ' aDmods supplies nothing for the dba group, so it stays empty, as do all
                        ' the _datetime fields in this record.
                        aServerMenuInfo(nServerMenuInfo)._dba_code = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value1 = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value2 = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value3 = ""

                        aServerMenuInfo(nServerMenuInfo)._pdf_code = aDmods(j).cPdf_Version
                        aServerMenuInfo(nServerMenuInfo)._pdf_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._pdf_value = GetFileNameFromURL(aDmods(j).cPdf_Value)

                        aServerMenuInfo(nServerMenuInfo)._mnu_code = aDmods(j).cMnu_Version
                        aServerMenuInfo(nServerMenuInfo)._mnu_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._mnu_value = aDmods(j).cMnu_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._tip_code = aDmods(j).cTip_Version
                        aServerMenuInfo(nServerMenuInfo)._tip_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tip_value = aDmods(j).cTip_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._txt_code = aDmods(j).cTxt_Version
                        aServerMenuInfo(nServerMenuInfo)._txt_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._txt_value = GetFileNameFromURL(aDmods(j).cTxt_Value)

                        aServerMenuInfo(nServerMenuInfo)._p01_code = aDmods(j).cP01_Version
                        aServerMenuInfo(nServerMenuInfo)._p01_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p01_value = GetFileNameFromURL(aDmods(j).cP01_Value)

                        aServerMenuInfo(nServerMenuInfo)._p02_code = aDmods(j).cP02_Version
                        aServerMenuInfo(nServerMenuInfo)._p02_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p02_value = GetFileNameFromURL(aDmods(j).cP02_Value)

                        aServerMenuInfo(nServerMenuInfo)._p03_code = aDmods(j).cP03_Version
                        aServerMenuInfo(nServerMenuInfo)._p03_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p03_value = GetFileNameFromURL(aDmods(j).cP03_Value)

                        ' The tg1 to tg5 groups have no source in aDmods and are left empty.
                        aServerMenuInfo(nServerMenuInfo)._tg1_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg1_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg1_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_value = ""
                        ' Incrementing only after the record is filled makes nServerMenuInfo both
                        ' the number of records so far and the index the next record will use.
                        nServerMenuInfo += 1
                        Exit For
                    End If 'aDmods(j).cModule = cModule
                Next 'dmods

                ' The aCusDmods search runs whether or not aDmods had a match. A module listed in
                ' both tables therefore gets two records under the same section, the aDmods one
                ' first.
                blnFound = False
                For j = LBound(aCusDmods) To UBound(aCusDmods)
                    ' Same first-match rule and same field mapping as the aDmods block above,
                    ' reading from aCusDmods instead. A change to one block's mapping has to be
                    ' repeated in the other to keep the records alike.
                    If aCusDmods(j).cModule = cModule Then
                        If nServerMenuInfo <> 0 Then
                            ReDim Preserve aServerMenuInfo(nServerMenuInfo)
                        End If
                        aServerMenuInfo(nServerMenuInfo).__SectionNew = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionOld = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionServer = ""
                        aServerMenuInfo(nServerMenuInfo).__SectionLocal = ""
                        aServerMenuInfo(nServerMenuInfo).__IsEmbedded = ""
                        aServerMenuInfo(nServerMenuInfo).__IsDownloaded = ""
                        aServerMenuInfo(nServerMenuInfo).__IsInstalled = ""
                        aServerMenuInfo(nServerMenuInfo).__IsLicensed = ""
                        aServerMenuInfo(nServerMenuInfo).__Folder = aCusDmods(j).cFolder
                        aServerMenuInfo(nServerMenuInfo).__TextFileContent = ""
                        aServerMenuInfo(nServerMenuInfo).__Error = ""
                        aServerMenuInfo(nServerMenuInfo).__Busy = False
                        aServerMenuInfo(nServerMenuInfo).__MenuDone = False
                        aServerMenuInfo(nServerMenuInfo).__Done = False

                        ' The section still comes from the aSrvLicense entry i, not from
                        ' aCusDmods.
                        aServerMenuInfo(nServerMenuInfo).cSection = "[" & aSrvLicense(i).cMenu & "]"
                        aServerMenuInfo(nServerMenuInfo).cModule = aCusDmods(j).cModule
                        aServerMenuInfo(nServerMenuInfo).cPubDate = aCusDmods(j).cPubdate
                        aServerMenuInfo(nServerMenuInfo).cMenuStatus = ""
                        aServerMenuInfo(nServerMenuInfo).cAppStatus = aCusDmods(j).caStatus
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_downloaded = ""
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_installed = ""
                        aServerMenuInfo(nServerMenuInfo).cAppProcess_licensed = ""
                        aServerMenuInfo(nServerMenuInfo).cCheckSum = ""
                        aServerMenuInfo(nServerMenuInfo).cLaunchPath = ""
                        ' As above, cExecutable holds the processed exe value and _exe_value the
                        ' raw one.
                        aServerMenuInfo(nServerMenuInfo).cExecutable = ReturnWithoutParameter(aCusDmods(j).cExe_Value)

                        aServerMenuInfo(nServerMenuInfo)._app_code = aCusDmods(j).cApp_Version
                        aServerMenuInfo(nServerMenuInfo)._app_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._app_value = GetFileNameFromURL(aCusDmods(j).cApp_Value)

                        aServerMenuInfo(nServerMenuInfo)._exe_code = aCusDmods(j).cExe_Version
                        aServerMenuInfo(nServerMenuInfo)._exe_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._exe_value = aCusDmods(j).cExe_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._lic_code = aCusDmods(j).cLic_Version
                        aServerMenuInfo(nServerMenuInfo)._lic_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._lic_value = GetFileNameFromURL(aCusDmods(j).cLic_Value)

                        aServerMenuInfo(nServerMenuInfo)._dba_code = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value1 = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value2 = ""
                        aServerMenuInfo(nServerMenuInfo)._dba_value3 = ""

                        aServerMenuInfo(nServerMenuInfo)._pdf_code = aCusDmods(j).cPdf_Version
                        aServerMenuInfo(nServerMenuInfo)._pdf_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._pdf_value = GetFileNameFromURL(aCusDmods(j).cPdf_Value)

                        aServerMenuInfo(nServerMenuInfo)._mnu_code = aCusDmods(j).cMnu_Version
                        aServerMenuInfo(nServerMenuInfo)._mnu_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._mnu_value = aCusDmods(j).cMnu_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._tip_code = aCusDmods(j).cTip_Version
                        aServerMenuInfo(nServerMenuInfo)._tip_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tip_value = aCusDmods(j).cTip_Value  '-- do not use the filename; could be a "dll" or "ocx"

                        aServerMenuInfo(nServerMenuInfo)._txt_code = aCusDmods(j).cTxt_Version
                        aServerMenuInfo(nServerMenuInfo)._txt_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._txt_value = GetFileNameFromURL(aCusDmods(j).cTxt_Value)

                        aServerMenuInfo(nServerMenuInfo)._p01_code = aCusDmods(j).cP01_Version
                        aServerMenuInfo(nServerMenuInfo)._p01_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p01_value = GetFileNameFromURL(aCusDmods(j).cP01_Value)

                        aServerMenuInfo(nServerMenuInfo)._p02_code = aCusDmods(j).cP02_Version
                        aServerMenuInfo(nServerMenuInfo)._p02_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p02_value = GetFileNameFromURL(aCusDmods(j).cP02_Value)

                        aServerMenuInfo(nServerMenuInfo)._p03_code = aCusDmods(j).cP03_Version
                        aServerMenuInfo(nServerMenuInfo)._p03_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._p03_value = GetFileNameFromURL(aCusDmods(j).cP03_Value)

                        aServerMenuInfo(nServerMenuInfo)._tg1_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg1_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg1_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg2_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg3_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg4_value = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_code = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_datetime = ""
                        aServerMenuInfo(nServerMenuInfo)._tg5_value = ""
                        ' Same count-and-next-index step as for aDmods records.
                        nServerMenuInfo += 1
                        Exit For
                    End If
                Next
            End If 'UCase(aSrvLicense(i).cMenu) <> UCase("---")
        Next 'nSrvLicense

        '-- debug code
        If lDebugMode Then
            ' If no entry matched any module, the array still holds the one blank slot from the
            ' initial ReDim. Because the loop below runs from LBound to UBound, that slot is
            ' logged as an empty record.
            Dim cTestFile As String = ""
            Dim cTestContent As String = ""
            ' The log path is cDataFolder, then cLogFolder, then aServerMenuInfo_log.txt. The
            ' folders are not created here, and File.Delete throws if the folder is missing,
            ' though it does nothing when only the file is absent.
            cTestFile = cDataFolder & "\" & cLogFolder & "\" & "aServerMenuInfo_log" & ".txt"
            ' Deleting first means the file reflects only this call's records, given DumpToFile is
            ' then called once per record with this path.
            File.Delete(cTestFile)
            For i = LBound(aServerMenuInfo) To UBound(aServerMenuInfo)
                cTestContent = ""
                ' Each record becomes twelve lines. The first line joins section, module, publish
                ' date, app status and folder with a bar. The second holds launch path and
                ' executable. Then comes one code and value line for each of app, exe, lic, pdf,
                ' mnu, tip, txt, p01, p02 and p03.
                cTestContent = cTestContent & aServerMenuInfo(i).cSection & "|"
                cTestContent = cTestContent & aServerMenuInfo(i).cModule & "|"
                cTestContent = cTestContent & aServerMenuInfo(i).cPubDate & "|"
                cTestContent = cTestContent & aServerMenuInfo(i).cAppStatus & "|"
                ' The vbCrLf after the folder ends the first line, so launch path and executable
                ' start the second.
                cTestContent = cTestContent & aServerMenuInfo(i).__Folder & vbCrLf
                cTestContent = cTestContent & aServerMenuInfo(i).cLaunchPath & "|"
                cTestContent = cTestContent & aServerMenuInfo(i).cExecutable & "|" & vbCrLf
                cTestContent = cTestContent & "_app: " & aServerMenuInfo(i)._app_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._app_value & vbCrLf
                cTestContent = cTestContent & "_exe: " & aServerMenuInfo(i)._exe_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._exe_value & vbCrLf
                cTestContent = cTestContent & "_lic: " & aServerMenuInfo(i)._lic_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._lic_value & vbCrLf
                cTestContent = cTestContent & "_pdf: " & aServerMenuInfo(i)._pdf_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._pdf_value & vbCrLf
                cTestContent = cTestContent & "_mnu: " & aServerMenuInfo(i)._mnu_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._mnu_value & vbCrLf
                cTestContent = cTestContent & "_tip: " & aServerMenuInfo(i)._tip_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._tip_value & vbCrLf
                cTestContent = cTestContent & "_txt: " & aServerMenuInfo(i)._txt_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._txt_value & vbCrLf
                cTestContent = cTestContent & "_p01: " & aServerMenuInfo(i)._p01_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._p01_value & vbCrLf
                cTestContent = cTestContent & "_p02: " & aServerMenuInfo(i)._p02_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._p02_value & vbCrLf
                cTestContent = cTestContent & "_p03: " & aServerMenuInfo(i)._p03_code & "|"
                cTestContent = cTestContent & aServerMenuInfo(i)._p03_value & vbCrLf
                ' The text is handed to DumpToFile one record at a time rather than built for the
                ' whole array at once.
                DumpToFile(cTestContent, cTestFile)
            Next
        End If 'debug

        ' bRTN only becomes True here, so the result says nothing about how many records were
        ' built. A caller needing that reads nServerMenuInfo.
        bRTN = True
        Return bRTN
    End Function


#End Region

End Class
