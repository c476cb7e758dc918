#Region "Imports"

Imports System.IO

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Download files"

    ''' <summary>
    ''' Builds aDmodsOnServer, the list of module parts to download and install, from the sections
    ''' of the downloaded list held in Dwl. Returns True only when the list's customer Name and Code
    ''' match LocCusInfo and at least one part was added. A wrong customer shows a message and
    ''' returns False. A matching customer with nothing to add returns False with no message.
    ''' </summary>
    Private Function PopulateRawToDoList() As Boolean
        ' Most of these locals hold the fields of one key while it is being processed. The
        ' per-part values, such as sDwlModComponent, sDwlModVersion, sDisplay and sFolder, are
        ' assigned only inside the Case branches below. Between keys they keep whatever the last
        ' branch set, until a new branch overwrites them or an entry copies them into
        ' aDmodsOnServer.
        Dim filename, thisDownloadToAdd, sModfile, thisFile, SrvModule, sCode, sModule As String
        Dim sAddOption, sIsAuto, sComponent, sUpdType, sAction1 As String
        Dim sAction2, sDisplay, sInstall, sRequired, sSize, sFolder As String
        Dim sTag1, sTag2, sTag3, sTag4, sTag5 As String
        ' aListNum numbers the sections from 1, and DmodTodo numbers the items in a section from
        ' 1, as the For loops below use them. ListItem indexes aCusDmods and aDmods from their
        ' LBound, and x indexes aSrvLicense. At the end aListNum is reused as an index into
        ' aDmodsOnServer for the debug log.
        Dim x, DmodTodo, ListItem, aListNum As Integer
        Dim DmodToDoFound As Boolean
        Dim sMediaFileName As String
        Dim cKey, cValue, sType As String
        Dim sMenuSlot, sDwlModName As String
        Dim sDwlModComponent, sDwlModVersion, sDwlAction, sDwlParam, sDwlValue As String
        Dim sSrvVersion, sSrvAction, sSrvDisplay, sSrvInstall, sSrvRequired, sSrvSize, sSrvValue, sSrvFolder As String
        ' lRightCompany stays True unless a Name or Code value in [Downloads] differs from
        ' LocCusInfo. A list with no Name or Code key, or a list whose first section is not
        ' [Downloads], therefore passes the customer check and goes on to build entries.
        Dim lRightCompany As Boolean

        ' The Catch below is empty. Any exception in the body, for example from loading Dwl, from
        ' Decrypt, or from LBound or UBound on an array that was never dimensioned, ends the
        ' function with no message. It then returns whatever the function name held at that
        ' moment.
        Try

            ' The result starts False, so every exit through the Catch and every path that adds
            ' nothing reports False to the caller. Only the assignment in the success branch near
            ' the end turns it True.
            PopulateRawToDoList = False
            ' The For loops below reassign each of these counters before they read it.
            aListNum = 0
            DmodTodo = 0
            ListItem = 0
            x = 0
            sModule = ""
            sCode = ""
            ' lRightCompany is set True here and again just before the customer check, so the
            ' check always starts from a passing state.
            lRightCompany = True
            DmodToDoFound = False
            sUpdType = ""
            thisDownloadToAdd = ""
            sMediaFileName = ""
            cKey = ""
            cValue = ""
            sType = ""
            sAction1 = ""
            sAction2 = ""
            sComponent = ""
            sMenuSlot = ""
            sDwlModName = ""
            SrvModule = ""
            sSrvVersion = ""
            sSrvAction = ""
            sSrvDisplay = ""
            sSrvInstall = ""
            sSrvRequired = ""
            sSrvSize = ""
            sSrvValue = ""
            sSrvFolder = ""

            ' Dwl is loaded first because every section name, key and value in both passes below
            ' is read from it.
            Call cDalretixDwl.LoadIniFile(Dwl)
            sModfile = ""

            filename = ""
            sAddOption = ""
            sIsAuto = ""
            sDwlModComponent = ""
            sDwlModVersion = ""
            sDwlAction = ""
            sDwlParam = ""
            sDisplay = ""
            sInstall = ""
            sRequired = ""
            sSize = ""
            sDwlValue = ""
            sFolder = ""
            sTag1 = ""
            sTag2 = ""
            sTag3 = ""
            sTag4 = ""
            sTag5 = ""

            ' The list is rebuilt from nothing on every call, so entries from an earlier run never
            ' carry over. The single blank slot 0 made here is the one the first added entry
            ' fills.
            nDmodsOnServer = 0
            ' Without Preserve, ReDim drops every entry from the previous call. The new array has
            ' length one, whatever size the last run left behind.
            ReDim aDmodsOnServer(nDmodsOnServer)
            ' Every field of slot 0 gets an empty string or False. When nothing is added later,
            ' code that reads aDmodsOnServer(0) finds blank text and cleared flags rather than
            ' Nothing.
            aDmodsOnServer(nDmodsOnServer).cModOrder = ""
            aDmodsOnServer(nDmodsOnServer).cMenuSlot = ""
            aDmodsOnServer(nDmodsOnServer).cMenuSlot2 = ""
            aDmodsOnServer(nDmodsOnServer).cModName = ""
            aDmodsOnServer(nDmodsOnServer).cModComponent = ""
            aDmodsOnServer(nDmodsOnServer).cModVersion = ""
            aDmodsOnServer(nDmodsOnServer).cModAction1 = ""
            aDmodsOnServer(nDmodsOnServer).cModAction2 = ""
            aDmodsOnServer(nDmodsOnServer).cModDisplay = ""
            aDmodsOnServer(nDmodsOnServer).cModInstall = ""
            aDmodsOnServer(nDmodsOnServer).cModRequired = ""
            aDmodsOnServer(nDmodsOnServer).cModSize = ""
            aDmodsOnServer(nDmodsOnServer).cModValue = ""
            aDmodsOnServer(nDmodsOnServer).cModFolder = ""
            aDmodsOnServer(nDmodsOnServer).cModTag1 = ""
            aDmodsOnServer(nDmodsOnServer).cModTag2 = ""
            aDmodsOnServer(nDmodsOnServer).cModTag3 = ""
            aDmodsOnServer(nDmodsOnServer).cModTag4 = ""
            aDmodsOnServer(nDmodsOnServer).cModTag5 = ""
            aDmodsOnServer(nDmodsOnServer).lModMenuDone = False
            aDmodsOnServer(nDmodsOnServer).lModMenuDone2 = False
            aDmodsOnServer(nDmodsOnServer).lDownloadDone = False
            aDmodsOnServer(nDmodsOnServer).lInstallDone = False
            aDmodsOnServer(nDmodsOnServer).lModError = False
            aDmodsOnServer(nDmodsOnServer).lModDone = False

            ' Check that the download list belongs to this customer
            lRightCompany = True
            ' Section 1 is the only section the customer check looks at.
            aListNum = 1
            ' The customer check reads only section 1 of the list, so [Downloads] has to be the
            ' first section for Name and Code to be compared. Other keys in that section are
            ' ignored, and the first mismatch ends the loop.
            For DmodTodo = 1 To Dwl.NumItems(aListNum)
                ' The section-name test sits inside the item loop, so a first section with another
                ' name still walks all its items but compares nothing. For example, with sections
                ' [ModA] then [Downloads], no Name or Code is checked and lRightCompany stays
                ' True.
                If (Dwl.SectionName(aListNum) = "[Downloads]") Then
                    ' The item is looked up by its position to get its key name. The value is then
                    ' read by that name in the Decrypt call below.
                    cKey = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(aListNum), DmodTodo)
                    ' An item whose key comes back empty is passed over without reading or
                    ' decrypting any value.
                    If (cKey <> "") Then
                        ' Values in [Downloads] are decrypted with cSeedDefault before they are
                        ' compared. Values in the module sections further down are read as they
                        ' are, with no decryption.
                        cValue = Encryption.Decrypt(cDalretixDwl.ReadFrom(Dwl, Dwl.SectionName(aListNum), cKey, ""), cSeedDefault)
                        ' Only the keys Name and Code take part. Any other key in [Downloads]
                        ' matches neither Case and leaves lRightCompany unchanged. The order of
                        ' Name and Code within the section does not matter.
                        Select Case cKey
                            Case "Name"
                                ' The whole decrypted value is compared with LocCusInfo.cusName. A
                                ' mismatch ends the check at once, so a Code key that comes after
                                ' it is never read.
                                If (cValue <> LocCusInfo.cusName) Then
                                    lRightCompany = False
                                    ' Exit For leaves only the item loop over section 1. What
                                    ' happens next is decided by lRightCompany alone.
                                    Exit For
                                End If

                            Case "Code"
                                ' Code is checked the same way against LocCusInfo.cusCode. On the
                                ' path through the update button, cusCode has already been checked
                                ' to be something other than "NA" before this function runs.
                                If (cValue <> LocCusInfo.cusCode) Then
                                    lRightCompany = False
                                    Exit For
                                End If

                        End Select
                    End If
                End If
            Next

            ' Both passes below run only when the whole check finished without a mismatch. A wrong
            ' customer goes straight to the Else and adds no entries, so aDmodsOnServer holds only
            ' the blank slot 0.
            If lRightCompany Then

                ' Walks every section, including [Downloads], and every item in it. A section with
                ' no items adds nothing.
                For aListNum = 1 To Dwl.SectionCount
                    ' Items are taken in their order within the section, and entries are appended
                    ' in that same order. The array is therefore ordered by section, then by item,
                    ' then by record. No sorting by cOrder is done here.
                    For DmodTodo = 1 To Dwl.NumItems(aListNum)
                        ' [Downloads] carries only the customer identity checked above, so it adds
                        ' nothing to the list here.
                        If (Dwl.SectionName(aListNum) = "[Downloads]") Then
                        Else
                            ' Module sections, unlike [Downloads], are processed item by item with
                            ' no early exit. Every keyed item in every module section gets its own
                            ' licence lookup and record search below.
                            cKey = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(aListNum), DmodTodo)

                            ' An item with no key is skipped, so it can neither add an entry nor
                            ' change the values kept from the previous key.
                            If (cKey <> "") Then
                                ' The value supplies the two "|" fields used below. The version,
                                ' action, size, value and folder stored in an entry come from the
                                ' records or the server licence, not from this string. For section
                                ' [ModA], key "abcd_exe" and value "x|update", with one licence,
                                ' one customer record and one data record for ModA whose exe
                                ' values are not empty, two "_exe" entries are added, the customer
                                ' one first.
                                cValue = cDalretixDwl.ReadFrom(Dwl, Dwl.SectionName(aListNum), cKey, "")
                                ' The key is split by position. Characters 1 to 4 go to sType, and
                                ' characters 5 to 8 give the component, which selects one of the
                                ' Case branches below. For a key "abcd_exe", sType is "abcd" and
                                ' sComponent is "_exe".
                                sType = Mid(cKey, 1, 4)
                                ' Fields in the value are split on "|". A value with no "|" gives
                                ' an empty second field, which is not "done", so such a key is
                                ' still processed.
                                sAction1 = cParseString(cValue, 1, "|")     ' parameter name
                                ' The filter below and the cModAction2 of every entry this key
                                ' produces both use this second field. For value "x|update",
                                ' sAction2 is "update" and the key goes on. For "x|done" the key
                                ' adds nothing.
                                sAction2 = cParseString(cValue, 2, "|")     ' action need to take

                                ' When fewer than four characters follow position 4, Mid returns
                                ' what remains. A key of four characters or fewer gives an empty
                                ' string. A key "abcd_ex" gives "_ex" and a key "abcd" gives "",
                                ' and both reach Case Else and add nothing. A key "abcd_exe2"
                                ' still gives "_exe", because the characters after position 8 are
                                ' ignored.
                                sComponent = Mid(cKey, 5, 4)

                                ' Module name, menu slot and server values are cleared for every
                                ' key. Without this, a section with no matching licence would
                                ' reuse the previous section's module name and menu slot.
                                sMenuSlot = ""
                                sDwlModName = ""
                                SrvModule = ""
                                sSrvVersion = ""
                                sSrvAction = ""
                                sSrvDisplay = ""
                                sSrvInstall = ""
                                sSrvRequired = ""
                                sSrvSize = ""
                                sSrvValue = ""

                                ' Finds the server licence whose module name, wrapped in brackets,
                                ' equals this section's name. The first match wins. When none
                                ' matches, sDwlModName and sMenuSlot stay empty, so entries added
                                ' for this section carry an empty module name and menu slot.
                                For x = LBound(aSrvLicense) To UBound(aSrvLicense)
                                    ' If aSrvLicense has never been dimensioned, LBound throws and
                                    ' the empty Catch returns False for the whole build. With a
                                    ' dimensioned array, the licences are compared in index order
                                    ' until the first match.
                                    SrvModule = "[" & aSrvLicense(x).cModule & "]"
                                    ' Section names come back with their brackets, as in
                                    ' "[Downloads]", so the licence's module name is wrapped the
                                    ' same way before comparing.
                                    If (SrvModule = Dwl.SectionName(aListNum)) Then
                                        ' sDwlModName is the licence's module name without
                                        ' brackets. It becomes the cModName of every entry this
                                        ' key adds, in both passes.
                                        sDwlModName = aSrvLicense(x).cModule
                                        ' The licence's cMenu is the only source of an entry's
                                        ' menu slot. Neither the customer records nor the data
                                        ' records set it.
                                        sMenuSlot = aSrvLicense(x).cMenu
                                        sSrvVersion = aSrvLicense(x).cVersion
                                        ' These server values are read only by the _mod branches
                                        ' below. Every other component takes its action, display,
                                        ' install, required, size and value from the record it
                                        ' matched.
                                        sSrvAction = aSrvLicense(x).cAction
                                        sSrvDisplay = aSrvLicense(x).cDisplay
                                        sSrvInstall = aSrvLicense(x).cInstall
                                        sSrvRequired = aSrvLicense(x).cRequired
                                        sSrvSize = aSrvLicense(x).cSize
                                        sSrvValue = aSrvLicense(x).cValue
                                        sSrvFolder = aSrvLicense(x).cFolder
                                        ' Only the first matching licence is used. A module listed
                                        ' twice in aSrvLicense takes its values from the entry
                                        ' with the lower index.
                                        Exit For
                                    End If
                                Next x

                                ' A key whose second field is "done" adds nothing from either list
                                ' below. Any other action lets both the customer records and the
                                ' data records add entries.
                                If (sAction2 <> "done") Then
                                    ' Every customer record whose module names this section adds
                                    ' its own entry. A module listed more than once in aCusDmods
                                    ' therefore yields more than one entry for the same key.
                                    For ListItem = LBound(aCusDmods) To UBound(aCusDmods)
                                        ' Each customer record is tested on its own. A record that
                                        ' matches the section while no licence matched still
                                        ' produces entries, but with an empty cModName and
                                        ' cMenuSlot.
                                        If ("[" & aCusDmods(ListItem).cModule & "]" = Dwl.SectionName(aListNum)) Then

                                            ' The four characters after the type pick which group
                                            ' of the record's fields is copied. The same seventeen
                                            ' component names are handled in both passes, and any
                                            ' other text falls to Case Else.
                                            Select Case sComponent
                                                ' _mod reads nothing from the customer record. The
                                                ' entry's value is therefore sSrvValue, which was
                                                ' cleared for this key and is empty when no licence
                                                ' matched, so the filter below then adds nothing for
                                                ' _mod.
                                                Case "_mod"
                                                    ' _mod takes version, action, display, install,
                                                    ' required, size, value and folder from the server
                                                    ' licence found above, not from the customer record.
                                                    ' Its order still comes from the customer record
                                                    ' when the entry is stored.
                                                    sDwlModComponent = "_mod"
                                                    sDwlModVersion = sSrvVersion
                                                    sDwlAction = sSrvAction
                                                    sDwlParam = sAction2
                                                    sDisplay = sSrvDisplay
                                                    sInstall = sSrvInstall
                                                    sRequired = sSrvRequired
                                                    sSize = sSrvSize
                                                    ' Because the value comes from the licence, a
                                                    ' licence value of "NA" or an empty one blocks the
                                                    ' _mod entry even when a customer record matches the
                                                    ' section.
                                                    sDwlValue = sSrvValue
                                                    sFolder = sSrvFolder

                                                ' Every other component reads its own set of fields
                                                ' from the customer record. The folder is the
                                                ' record's single cFolder, shared by all of that
                                                ' module's components.
                                                Case "_app"
                                                    ' _app copies the record's cApp_ fields. The
                                                    ' branches below follow the same pattern, each with
                                                    ' its own field prefix, so adding a component means
                                                    ' adding a matching branch to both passes.
                                                    sDwlModComponent = "_app"
                                                    sDwlModVersion = aCusDmods(ListItem).cApp_Version
                                                    sDwlAction = aCusDmods(ListItem).cApp_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cApp_Display
                                                    sInstall = aCusDmods(ListItem).cApp_Install
                                                    sRequired = aCusDmods(ListItem).cApp_Required
                                                    sSize = aCusDmods(ListItem).cApp_Size
                                                    sDwlValue = aCusDmods(ListItem).cApp_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_exe"
                                                    sDwlModComponent = "_exe"
                                                    sDwlModVersion = aCusDmods(ListItem).cExe_Version
                                                    sDwlAction = aCusDmods(ListItem).cExe_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cExe_Display
                                                    sInstall = aCusDmods(ListItem).cExe_Install
                                                    sRequired = aCusDmods(ListItem).cExe_Required
                                                    sSize = aCusDmods(ListItem).cExe_Size
                                                    sDwlValue = aCusDmods(ListItem).cExe_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_lic"
                                                    sDwlModComponent = "_lic"
                                                    sDwlModVersion = aCusDmods(ListItem).cLic_Version
                                                    sDwlAction = aCusDmods(ListItem).cLic_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cLic_Display
                                                    sInstall = aCusDmods(ListItem).cLic_Install
                                                    sRequired = aCusDmods(ListItem).cLic_Required
                                                    sSize = aCusDmods(ListItem).cLic_Size
                                                    sDwlValue = aCusDmods(ListItem).cLic_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_dba"
                                                    sDwlModComponent = "_dba"
                                                    sDwlModVersion = aCusDmods(ListItem).cDba_Version
                                                    sDwlAction = aCusDmods(ListItem).cDba_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cDba_Display
                                                    sInstall = aCusDmods(ListItem).cDba_Install
                                                    sRequired = aCusDmods(ListItem).cDba_Required
                                                    sSize = aCusDmods(ListItem).cDba_Size
                                                    sDwlValue = aCusDmods(ListItem).cDba_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_pdf"
                                                    sDwlModComponent = "_pdf"
                                                    sDwlModVersion = aCusDmods(ListItem).cPdf_Version
                                                    sDwlAction = aCusDmods(ListItem).cPdf_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cPdf_Display
                                                    sInstall = aCusDmods(ListItem).cPdf_Install
                                                    sRequired = aCusDmods(ListItem).cPdf_Required
                                                    sSize = aCusDmods(ListItem).cPdf_Size
                                                    sDwlValue = aCusDmods(ListItem).cPdf_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_mnu"
                                                    sDwlModComponent = "_mnu"
                                                    sDwlModVersion = aCusDmods(ListItem).cMnu_Version
                                                    sDwlAction = aCusDmods(ListItem).cMnu_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cMnu_Display
                                                    sInstall = aCusDmods(ListItem).cMnu_Install
                                                    sRequired = aCusDmods(ListItem).cMnu_Required
                                                    sSize = aCusDmods(ListItem).cMnu_Size
                                                    sDwlValue = aCusDmods(ListItem).cMnu_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tip"
                                                    sDwlModComponent = "_tip"
                                                    sDwlModVersion = aCusDmods(ListItem).cTip_Version
                                                    sDwlAction = aCusDmods(ListItem).cTip_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTip_Display
                                                    sInstall = aCusDmods(ListItem).cTip_Install
                                                    sRequired = aCusDmods(ListItem).cTip_Required
                                                    sSize = aCusDmods(ListItem).cTip_Size
                                                    sDwlValue = aCusDmods(ListItem).cTip_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_txt"
                                                    sDwlModComponent = "_txt"
                                                    sDwlModVersion = aCusDmods(ListItem).cTxt_Version
                                                    sDwlAction = aCusDmods(ListItem).cTxt_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTxt_Display
                                                    sInstall = aCusDmods(ListItem).cTxt_Install
                                                    sRequired = aCusDmods(ListItem).cTxt_Required
                                                    sSize = aCusDmods(ListItem).cTxt_Size
                                                    sDwlValue = aCusDmods(ListItem).cTxt_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_p01"
                                                    sDwlModComponent = "_p01"
                                                    sDwlModVersion = aCusDmods(ListItem).cP01_Version
                                                    sDwlAction = aCusDmods(ListItem).cP01_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cP01_Display
                                                    sInstall = aCusDmods(ListItem).cP01_Install
                                                    sRequired = aCusDmods(ListItem).cP01_Required
                                                    sSize = aCusDmods(ListItem).cP01_Size
                                                    sDwlValue = aCusDmods(ListItem).cP01_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_p02"
                                                    sDwlModComponent = "_p02"
                                                    sDwlModVersion = aCusDmods(ListItem).cP02_Version
                                                    sDwlAction = aCusDmods(ListItem).cP02_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cP02_Display
                                                    sInstall = aCusDmods(ListItem).cP02_Install
                                                    sRequired = aCusDmods(ListItem).cP02_Required
                                                    sSize = aCusDmods(ListItem).cP02_Size
                                                    sDwlValue = aCusDmods(ListItem).cP02_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_p03"
                                                    sDwlModComponent = "_p03"
                                                    sDwlModVersion = aCusDmods(ListItem).cP03_Version
                                                    sDwlAction = aCusDmods(ListItem).cP03_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cP03_Display
                                                    sInstall = aCusDmods(ListItem).cP03_Install
                                                    sRequired = aCusDmods(ListItem).cP03_Required
                                                    sSize = aCusDmods(ListItem).cP03_Size
                                                    sDwlValue = aCusDmods(ListItem).cP03_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tg1"
                                                    sDwlModComponent = "_tg1"
                                                    sDwlModVersion = aCusDmods(ListItem).cTg1_Version
                                                    sDwlAction = aCusDmods(ListItem).cTg1_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTg1_Display
                                                    sInstall = aCusDmods(ListItem).cTg1_Install
                                                    sRequired = aCusDmods(ListItem).cTg1_Required
                                                    sSize = aCusDmods(ListItem).cTg1_Size
                                                    sDwlValue = aCusDmods(ListItem).cTg1_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tg2"
                                                    sDwlModComponent = "_tg2"
                                                    sDwlModVersion = aCusDmods(ListItem).cTg2_Version
                                                    sDwlAction = aCusDmods(ListItem).cTg2_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTg2_Display
                                                    sInstall = aCusDmods(ListItem).cTg2_Install
                                                    sRequired = aCusDmods(ListItem).cTg2_Required
                                                    sSize = aCusDmods(ListItem).cTg2_Size
                                                    sDwlValue = aCusDmods(ListItem).cTg2_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tg3"
                                                    sDwlModComponent = "_tg3"
                                                    sDwlModVersion = aCusDmods(ListItem).cTg3_Version
                                                    sDwlAction = aCusDmods(ListItem).cTg3_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTg3_Display
                                                    sInstall = aCusDmods(ListItem).cTg3_Install
                                                    sRequired = aCusDmods(ListItem).cTg3_Required
                                                    sSize = aCusDmods(ListItem).cTg3_Size
                                                    sDwlValue = aCusDmods(ListItem).cTg3_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tg4"
                                                    sDwlModComponent = "_tg4"
                                                    sDwlModVersion = aCusDmods(ListItem).cTg4_Version
                                                    sDwlAction = aCusDmods(ListItem).cTg4_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTg4_Display
                                                    sInstall = aCusDmods(ListItem).cTg4_Install
                                                    sRequired = aCusDmods(ListItem).cTg4_Required
                                                    sSize = aCusDmods(ListItem).cTg4_Size
                                                    sDwlValue = aCusDmods(ListItem).cTg4_Value
                                                    sFolder = aCusDmods(ListItem).cFolder

                                                Case "_tg5"
                                                    sDwlModComponent = "_tg5"
                                                    sDwlModVersion = aCusDmods(ListItem).cTg5_Version
                                                    sDwlAction = aCusDmods(ListItem).cTg5_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aCusDmods(ListItem).cTg5_Display
                                                    sInstall = aCusDmods(ListItem).cTg5_Install
                                                    sRequired = aCusDmods(ListItem).cTg5_Required
                                                    sSize = aCusDmods(ListItem).cTg5_Size
                                                    sDwlValue = aCusDmods(ListItem).cTg5_Value
                                                    sFolder = aCusDmods(ListItem).cFolder
                                                ' Case Else clears only sDwlValue. The other
                                                ' per-part values keep the previous branch's text,
                                                ' but with an empty value the filter below adds no
                                                ' entry, so that stale text never reaches
                                                ' aDmodsOnServer.
                                                Case Else
                                                    sDwlValue = ""
                                            End Select

                                            ' An empty value or "NA" means this part is not
                                            ' offered for the module, and nothing is added. Any
                                            ' other value adds one entry.
                                            Select Case sDwlValue
                                                ' An empty value leaves both nDmodsOnServer and the
                                                ' array unchanged.
                                                Case ""

                                                ' The literal "NA" is skipped in the same way as an
                                                ' empty value.
                                                Case "NA"

                                                Case Else
                                                    ' Slot 0 already exists from the reset above, so the
                                                    ' first entry fills it without a ReDim, and each
                                                    ' later entry grows the array by one first. Once
                                                    ' anything is added, the upper bound stays at
                                                    ' nDmodsOnServer minus 1. For example, with three
                                                    ' entries nDmodsOnServer is 3 and UBound is 2.
                                                    ' Preserve keeps the entries already filled.
                                                    If (nDmodsOnServer <> 0) Then
                                                        ' The array grows before the slot is filled, so the
                                                        ' new slot is at index nDmodsOnServer. With two
                                                        ' entries already filled, nDmodsOnServer is 2, ReDim
                                                        ' Preserve makes indexes 0 to 2, and this entry goes
                                                        ' into index 2.
                                                        ReDim Preserve aDmodsOnServer(nDmodsOnServer)
                                                    End If

                                                    ' Order comes from the matched customer record.
                                                    ' Tags, the second menu slot and all progress flags
                                                    ' start blank or False for every new entry, and
                                                    ' later stages fill them in.
                                                    aDmodsOnServer(nDmodsOnServer).cModOrder = aCusDmods(ListItem).cOrder
                                                    ' sMenuSlot is empty when no licence matched the
                                                    ' section, so such entries carry no menu slot.
                                                    aDmodsOnServer(nDmodsOnServer).cMenuSlot = sMenuSlot
                                                    aDmodsOnServer(nDmodsOnServer).cMenuSlot2 = ""
                                                    ' cModName comes from the licence, not from
                                                    ' aCusDmods(ListItem).cModule. When a licence
                                                    ' matched, both name the same module, because both
                                                    ' were compared with the same section name.
                                                    aDmodsOnServer(nDmodsOnServer).cModName = sDwlModName      ' note, this is module
                                                    ' cModComponent is always one of the seventeen tags
                                                    ' set by the Case branches, since the Case Else path
                                                    ' leaves the value empty and adds no entry.
                                                    aDmodsOnServer(nDmodsOnServer).cModComponent = sDwlModComponent
                                                    aDmodsOnServer(nDmodsOnServer).cModVersion = sDwlModVersion
                                                    aDmodsOnServer(nDmodsOnServer).cModAction1 = sDwlAction
                                                    ' cModAction1 holds the component's own action from
                                                    ' the record or licence. cModAction2 holds the
                                                    ' second "|" field of the key's value from the
                                                    ' downloaded list.
                                                    aDmodsOnServer(nDmodsOnServer).cModAction2 = sAction2
                                                    ' Display, install, required and size are copied as
                                                    ' text, without any check. An empty field in the
                                                    ' record is stored as empty.
                                                    aDmodsOnServer(nDmodsOnServer).cModDisplay = sDisplay
                                                    aDmodsOnServer(nDmodsOnServer).cModInstall = sInstall
                                                    aDmodsOnServer(nDmodsOnServer).cModRequired = sRequired
                                                    aDmodsOnServer(nDmodsOnServer).cModSize = sSize
                                                    ' cModValue is never empty and never "NA", because
                                                    ' those values were filtered out above.
                                                    aDmodsOnServer(nDmodsOnServer).cModValue = sDwlValue
                                                    ' The folder is the record's cFolder for every
                                                    ' component except _mod. In this pass a _mod entry
                                                    ' gets the licence's cFolder.
                                                    aDmodsOnServer(nDmodsOnServer).cModFolder = sFolder
                                                    ' The tags stay empty here for every entry. The
                                                    ' record's Tg1 to Tg5 fields are read only as the
                                                    ' separate _tg1 to _tg5 components, and each of
                                                    ' those makes its own entry.
                                                    aDmodsOnServer(nDmodsOnServer).cModTag1 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag2 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag3 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag4 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag5 = ""
                                                    ' Each new entry starts with all progress flags
                                                    ' False, whatever state an earlier entry for the
                                                    ' same module is in.
                                                    aDmodsOnServer(nDmodsOnServer).lModMenuDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lModMenuDone2 = False
                                                    aDmodsOnServer(nDmodsOnServer).lDownloadDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lInstallDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lModError = False
                                                    aDmodsOnServer(nDmodsOnServer).lModDone = False

                                                    ' The count rises only after the slot is filled, so
                                                    ' it always equals the number of filled entries and
                                                    ' points at the next slot to use.
                                                    nDmodsOnServer = nDmodsOnServer + 1
                                            End Select

                                        End If
                                    Next

                                    ' Go through the available updates in the data folder
                                    For ListItem = LBound(aDmods) To UBound(aDmods)
                                        ' This pass runs after the customer records. A module
                                        ' found in both aCusDmods and aDmods therefore gets one
                                        ' entry from each, customer entry first.
                                        If ("[" & aDmods(ListItem).cModule & "]" = Dwl.SectionName(aListNum)) Then

                                            ' If it is from the server, set the next value, otherwise set the current folder that we've got
                                            Select Case sComponent

                                                ' _mod takes version, action and the other values
                                                ' from the server licence found above, not from the
                                                ' data record.
                                                Case "_mod"
                                                    sDwlModComponent = "_mod"
                                                    sDwlModVersion = sSrvVersion
                                                    sDwlAction = sSrvAction
                                                    sDwlParam = sAction2
                                                    sDisplay = sSrvDisplay
                                                    sInstall = sSrvInstall
                                                    sRequired = sSrvRequired
                                                    sSize = sSrvSize
                                                    sDwlValue = sSrvValue
                                                    sFolder = sSrvFolder
                                                    ' This second assignment replaces the licence folder
                                                    ' set on the line above. A _mod entry from the data
                                                    ' pass therefore carries the data record's cFolder,
                                                    ' while a _mod entry from the customer pass carries
                                                    ' the licence's cFolder.
                                                    sFolder = aDmods(ListItem).cFolder

                                                ' As with customer records, each other component
                                                ' reads its own set of fields from the data record
                                                ' and shares the record's single cFolder.
                                                Case "_app"
                                                    ' The data pass reads the same field groups as the
                                                    ' customer pass, but from aDmods(ListItem). A module
                                                    ' that has a data record but no customer record can
                                                    ' still add entries for this key.
                                                    sDwlModComponent = "_app"
                                                    sDwlModVersion = aDmods(ListItem).cApp_Version
                                                    sDwlAction = aDmods(ListItem).cApp_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cApp_Display
                                                    sInstall = aDmods(ListItem).cApp_Install
                                                    sRequired = aDmods(ListItem).cApp_Required
                                                    sSize = aDmods(ListItem).cApp_Size
                                                    sDwlValue = aDmods(ListItem).cApp_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_exe"
                                                    sDwlModComponent = "_exe"
                                                    sDwlModVersion = aDmods(ListItem).cExe_Version
                                                    sDwlAction = aDmods(ListItem).cExe_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cExe_Display
                                                    sInstall = aDmods(ListItem).cExe_Install
                                                    sRequired = aDmods(ListItem).cExe_Required
                                                    sSize = aDmods(ListItem).cExe_Size
                                                    sDwlValue = aDmods(ListItem).cExe_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_lic"
                                                    sDwlModComponent = "_lic"
                                                    sDwlModVersion = aDmods(ListItem).cLic_Version
                                                    sDwlAction = aDmods(ListItem).cLic_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cLic_Display
                                                    sInstall = aDmods(ListItem).cLic_Install
                                                    sRequired = aDmods(ListItem).cLic_Required
                                                    sSize = aDmods(ListItem).cLic_Size
                                                    sDwlValue = aDmods(ListItem).cLic_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_dba"
                                                    sDwlModComponent = "_dba"
                                                    sDwlModVersion = aDmods(ListItem).cDba_Version
                                                    sDwlAction = aDmods(ListItem).cDba_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cDba_Display
                                                    sInstall = aDmods(ListItem).cDba_Install
                                                    sRequired = aDmods(ListItem).cDba_Required
                                                    sSize = aDmods(ListItem).cDba_Size
                                                    sDwlValue = aDmods(ListItem).cDba_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_pdf"
                                                    sDwlModComponent = "_pdf"
                                                    sDwlModVersion = aDmods(ListItem).cPdf_Version
                                                    sDwlAction = aDmods(ListItem).cPdf_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cPdf_Display
                                                    sInstall = aDmods(ListItem).cPdf_Install
                                                    sRequired = aDmods(ListItem).cPdf_Required
                                                    sSize = aDmods(ListItem).cPdf_Size
                                                    sDwlValue = aDmods(ListItem).cPdf_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_mnu"
                                                    sDwlModComponent = "_mnu"
                                                    sDwlModVersion = aDmods(ListItem).cMnu_Version
                                                    sDwlAction = aDmods(ListItem).cMnu_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cMnu_Display
                                                    sInstall = aDmods(ListItem).cMnu_Install
                                                    sRequired = aDmods(ListItem).cMnu_Required
                                                    sSize = aDmods(ListItem).cMnu_Size
                                                    sDwlValue = aDmods(ListItem).cMnu_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tip"
                                                    sDwlModComponent = "_tip"
                                                    sDwlModVersion = aDmods(ListItem).cTip_Version
                                                    sDwlAction = aDmods(ListItem).cTip_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTip_Display
                                                    sInstall = aDmods(ListItem).cTip_Install
                                                    sRequired = aDmods(ListItem).cTip_Required
                                                    sSize = aDmods(ListItem).cTip_Size
                                                    sDwlValue = aDmods(ListItem).cTip_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_txt"
                                                    sDwlModComponent = "_txt"
                                                    sDwlModVersion = aDmods(ListItem).cTxt_Version
                                                    sDwlAction = aDmods(ListItem).cTxt_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTxt_Display
                                                    sInstall = aDmods(ListItem).cTxt_Install
                                                    sRequired = aDmods(ListItem).cTxt_Required
                                                    sSize = aDmods(ListItem).cTxt_Size
                                                    sDwlValue = aDmods(ListItem).cTxt_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_p01"
                                                    sDwlModComponent = "_p01"
                                                    sDwlModVersion = aDmods(ListItem).cP01_Version
                                                    sDwlAction = aDmods(ListItem).cP01_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cP01_Display
                                                    sInstall = aDmods(ListItem).cP01_Install
                                                    sRequired = aDmods(ListItem).cP01_Required
                                                    sSize = aDmods(ListItem).cP01_Size
                                                    sDwlValue = aDmods(ListItem).cP01_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_p02"
                                                    sDwlModComponent = "_p02"
                                                    sDwlModVersion = aDmods(ListItem).cP02_Version
                                                    sDwlAction = aDmods(ListItem).cP02_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cP02_Display
                                                    sInstall = aDmods(ListItem).cP02_Install
                                                    sRequired = aDmods(ListItem).cP02_Required
                                                    sSize = aDmods(ListItem).cP02_Size
                                                    sDwlValue = aDmods(ListItem).cP02_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_p03"
                                                    sDwlModComponent = "_p03"
                                                    sDwlModVersion = aDmods(ListItem).cP03_Version
                                                    sDwlAction = aDmods(ListItem).cP03_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cP03_Display
                                                    sInstall = aDmods(ListItem).cP03_Install
                                                    sRequired = aDmods(ListItem).cP03_Required
                                                    sSize = aDmods(ListItem).cP03_Size
                                                    sDwlValue = aDmods(ListItem).cP03_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tg1"
                                                    sDwlModComponent = "_tg1"
                                                    sDwlModVersion = aDmods(ListItem).cTg1_Version
                                                    sDwlAction = aDmods(ListItem).cTg1_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTg1_Display
                                                    sInstall = aDmods(ListItem).cTg1_Install
                                                    sRequired = aDmods(ListItem).cTg1_Required
                                                    sSize = aDmods(ListItem).cTg1_Size
                                                    sDwlValue = aDmods(ListItem).cTg1_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tg2"
                                                    sDwlModComponent = "_tg2"
                                                    sDwlModVersion = aDmods(ListItem).cTg2_Version
                                                    sDwlAction = aDmods(ListItem).cTg2_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTg2_Display
                                                    sInstall = aDmods(ListItem).cTg2_Install
                                                    sRequired = aDmods(ListItem).cTg2_Required
                                                    sSize = aDmods(ListItem).cTg2_Size
                                                    sDwlValue = aDmods(ListItem).cTg2_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tg3"
                                                    sDwlModComponent = "_tg3"
                                                    sDwlModVersion = aDmods(ListItem).cTg3_Version
                                                    sDwlAction = aDmods(ListItem).cTg3_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTg3_Display
                                                    sInstall = aDmods(ListItem).cTg3_Install
                                                    sRequired = aDmods(ListItem).cTg3_Required
                                                    sSize = aDmods(ListItem).cTg3_Size
                                                    sDwlValue = aDmods(ListItem).cTg3_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tg4"
                                                    sDwlModComponent = "_tg4"
                                                    sDwlModVersion = aDmods(ListItem).cTg4_Version
                                                    sDwlAction = aDmods(ListItem).cTg4_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTg4_Display
                                                    sInstall = aDmods(ListItem).cTg4_Install
                                                    sRequired = aDmods(ListItem).cTg4_Required
                                                    sSize = aDmods(ListItem).cTg4_Size
                                                    sDwlValue = aDmods(ListItem).cTg4_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case "_tg5"
                                                    sDwlModComponent = "_tg5"
                                                    sDwlModVersion = aDmods(ListItem).cTg5_Version
                                                    sDwlAction = aDmods(ListItem).cTg5_Action
                                                    sDwlParam = sAction2
                                                    sDisplay = aDmods(ListItem).cTg5_Display
                                                    sInstall = aDmods(ListItem).cTg5_Install
                                                    sRequired = aDmods(ListItem).cTg5_Required
                                                    sSize = aDmods(ListItem).cTg5_Size
                                                    sDwlValue = aDmods(ListItem).cTg5_Value
                                                    sFolder = aDmods(ListItem).cFolder

                                                Case Else
                                                    ' As in the customer pass, only the value is
                                                    ' cleared, and that alone is enough to stop an entry
                                                    ' for an unknown component.
                                                    sDwlValue = ""

                                            End Select

                                            ' Same filter as for customer records: an empty value
                                            ' or "NA" skips the part.
                                            Select Case sDwlValue
                                                ' An empty value adds nothing in this pass either. A
                                                ' module found only in aDmods, with an empty field
                                                ' for this part, produces no entry.
                                                Case ""

                                                Case "NA"

                                                Case Else
                                                    ' Same growth rule as for customer records. Slot 0
                                                    ' is filled without growing, and each later entry
                                                    ' adds one slot, so UBound stays at nDmodsOnServer
                                                    ' minus 1.
                                                    If (nDmodsOnServer <> 0) Then
                                                        ' If the customer pass already added one entry for
                                                        ' this key, nDmodsOnServer is 1. The data record's
                                                        ' entry then grows the array to indexes 0 and 1 and
                                                        ' fills index 1.
                                                        ReDim Preserve aDmodsOnServer(nDmodsOnServer)
                                                    End If

                                                    ' Order here comes from the data record, not from
                                                    ' any customer record for the same module.
                                                    aDmodsOnServer(nDmodsOnServer).cModOrder = aDmods(ListItem).cOrder
                                                    ' The menu slot and module name come from the same
                                                    ' licence lookup as in the customer pass, so both
                                                    ' entries for one key share them.
                                                    aDmodsOnServer(nDmodsOnServer).cMenuSlot = sMenuSlot
                                                    aDmodsOnServer(nDmodsOnServer).cMenuSlot2 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModName = sDwlModName      ' note, this is module
                                                    aDmodsOnServer(nDmodsOnServer).cModComponent = sDwlModComponent
                                                    aDmodsOnServer(nDmodsOnServer).cModVersion = sDwlModVersion
                                                    aDmodsOnServer(nDmodsOnServer).cModAction1 = sDwlAction
                                                    aDmodsOnServer(nDmodsOnServer).cModAction2 = sAction2
                                                    aDmodsOnServer(nDmodsOnServer).cModDisplay = sDisplay
                                                    aDmodsOnServer(nDmodsOnServer).cModInstall = sInstall
                                                    aDmodsOnServer(nDmodsOnServer).cModRequired = sRequired
                                                    aDmodsOnServer(nDmodsOnServer).cModSize = sSize
                                                    aDmodsOnServer(nDmodsOnServer).cModValue = sDwlValue
                                                    ' Here sFolder is always the data record's cFolder,
                                                    ' including for _mod.
                                                    aDmodsOnServer(nDmodsOnServer).cModFolder = sFolder
                                                    aDmodsOnServer(nDmodsOnServer).cModTag1 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag2 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag3 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag4 = ""
                                                    aDmodsOnServer(nDmodsOnServer).cModTag5 = ""
                                                    aDmodsOnServer(nDmodsOnServer).lModMenuDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lModMenuDone2 = False
                                                    aDmodsOnServer(nDmodsOnServer).lDownloadDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lInstallDone = False
                                                    aDmodsOnServer(nDmodsOnServer).lModError = False
                                                    aDmodsOnServer(nDmodsOnServer).lModDone = False

                                                    ' Both passes share nDmodsOnServer, so the count
                                                    ' keeps rising across customer entries and data
                                                    ' entries for all sections and never restarts within
                                                    ' one call.
                                                    nDmodsOnServer = nDmodsOnServer + 1
                                            End Select

                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next

                ' When nothing was added, slot 0 is still the blank placeholder. The log is
                ' written, and True returned, only when at least one real entry exists.
                If nDmodsOnServer > 0 Then
                    ' The log is written only in debug mode. Otherwise the function goes straight
                    ' to returning True.
                    If lDebugMode Then
                        thisFile = ""
                        ' The log has a fixed name in the log folder under cDataFolder, so every
                        ' debug run writes to the same file.
                        thisFile = cDataFolder & "\" & cLogFolder & "\aDmodsOnServer_log.txt"
                        ' File.Delete does nothing when the file is absent. Each debug run
                        ' therefore starts a fresh log instead of adding to the previous one.
                        File.Delete(thisFile)
                        ' aListNum walks the entries from 0 to UBound, which is nDmodsOnServer
                        ' minus 1. Each filled entry is logged exactly once, and the loop never
                        ' reaches a slot beyond them.
                        For aListNum = LBound(aDmodsOnServer) To UBound(aDmodsOnServer)
                            ' The line is rebuilt from empty for each entry, so no text carries
                            ' over from one entry's line to the next.
                            thisDownloadToAdd = ""
                            ' Each log line has 13 fields separated by "|", starting with the
                            ' module name. The order matches the assignments below, so anything
                            ' that reads the log depends on it.
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModName & "|"
                            ' Version and component are joined with no separator, so version "3"
                            ' of "_app" appears in one field as "3_app".
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModVersion & aDmodsOnServer(aListNum).cModComponent & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModOrder & "|"
                            ' Entries whose section matched no licence show an empty menu slot
                            ' field here, next to an empty module name in the first field.
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cMenuSlot & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cMenuSlot2 & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModAction1 & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModAction2 & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModDisplay & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModInstall & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModRequired & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModSize & "|"
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModValue & "|"
                            ' The folder ends the line with no trailing separator. Twelve "|"
                            ' characters separate the thirteen fields, provided no field itself
                            ' contains "|".
                            thisDownloadToAdd = thisDownloadToAdd & aDmodsOnServer(aListNum).cModFolder

                            ' One line is written per entry, in the order the entries were added:
                            ' customer records first, then data records, for each section in turn.
                            Call DumpToFile(thisDownloadToAdd, thisFile)
                        Next
                    End If

                    ' True is set only after the debug log is written. In debug mode, an exception
                    ' while writing the log ends in the Catch and leaves the result False.
                    PopulateRawToDoList = True
                Else
                    ' This path is reached when the customer matched but no key gave a value other
                    ' than empty or "NA". In pbM01_Click a False result closes the progress
                    ' message and reports "System already up-to-date".
                    PopulateRawToDoList = False
                End If
            Else
                ' This is the only path that tells the user anything. An empty list for the right
                ' customer returns False silently.
                PopulateRawToDoList = False
                ' The header, text, picture and button mode are set before ShowMessage, in the
                ' same way pbM01_Click prepares its own messages.
                cMessageHeader = "Updates"
                cMessageText = "Wrong company"
                nMessagePict = nPicError
                nMessageMode = nButOk
                ' pbM01_Click also passes True for its OK messages. There, False is passed only
                ' for the progress message shown while connecting.
                Call ShowMessage(True)
            End If

        Catch ex As Exception
        End Try

    End Function

#End Region

End Class
