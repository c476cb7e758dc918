' Debug-only click handlers on the main form that exercise helpers from the rest of the form and
' show their results in message boxes. Most only display values. The setup test button both
' updates and launches whichever module slot is tagged in cIsInSetUpMode.
Partial Public Class frmMain
    Inherits Form

#Region "Information"
#Region "Debug keep"

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'test initial writing in the ME.ini file
        'First modulename then slot1 detail in the ini
        MsgBox("ISESPRPv2 in : " & IniGetMenuSlotGivenModule("ISESPRPv2"))
        ' The same lookup is called with cNone instead of a module name, and its result is
        ' labelled as the first empty slot.
        MsgBox("First empty slot : " & IniGetMenuSlotGivenModule(cNone))

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'Test ini class
        Dim str As String = "'"
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim itemname As String = ""
        Dim sReturn As String = ""


        ' The report starts empty, so it holds only the section and item lines built below.
        str = ""
        ' Sections and their items are counted from 1, so both loops run 1 to the count. A section
        ' with two items gives one header line, then two item lines.
        For i = 1 To Ini.SectionCount
            str = str & "SectionName " & i & ": " & Ini.SectionName(i) & " - " & Ini.NumItems(i).ToString & vbCrLf
            For j = 1 To Ini.NumItems(i)
                itemname = cDalretixIni.ListItemKey(Ini, Ini.SectionName(i), j)
                ' The default is an empty string, so an item with no value shows as "- key = * ".
                sReturn = cDalretixIni.ReadFrom(Ini, Ini.SectionName(i), itemname, "")
                str = str & "- " & itemname & " = " & sReturn & "* " & vbCrLf
            Next
        Next
        MsgBox(str)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        CheckLoaderUpdate()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Shows what ReturnWithoutParameter gives for a sample command line that carries a
        ' "/Designer" switch.
        MsgBox(ReturnWithoutParameter("Executable.exe /Designer"))

    End Sub


    Private Sub btnSetUpTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetUpTest.Click
        ' Each tag from "[A01]" to "[A12]" picks its own LocAxxInfo. Any other value matches no
        ' case, so the click does nothing. A new slot needs its own case here.
        Select Case cIsInSetUpMode
            Case "[A01]"
                ' The slot's setup is updated before the test launch, and both calls get the same
                ' tag.
                UpdateModuleSetUp(LocA01Info, cIsInSetUpMode)
                TestModuleLaunch(LocA01Info, cIsInSetUpMode)
            Case "[A02]"
                UpdateModuleSetUp(LocA02Info, cIsInSetUpMode)
                TestModuleLaunch(LocA02Info, cIsInSetUpMode)
            Case "[A03]"
                UpdateModuleSetUp(LocA03Info, cIsInSetUpMode)
                TestModuleLaunch(LocA03Info, cIsInSetUpMode)
            Case "[A04]"
                UpdateModuleSetUp(LocA04Info, cIsInSetUpMode)
                TestModuleLaunch(LocA04Info, cIsInSetUpMode)
            Case "[A05]"
                UpdateModuleSetUp(LocA05Info, cIsInSetUpMode)
                TestModuleLaunch(LocA05Info, cIsInSetUpMode)
            Case "[A06]"
                UpdateModuleSetUp(LocA06Info, cIsInSetUpMode)
                TestModuleLaunch(LocA06Info, cIsInSetUpMode)
            Case "[A07]"
                UpdateModuleSetUp(LocA07Info, cIsInSetUpMode)
                TestModuleLaunch(LocA07Info, cIsInSetUpMode)
            Case "[A08]"
                UpdateModuleSetUp(LocA08Info, cIsInSetUpMode)
                TestModuleLaunch(LocA08Info, cIsInSetUpMode)
            Case "[A09]"
                UpdateModuleSetUp(LocA09Info, cIsInSetUpMode)
                TestModuleLaunch(LocA09Info, cIsInSetUpMode)
            Case "[A10]"
                UpdateModuleSetUp(LocA10Info, cIsInSetUpMode)
                TestModuleLaunch(LocA10Info, cIsInSetUpMode)
            Case "[A11]"
                UpdateModuleSetUp(LocA11Info, cIsInSetUpMode)
                TestModuleLaunch(LocA11Info, cIsInSetUpMode)
            Case "[A12]"
                UpdateModuleSetUp(LocA12Info, cIsInSetUpMode)
                TestModuleLaunch(LocA12Info, cIsInSetUpMode)
        End Select
    End Sub

#End Region

#End Region


End Class
