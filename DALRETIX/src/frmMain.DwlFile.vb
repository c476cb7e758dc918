Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Check and CreateDownload File"
    ''' <summary>
    ''' Brings the download list in line with the licensed modules and returns True when the list
    ''' may be used by this customer. It returns False and shows an error when the stored Name or
    ''' Code belongs to someone else. It also returns True when nothing had to be added.
    ''' </summary>
    Private Function CheckCreateDwlFile() As Boolean
        Dim bResult As Boolean
        Dim cAppVer As String = ""
        Dim cKeyRec As String = ""
        Dim cKVal As String = ""

        Dim mIndex As Integer = 0

        Dim bOkCompny As Boolean = True
        Dim bMod_ConfCreate As Boolean = False

        Dim cModule As String = ""
        Dim cAppAct As String = ""

        Dim cMenu As String

        ' Taken once, so every entry written in this run carries the same timestamp, even across
        ' modules.
        Dim tNow As String = Format(Now, cNowFormat)

        Dim iFrom As Integer = 0

        cMenu = ""

        ' Dwl must be loaded before the identity check, because both the check and the later
        ' ReadFrom/SectionExists calls work on it.
        cDalretixDwl.LoadIniFile(Dwl)

        bOkCompny = True
        ' Only the section at index 1 is inspected. If that section is not [Downloads], no
        ' identity check happens and bOkCompny stays True.
        iFrom = 1
        ' A list with no Name or Code keys passes the check, so a new list gets filled and then
        ' stamped with this customer.
        For mIndex = 1 To Dwl.NumItems(iFrom)
            ' Check if all download records refer to the correct customer account        
            If Dwl.SectionName(iFrom) = "[Downloads]" Then
                cKeyRec = cDalretixDwl.ListItemKey(Dwl, Dwl.SectionName(iFrom), mIndex)
                If cKeyRec <> "" Then
                    ' Values in [Downloads] are stored with Encrypt and cSeedDefault (see the
                    ' stamping below), so the same seed must be used here or every comparison
                    ' fails.
                    cKVal = Decrypt(cDalretixDwl.ReadFrom(Dwl, Dwl.SectionName(iFrom), cKeyRec), cSeedDefault)
                    Select Case cKeyRec
                        ' Keys other than Name and Code are ignored, and the first mismatch ends
                        ' the scan.
                        Case "Name"
                            If cKVal = LocCusInfo.cusName Then
                                ' A matching Name only moves on to the next key; ownership is
                                ' decided by mismatches, not by matches.
                                Continue For
                            Else
                                bOkCompny = False
                                Exit For
                            End If
                        Case "Code"
                            If cKVal <> LocCusInfo.cusCode Then
                                bOkCompny = False
                                Exit For
                            End If
                    End Select
                End If
            End If
        Next

        ' From here on, iFrom no longer means a section index; it is reused as the index into
        ' aSrvLicense.
        If bOkCompny Then

            ' --- Section : MBuilder Prevision Modules
            For iFrom = LBound(aSrvLicense) To UBound(aSrvLicense)       ' 1 For each Module, check if in mcs file there are already seted record
                ' Section names are the module name in brackets, for example module "ABC" gives
                ' "[ABC]". The same bracketed form is compared against aCusDmods and aDmods below.
                cModule = "[" & aSrvLicense(iFrom).cModule & "]"             ' look only for Standard Module entries (Dashboard and Menus versions)
                ' SectionExists returns -1 when the section is missing. A newly created section
                ' also counts as a change, so identity gets stamped and the file is written.
                If cDalretixDwl.SectionExists(Dwl, cModule) = -1 Then
                    bMod_ConfCreate = True
                    cDalretixDwl.CreateNewSection(Dwl, cModule)
                End If

                ' This menu from the license entry goes into every component entry written for
                ' this module in the same pass.
                cMenu = aSrvLicense(iFrom).cMenu
                ' The module key has no suffix, for example cVersion "3" and cModType "M" give key
                ' "3M". Component keys below always end in a suffix, so they cannot clash with it.
                cAppVer = aSrvLicense(iFrom).cVersion & aSrvLicense(iFrom).cModType
                ' The value has five fields joined by "|": action, the same action again, menu,
                ' timestamp, value. For example "A1|A1|Main|<tNow>|V".
                cAppAct = aSrvLicense(iFrom).cAction & "|" & aSrvLicense(iFrom).cAction & "|" & cMenu & "|" & tNow & "|" & aSrvLicense(iFrom).cValue
                ' --- Check if Module version section exist
                If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                    bMod_ConfCreate = True               ' With the version here every App that goes inside, has hidden the version for a control
                    cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)  ' why even if the version of all apps si the same ??
                End If

                ' Section of Modules fom the CusPrevision (SMC file) - It creates the multiple version of all apps
                For mIndex = LBound(aCusDmods) To UBound(aCusDmods)      ' 2 Inside Server Module, check modules from the cDmods (CMC file) have recorded the versions
                    ' Check apps of the same module recorded in CMC file
                    ' -----------------------------------------------------------------------------------------
                    If "[" & aCusDmods(mIndex).cModule & "]" = cModule Then
                        ' ----------------------------- Application ------------------------------------
                        ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cApp_Version & "_app"
                        ' An action of "0000" means this component is skipped and nothing is
                        ' written for it. The jump goes to the next component's block.
                        If aCusDmods(mIndex).cApp_Action = "0000" Then
                            GoTo Check1
                        End If
                        ' Same five-field layout as the module entry, but built from the
                        ' component's own action and value.
                        cAppAct = aCusDmods(mIndex).cApp_Action & "|" & aCusDmods(mIndex).cApp_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cApp_Value
                        ' The key is the component version plus a type suffix, for example "2.0"
                        ' gives "2.0_app". Equal version numbers of different components therefore
                        ' get separate keys.
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Executable -------------------------------------
Check1:                 ' --- Check if the application version section exist
                        ' Check1 is reached both by falling through from the application block and
                        ' by its "0000" jump. Each label must sit right before the next
                        ' component's key assignment.
                        cAppVer = aCusDmods(mIndex).cExe_Version & "_exe"
                        If aCusDmods(mIndex).cExe_Action = "0000" Then
                            GoTo Check2
                        End If
                        cAppAct = aCusDmods(mIndex).cExe_Action & "|" & aCusDmods(mIndex).cExe_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cExe_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- License ----------------------------------------
Check2:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cLic_Version & "_lic"
                        If aCusDmods(mIndex).cLic_Action = "0000" Then
                            GoTo Check3
                        End If
                        cAppAct = aCusDmods(mIndex).cLic_Action & "|" & aCusDmods(mIndex).cLic_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cLic_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Database ---------------------------------------
Check3:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cDba_Version & "_dba"
                        If aCusDmods(mIndex).cDba_Action = "0000" Then
                            GoTo Check4
                        End If
                        cAppAct = aCusDmods(mIndex).cDba_Action & "|" & aCusDmods(mIndex).cDba_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cDba_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

Check4:                 ' --- Check if the application version section exist
                        ' The PDF component follows the same rules: the key gets suffix "_pdf",
                        ' and it is skipped on "0000".
                        cAppVer = aCusDmods(mIndex).cPdf_Version & "_pdf"
                        If aCusDmods(mIndex).cPdf_Action = "0000" Then
                            GoTo Check5
                        End If
                        cAppAct = aCusDmods(mIndex).cPdf_Action & "|" & aCusDmods(mIndex).cPdf_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cPdf_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Menu ----------------------------------------
Check5:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cMnu_Version & "_mnu"
                        If aCusDmods(mIndex).cMnu_Action = "0000" Then
                            GoTo Check6
                        End If
                        cAppAct = aCusDmods(mIndex).cMnu_Action & "|" & aCusDmods(mIndex).cMnu_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cMnu_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Tips ----------------------------------------
Check6:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cTip_Version & "_tip"
                        If aCusDmods(mIndex).cTip_Action = "0000" Then
                            GoTo Check7
                        End If
                        cAppAct = aCusDmods(mIndex).cTip_Action & "|" & aCusDmods(mIndex).cTip_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTip_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Texts ----------------------------------------
Check7:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cTxt_Version & "_txt"
                        If aCusDmods(mIndex).cTxt_Action = "0000" Then
                            GoTo Check8
                        End If
                        cAppAct = aCusDmods(mIndex).cTxt_Action & "|" & aCusDmods(mIndex).cTxt_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTxt_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 01 -----------------------------------
Check8:                 ' --- Check if the application version section exist
                        ' The program slots p01 to p03 each get their own suffix, so three program
                        ' versions can live side by side in one module section.
                        cAppVer = aCusDmods(mIndex).cP01_Version & "_p01"
                        If aCusDmods(mIndex).cP01_Action = "0000" Then
                            GoTo Check9
                        End If
                        cAppAct = aCusDmods(mIndex).cP01_Action & "|" & aCusDmods(mIndex).cP01_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cP01_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 02 -----------------------------------
Check9:                 ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cP02_Version & "_p02"
                        If aCusDmods(mIndex).cP02_Action = "0000" Then
                            GoTo Check10
                        End If
                        cAppAct = aCusDmods(mIndex).cP02_Action & "|" & aCusDmods(mIndex).cP02_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cP02_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 03 -----------------------------------
Check10:                ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cP03_Version & "_p03"
                        If aCusDmods(mIndex).cP03_Action = "0000" Then
                            GoTo Check11
                        End If
                        cAppAct = aCusDmods(mIndex).cP03_Action & "|" & aCusDmods(mIndex).cP03_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cP03_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 01 -----------------------------------
Check11:                ' --- Check if the application version section exist
                        ' The terminal slots tg1 to tg5 follow the same pattern, with suffixes
                        ' "_tg1" to "_tg5".
                        cAppVer = aCusDmods(mIndex).cTg1_Version & "_tg1"
                        If aCusDmods(mIndex).cTg1_Action = "0000" Then
                            GoTo Check12
                        End If
                        cAppAct = aCusDmods(mIndex).cTg1_Action & "|" & aCusDmods(mIndex).cTg1_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTg1_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 02 -----------------------------------
Check12:                ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cTg2_Version & "_tg2"
                        If aCusDmods(mIndex).cTg2_Action = "0000" Then
                            GoTo Check13
                        End If
                        cAppAct = aCusDmods(mIndex).cTg2_Action & "|" & aCusDmods(mIndex).cTg2_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTg2_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 03 -----------------------------------
Check13:                ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cTg3_Version & "_tg3"
                        If aCusDmods(mIndex).cTg3_Action = "0000" Then
                            GoTo Check14
                        End If
                        cAppAct = aCusDmods(mIndex).cTg3_Action & "|" & aCusDmods(mIndex).cTg3_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTg3_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 04 -----------------------------------
Check14:                ' --- Check if the application version section exist
                        cAppVer = aCusDmods(mIndex).cTg4_Version & "_tg4"
                        If aCusDmods(mIndex).cTg4_Action = "0000" Then
                            GoTo Check15
                        End If
                        cAppAct = aCusDmods(mIndex).cTg4_Action & "|" & aCusDmods(mIndex).cTg4_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTg4_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 05 -----------------------------------
Check15:                ' --- Check if the application version section exist
                        ' This is the last component of the record.
                        cAppVer = aCusDmods(mIndex).cTg5_Version & "_tg5"
                        If aCusDmods(mIndex).cTg5_Action = "0000" Then
                            ' Because this is the last block, "0000" here moves straight on to the
                            ' next aCusDmods record.
                            Continue For
                        End If
                        cAppAct = aCusDmods(mIndex).cTg5_Action & "|" & aCusDmods(mIndex).cTg5_Action & "|" & cMenu & "|" & tNow & "|" & aCusDmods(mIndex).cTg5_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If
                    End If
                Next

                ' Section of Modules fom the Prevision (DMC file) - It creates the multiple version of all apps
                For mIndex = LBound(aDmods) To UBound(aDmods)      ' 2 Inside Server Module, check modules from the cDmods have recorded the versions
                    ' Check apps of the same module recorded in DMC file
                    ' -----------------------------------------------------------------------------------------
                    If "[" & aDmods(mIndex).cModule & "]" = cModule Then
                        ' ----------------------------- Application ------------------------------------
                        ' --- Check if the application version section exist
                        cAppVer = aDmods(mIndex).cApp_Version & "_app"
                        ' The aDmods pass runs after the aCusDmods pass. When both hold the same
                        ' key for a module, the aCusDmods entry is kept, because existing keys are
                        ' not rewritten.
                        If aDmods(mIndex).cApp_Action = "0000" Then
                            ' The NewCheck labels mirror the Check labels of the loop above. A
                            ' jump must stay inside its own loop's labels.
                            GoTo NewCheck1
                        End If
                        ' Same five-field value layout as in the aCusDmods pass, with the menu
                        ' taken from the current license entry.
                        cAppAct = aDmods(mIndex).cApp_Action & "|" & aDmods(mIndex).cApp_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cApp_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Executable -------------------------------------
NewCheck1:              ' --- Check if the application version section exist
                        ' The key uses suffix "_exe", for example "2.0_exe".
                        cAppVer = aDmods(mIndex).cExe_Version & "_exe"
                        If aDmods(mIndex).cExe_Action = "0000" Then
                            GoTo NewCheck2
                        End If
                        cAppAct = aDmods(mIndex).cExe_Action & "|" & aDmods(mIndex).cExe_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cExe_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- License ----------------------------------------
NewCheck2:              ' --- Check if the application version section exist
                        ' The key uses suffix "_lic".
                        cAppVer = aDmods(mIndex).cLic_Version & "_lic"
                        If aDmods(mIndex).cLic_Action = "0000" Then
                            GoTo NewCheck3
                        End If
                        cAppAct = aDmods(mIndex).cLic_Action & "|" & aDmods(mIndex).cLic_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cLic_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Database ---------------------------------------
NewCheck3:              ' --- Check if the application version section exist
                        ' The key uses suffix "_dba".
                        cAppVer = aDmods(mIndex).cDba_Version & "_dba"
                        If aDmods(mIndex).cDba_Action = "0000" Then
                            GoTo NewCheck4
                        End If
                        cAppAct = aDmods(mIndex).cDba_Action & "|" & aDmods(mIndex).cDba_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cDba_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

NewCheck4:              ' --- Check if the application version section exist
                        ' The key uses suffix "_pdf".
                        cAppVer = aDmods(mIndex).cPdf_Version & "_pdf"
                        If aDmods(mIndex).cPdf_Action = "0000" Then
                            GoTo NewCheck5
                        End If
                        cAppAct = aDmods(mIndex).cPdf_Action & "|" & aDmods(mIndex).cPdf_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cPdf_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Menu ----------------------------------------
NewCheck5:              ' --- Check if the application version section exist
                        ' The key uses suffix "_mnu".
                        cAppVer = aDmods(mIndex).cMnu_Version & "_mnu"
                        If aDmods(mIndex).cMnu_Action = "0000" Then
                            GoTo NewCheck6
                        End If
                        cAppAct = aDmods(mIndex).cMnu_Action & "|" & aDmods(mIndex).cMnu_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cMnu_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Tips ----------------------------------------
NewCheck6:              ' --- Check if the application version section exist
                        ' The key uses suffix "_tip".
                        cAppVer = aDmods(mIndex).cTip_Version & "_tip"
                        If aDmods(mIndex).cTip_Action = "0000" Then
                            GoTo NewCheck7
                        End If
                        cAppAct = aDmods(mIndex).cTip_Action & "|" & aDmods(mIndex).cTip_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTip_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Texts ----------------------------------------
NewCheck7:              ' --- Check if the application version section exist
                        ' The key uses suffix "_txt".
                        cAppVer = aDmods(mIndex).cTxt_Version & "_txt"
                        If aDmods(mIndex).cTxt_Action = "0000" Then
                            GoTo NewCheck8
                        End If
                        cAppAct = aDmods(mIndex).cTxt_Action & "|" & aDmods(mIndex).cTxt_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTxt_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 01 -----------------------------------
NewCheck8:              ' --- Check if the application version section exist
                        ' The key uses suffix "_p01".
                        cAppVer = aDmods(mIndex).cP01_Version & "_p01"
                        If aDmods(mIndex).cP01_Action = "0000" Then
                            GoTo NewCheck9
                        End If
                        cAppAct = aDmods(mIndex).cP01_Action & "|" & aDmods(mIndex).cP01_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cP01_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 02 -----------------------------------
NewCheck9:              ' --- Check if the application version section exist
                        ' The key uses suffix "_p02".
                        cAppVer = aDmods(mIndex).cP02_Version & "_p02"
                        If aDmods(mIndex).cP02_Action = "0000" Then
                            GoTo NewCheck10
                        End If
                        cAppAct = aDmods(mIndex).cP02_Action & "|" & aDmods(mIndex).cP02_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cP02_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Program 03 -----------------------------------
NewCheck10:             ' --- Check if the application version section exist
                        ' The key uses suffix "_p03".
                        cAppVer = aDmods(mIndex).cP03_Version & "_p03"
                        If aDmods(mIndex).cP03_Action = "0000" Then
                            GoTo NewCheck11
                        End If
                        cAppAct = aDmods(mIndex).cP03_Action & "|" & aDmods(mIndex).cP03_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cP03_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 01 -----------------------------------
NewCheck11:             ' --- Check if the application version section exist
                        ' The key uses suffix "_tg1".
                        cAppVer = aDmods(mIndex).cTg1_Version & "_tg1"
                        If aDmods(mIndex).cTg1_Action = "0000" Then
                            GoTo NewCheck12
                        End If
                        cAppAct = aDmods(mIndex).cTg1_Action & "|" & aDmods(mIndex).cTg1_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTg1_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 02 -----------------------------------
NewCheck12:             ' --- Check if the application version section exist
                        ' The key uses suffix "_tg2".
                        cAppVer = aDmods(mIndex).cTg2_Version & "_tg2"
                        If aDmods(mIndex).cTg2_Action = "0000" Then
                            GoTo NewCheck13
                        End If
                        cAppAct = aDmods(mIndex).cTg2_Action & "|" & aDmods(mIndex).cTg2_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTg2_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 03 -----------------------------------
NewCheck13:             ' --- Check if the application version section exist
                        ' The key uses suffix "_tg3".
                        cAppVer = aDmods(mIndex).cTg3_Version & "_tg3"
                        If aDmods(mIndex).cTg3_Action = "0000" Then
                            GoTo NewCheck14
                        End If
                        cAppAct = aDmods(mIndex).cTg3_Action & "|" & aDmods(mIndex).cTg3_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTg3_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 04 -----------------------------------
NewCheck14:             ' --- Check if the application version section exist
                        ' The key uses suffix "_tg4".
                        cAppVer = aDmods(mIndex).cTg4_Version & "_tg4"
                        If aDmods(mIndex).cTg4_Action = "0000" Then
                            GoTo NewCheck15
                        End If
                        cAppAct = aDmods(mIndex).cTg4_Action & "|" & aDmods(mIndex).cTg4_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTg4_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If

                        ' ----------------------------- Terminal 05 -----------------------------------
NewCheck15:             ' --- Check if the application version section exist
                        ' The key uses suffix "_tg5". This is the last component of the record.
                        cAppVer = aDmods(mIndex).cTg5_Version & "_tg5"
                        If aDmods(mIndex).cTg5_Action = "0000" Then
                            ' Because this is the last block, "0000" here moves on to the next
                            ' aDmods record.
                            Continue For
                        End If
                        cAppAct = aDmods(mIndex).cTg5_Action & "|" & aDmods(mIndex).cTg5_Action & "|" & cMenu & "|" & tNow & "|" & aDmods(mIndex).cTg5_Value
                        If cDalretixDwl.ReadFrom(Dwl, cModule, cAppVer) = "" Then
                            bMod_ConfCreate = True                  ' In every version section create an item for every app that goes inside
                            cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                        End If
                    End If
                Next
            Next
            ' Identity is stamped and the file is written only when something was added. A
            ' complete list that lacks Name and Code stays without them.
            If bMod_ConfCreate Then
                cModule = "[Downloads]"
                cAppVer = "Name"
                ' Encrypted with the same seed that the ownership check decrypts with. Changing
                ' one side alone makes every later check fail.
                cAppAct = Encrypt(LocCusInfo.cusName, cSeedDefault)
                cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                cAppVer = "Code"
                cAppAct = Encrypt(LocCusInfo.cusCode, cSeedDefault)
                cDalretixDwl.WriteTo(Dwl, cModule, cAppVer, cAppAct)
                ' WriteIniFile is called only here, so when nothing was added the file is not
                ' rewritten.
                cDalretixDwl.WriteIniFile(Dwl)
            End If
            ' True also covers a run where every entry was already present.
            bResult = True
        Else
            bResult = False
            ' ShowMessage reads these shared message fields, so they must be set before it is
            ' called.
            cMessageHeader = "Updates"
            cMessageText = "wrong company"
            nMessagePict = nPicError
            nMessageMode = nButOk
            ShowMessage(True)

        End If
        Return bResult
    End Function
#End Region

End Class
