Imports MMDalretixLibrary.clsIniFile
Imports MMDalretixLibrary.clsFileDirectory
Imports MMDalretixLibrary.clsDateTime
Imports System.IO
Imports MMDalretixLibrary.clsMD5
Imports DALRETIX.Encryption
Imports System.Math
Imports MMDalretixLibrary.clsDalretixLibraryShared
Imports MMDalretixLibrary.clsLogFile
Imports System.Xml
Imports MMDalretixLibrary.clsSearchSort

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Check update prg file"

    '*********************************************************************************
    'Check prg update file
    'Return:
    '   True -> Successfully constructed the required data
    '   False -> Error
    '*********************************************************************************

    Private Function CheckUpdatePrgFile() As Boolean

        Dim cRetVal As String

        Dim bResult As Boolean = False

        Dim sDwlKey As String
        Dim sDwlValue As String
        Dim sModSection As String
        Dim sPrgValue As String
        Dim nModule As Integer
        Dim bDoWriteIniFile As Boolean
        Dim nItem As Integer
        Dim bModAllowed As Boolean = False

        bDoWriteIniFile = False
        sDwlKey = ""
        sDwlValue = ""
        sModSection = ""
        sPrgValue = ""
        nModule = 0
        nItem = 0
        cRetVal = ""

        'PROSAO CUSTOMER START
        '*************************************************
        'PROVERA DA LI JE AZURIRANJE FALJI ZA OVU FIRMU
        'SAM PRG FAJL NE SADRZI ISTE PODATKE KAO PROCITANI
        'IZ XML FAJLA.
        'AKO JE KOMPANIJA PROMENJENA NE SME DA SE AZURIRA
        '*************************************************

        'Customers based
        cDalretixPrg.LoadIniFile(Prg)
        ' Stays True unless a Name or Code value differs, so a [Modules] section without those
        ' keys still allows the update.
        bModAllowed = True

        'Customer name
        nModule = 1
        ' Only the first section is checked. If it is not "[Modules]", no comparison runs and the
        ' update is allowed.
        For nItem = 1 To Prg.NumItems(nModule)
            If Prg.SectionName(nModule) = "[Modules]" Then
                sDwlKey = cDalretixPrg.ListItemKey(Prg, Prg.SectionName(nModule), nItem)
                If sDwlKey <> "" Then
                    ' Stored values are encrypted with cSeedDefault and must be decrypted before
                    ' comparing with LocCusInfo.
                    sPrgValue = Decrypt(cDalretixPrg.ReadFrom(Prg, Prg.SectionName(nModule), sDwlKey, ""), cSeedDefault)
                    Select Case sDwlKey
                        Case "Name"
                            If sPrgValue = LocCusInfo.cusName Then
                            Else
                                'ukoliko naziv firme nije isti - ne dozvoliti azuriranje
                                bModAllowed = False
                                ' One mismatch is enough to refuse the update, so the remaining
                                ' items are not read.
                                Exit For
                            End If
                        Case "Code"
                            If sPrgValue = LocCusInfo.cusCode Then
                            Else
                                'ukoliko sifra firme nije ista - ne dozvoliti azuriranje
                                bModAllowed = False
                                Exit For
                            End If
                    End Select
                End If
            End If
        Next nItem

        If bModAllowed Then 'PROSAO CUSTOMER END
            '*************************************************
            '   Check for the new section within our project
            '-------------------------------------------------
            For nModule = LBound(aDmodsOnServer) To UBound(aDmodsOnServer)
                sModSection = "[" & aDmodsOnServer(nModule).cModName & "]"
                ' SectionExists returns -1 when the section is absent. A new section alone is
                ' enough to force a save.
                If cDalretixPrg.SectionExists(Prg, sModSection) = -1 Then
                    bDoWriteIniFile = True
                    cDalretixPrg.CreateNewSection(Prg, sModSection)
                End If

                '*************************************************
                '   Check for the new value within our project
                '-------------------------------------------------
                sDwlKey = aDmodsOnServer(nModule).cModComponent
                ' Only the trimmed file name part of the URL is stored, not the full address.
                sDwlValue = Trim(GetFileNameFromURL(aDmodsOnServer(nModule).cModValue))

                ' The first matching case wins. Empty and "NA" names are skipped without writing
                ' anything.
                Select Case True
                    Case sDwlValue = ""
                    Case sDwlValue = "NA"
                        'We act in case when either an invalid character is foung as a download file name
                        'OR normal value is found in the .xml.
                        'Do nothing.
                    Case Else
                        ' Builds Action1|Order|Display|Install|Required|Size|FileName|Folder,
                        ' eight fields and seven separators, e.g. "a|1|y|y|n|200|x.zip|bin".
                        sPrgValue = ""
                        '14.02.2022: Ticket 21229
                        sPrgValue = sPrgValue & aDmodsOnServer(nModule).cModAction1 & "|" & _
                                                aDmodsOnServer(nModule).cModOrder & "|"
                        '04.03.2022: Ticket 21440
                        sPrgValue = sPrgValue & aDmodsOnServer(nModule).cModDisplay & "|" & _
                                                aDmodsOnServer(nModule).cModInstall & "|"
                        '27.04.2022: Ticket 22075
                        sPrgValue = sPrgValue & aDmodsOnServer(nModule).cModRequired & "|" & _
                                                aDmodsOnServer(nModule).cModSize & "|"

                        '31.10.2013: Ticket 14466
                        sPrgValue = sPrgValue & sDwlValue & "|" & _
                                                aDmodsOnServer(nModule).cModFolder
                        ' Existence is looked up in Dwl, but the entry is written to Prg, and only
                        ' when Dwl has no value for that key.
                        If cDalretixDwl.ReadFrom(Dwl, sModSection, sDwlKey, "") = "" Then
                            bDoWriteIniFile = True
                            '05.03.2014
                            cDalretixPrg.WriteTo(Prg, sModSection, sDwlKey, sPrgValue)
                        End If
                End Select
            Next nModule
            ' The settings file is saved only when something changed.
            If bDoWriteIniFile Then
                '05.03.2014
                cDalretixPrg.WriteIniFile(Prg)
            End If
            bResult = True
        Else
            bResult = False

            'Ticket 14932
            cMessageHeader = "Updates"
            ' These message fields must be set before ShowMessage reads them.
            cMessageText = "Wrong company"
            nMessagePict = nPicError
            nMessageMode = nButOk
            ShowMessage(True)
        End If

        Return bResult

    End Function

#End Region


End Class
