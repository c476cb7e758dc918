Imports DALRETIX
Imports H = DALRETIX.Helpers

' The main window's own jobs: module tiles, module setup, Investigate, mail, documentation,
' company site, security set-up and the debug controls.
Public Class MainWindowTests

    ''' <summary>
    ''' A module in a slot whose executable is the stand-in module program, written as a download
    ''' writes it (no run bit). Returns the launch folder.
    ''' </summary>
    Private Shared Function SetModule(ByVal frm As frmMain, ByVal cSection As String, ByVal cModule As String, Optional ByVal cStatus As String = "active", Optional ByVal lInstalled As Boolean = True) As String
        ' The folder uses forward slashes, and the same string is later compared with the setup
        ' panel's text and the stored launch path, so both must keep this form.
        Dim cFolder As String = (H.cDataFolder & "/" & cModule).Replace("\", "/")
        Directory.CreateDirectory(cFolder)
        ' Leaving out moda.exe is how a slot is made not installed; the hover check below then
        ' shows the not-installed label.
        If lInstalled Then
            File.WriteAllBytes(cFolder & "/moda.exe", File.ReadAllBytes(ServedProgram("moda.exe")))
        End If
        ' The module's picture is a copy of the hover.jpg that StartWithPicture saved, named
        ' "<module>_p01.jpg" in the System folder; _p02 points to the same file.
        File.Copy(Path.Combine(NewDataRootPath(), "hover.jpg"), H.cDataFolder & "/System/" & cModule & "_p01.jpg", True)
        File.WriteAllText(H.cDataFolder & "/System/" & cModule & ".txt", cModule & " description")
        ' The slot's entries are "|"-separated with the file name in the third field; for _exe
        ' that field also carries the parameter, e.g. "moda.exe /Designer".
        H.cDalretixIni.WriteTo(H.Ini, cSection, "module", cModule)
        H.cDalretixIni.WriteTo(H.Ini, cSection, "mstatus", cStatus)
        H.cDalretixIni.WriteTo(H.Ini, cSection, "launchpath", cFolder)
        H.cDalretixIni.WriteTo(H.Ini, cSection, "_exe", "0001|now|moda.exe /Designer")
        H.cDalretixIni.WriteTo(H.Ini, cSection, "_txt", "0001|now|" & cModule & ".txt")
        H.cDalretixIni.WriteTo(H.Ini, cSection, "_p01", "0001|now|" & cModule & "_p01.jpg")
        H.cDalretixIni.WriteTo(H.Ini, cSection, "_p02", "0001|now|" & cModule & "_p01.jpg")
        ' The ini is written to disk before the private SetupModules runs, so the tiles are
        ' rebuilt from the saved settings without restarting the window.
        H.cDalretixIni.WriteIniFile(H.Ini)
        CallPrivate(frm, "SetupModules")
        Return cFolder
    End Function

    Private Shared Function Started(ByVal cFolder As String) As String
        Return LoggedRun(cFolder & "/moda.exe")
    End Function

    Private Shared Function StartWithPicture() As frmMain
        Dim frm As frmMain = StartMainWindow()
        ' A picture file for the modules' System folder.
        Using b As New Drawing.Bitmap(8, 8)
            ' The picture goes into the data root that SetModule copies from, so StartWithPicture
            ' must run before any SetModule.
            b.Save(Path.Combine(NewDataRootPath(), "hover.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return frm
    End Function

    <Fact>
    Public Sub Tile_LaunchesItsModuleAndHoverShowsTextAndPicture()
        Dim frm As frmMain = StartWithPicture()
        Try
            Dim cFolder As String = SetModule(frm, "[A01]", "MODX")
            ' RaiseOn fires the mouse events directly; with moda.exe present, the text and picture
            ' show and the not-installed label stays hidden.
            RaiseOn(frm.pbA01, "MouseEnter")
            Assert.True(frm.lblText.Visible)
            Assert.Equal("MODX description", frm.lblText.Text.Trim())
            Assert.NotNull(frm.pbA01.Image)
            Assert.False(frm.lblNotInstalled.Visible)
            RaiseOn(frm.pbA01, "MouseLeave")
            Assert.False(frm.lblText.Visible)

            ' The click starts the program from the launch folder with the _exe parameter, and the
            ' tile is enabled again afterwards.
            ClickOn(frm.pbA01)
            Assert.Equal("moda.exe /Designer", Started(cFolder))
            Assert.True(frm.pbA01.Enabled)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    ''' <summary>The installed and active checks before a launch, and an empty tile.</summary>
    <Fact>
    Public Sub Tile_OnlyAnActiveInstalledModuleLaunches()
        Dim frm As frmMain = StartWithPicture()
        Try
            Dim cInactive As String = SetModule(frm, "[A02]", "MODI", "inactive")
            Dim cMissing As String = SetModule(frm, "[A09]", "MODN", "active", False)
            ' An inactive module, a module without its program and the empty slot A12 are all
            ' clicked; none of them may start anything or raise an error.
            ClickOn(frm.pbA02)
            ClickOn(frm.pbA09)
            ClickOn(frm.pbA12)
            Assert.Null(Started(cInactive))
            Assert.False(File.Exists(cMissing & "/moda.exe.log"))
            RaiseOn(frm.pbA09, "MouseEnter")
            Assert.True(frm.lblNotInstalled.Visible)
            ' The label shows the shared cNotInstalled text.
            Assert.Equal(H.cNotInstalled, frm.lblNotInstalled.Text)
            ' An installed module whose program has gone: the error is shown and the tiles come back.
            Dim cGone As String = SetModule(frm, "[A03]", "MODG")
            ' The program is deleted after SetupModules built the tile, so the slot still counts
            ' as installed and the launch fails.
            File.Delete(cGone & "/moda.exe")
            Using d As New DialogAnswers()
                ClickOn(frm.pbA03)
                ' DialogAnswers captures message boxes instead of showing them; exactly one
                ' message, beginning "Error:", is expected.
                Assert.StartsWith("Error:", Assert.Single(d.Messages))
            End Using
            ' After the failed start the tiles are enabled again and the wait cursor is gone, so
            ' the error path restores both.
            Assert.True(frm.pbA01.Enabled)
            Assert.Equal(Cursors.Default, frm.Cursor)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Setup_GuidesFillsChecksTestsSavesAndLeaves()
        Dim frm As frmMain = StartWithPicture()
        Try
            Dim cFolder As String = SetModule(frm, "[A01]", "MODX")
            SetModule(frm, "[A02]", "MODW", "active", False)
            Using d As New DialogAnswers()
                ' pbM03 enters setup mode and shows frmMessage with the step-by-step guide.
                ClickOn(frm.pbM03)
                Dim m As frmMessage = DALRETIX.My.MyProject.Forms.frmMessage
                Assert.True(m.Visible)
                Assert.StartsWith("1) Select a module icon", m.lblMessageText.Text)

                ' A wrong folder: red, no Test.
                ClickOn(frm.pbA02)
                Assert.True(frm.pSetup.Visible)
                Assert.False(frm.btnSetUpTest.Enabled)
                ' The right folder: green, Test enabled.
                ClickOn(frm.pbA01)
                Assert.Equal("MODX", frm.lblModule.Text)
                ' The executable is shown with a leading backslash and without its parameter.
                Assert.Equal("\moda.exe", frm.lblExecutable.Text)
                Assert.Equal(cFolder, frm.txtModuleLaunchFolder.Text)
                Assert.True(frm.btnSetUpTest.Enabled)

                ' Browse picks the folder and checks it again.
                d.Answer("", Sub(f) f.DialogResult = DialogResult.OK)
                frm.txtModuleLaunchFolder.Text = cFolder
                frm.btnSetUpBrowse.PerformClick()
                Assert.True(frm.btnSetUpOk.Enabled)

                frm.txtModuleToolTip.Text = "My tip"
                ' Test starts the module, stores the tooltip in the slot's info and saves the
                ' launch path under the module's name.
                frm.btnSetUpTest.PerformClick()
                Assert.Equal("moda.exe /Designer", Started(cFolder))
                Assert.Equal("My tip", H.LocA01Info._mnu_value)
                Assert.Equal(cFolder, H.Mnu2ReadLaunchPathGivenModule("MODX"))

                ' OK leaves setup mode and hides the panel; no error dialog may have appeared
                ' during setup.
                frm.btnSetUpOk.PerformClick()
                Assert.False(H.lIsInSetUpMode)
                Assert.False(frm.pSetup.Visible)
                Assert.Empty(d.Errors)
            End Using
            ' The log is removed so that Started sees only the launch made by the normal click
            ' after setup.
            File.Delete(cFolder & "/moda.exe.log")
            ClickOn(frm.pbA01)
            Assert.NotNull(Started(cFolder))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Investigate_TellsThatAccessCanBeCreated()
        Dim frm As frmMain = StartMainWindow()
        Dim cAnswer As String = ""
        Try
            Using d As New DialogAnswers()
                ' The callback runs while the dialog is shown, so the label is read after btnOk's
                ' check and before Cancel closes it.
                d.Answer("frmInvest", Sub(f)
                                          Dim i As frmInvest = CType(f, frmInvest)
                                          i.btnOk.PerformClick()
                                          cAnswer = i.lblMsAccessInstalled.Text
                                          i.btnCancel.PerformClick()
                                      End Sub)
                ClickOn(frm.pbM05)
            End Using
            Assert.Equal("installed", cAnswer)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Mail and the company site hand their address to the shell; this machine has no opener, so
    ''' the site's start fails, and the error is shown. Help, with no PDF documentation, starts the
    ''' quick start.
    ''' </summary>
    <Fact>
    Public Sub MailCompanyAndHelp_GoAsFarAsTheShellOrStartTheQuickStart()
        Dim frm As frmMain = StartMainWindow()
        Dim cQuickStart As String = DALRETIX.My.MyProject.Application.Info.DirectoryPath & "/System/DALRETIX_QuickStart.exe"
        Directory.CreateDirectory(Path.GetDirectoryName(cQuickStart))
        File.Copy(ServedProgram("moda.exe"), cQuickStart, True)
        Try
            ' Mail hands its address to the shell with no visible result; Help, with no PDF,
            ' starts the quick start without arguments.
            ClickOn(frm.pbM06)
            ClickOn(frm.pbM07)
            Assert.Equal("DALRETIX_QuickStart.exe", LoggedRun(cQuickStart))
            Using d As New DialogAnswers()
                ' The company site's start fails here, giving one "Error:" message, and the tiles
                ' are enabled again.
                ClickOn(frm.pbCompany)
                Assert.StartsWith("Error:", Assert.Single(d.Messages))
            End Using
            Assert.True(frm.pbA01.Enabled)
        Finally
            CloseMainWindow()
            ' The System folder is removed so later tests find no quick start.
            Directory.Delete(Path.GetDirectoryName(cQuickStart), True)
        End Try
    End Sub

    ''' <summary>The security button is enabled only after an activation; the test begins there.</summary>
    <Fact>
    Public Sub Security_RunsCaspolForTheNetworkFolderAndShowsTheAnswer()
        Dim frm As frmMain = StartMainWindow()
        Dim cFolder As String = ""
        Dim cResult As String = ""
        Try
            Using d As New DialogAnswers()
                d.Answer("frmActivation", Sub(f)
                                              Dim a As frmActivation = CType(f, frmActivation)
                                              ' The button is enabled by hand because no
                                              ' activation took place.
                                              a.btnCaspolSetUp.Enabled = True
                                              a.btnCaspolSetUp.PerformClick()
                                              a.btnActCancel.PerformClick()
                                          End Sub)
                d.Answer("frmSecurity", Sub(f)
                                            Dim s As frmSecurity = CType(f, frmSecurity)
                                            cFolder = s.txtSecurityFolder.Text
                                            s.btnSecurityRun.PerformClick()
                                            cResult = s.txtSecurityResult.Text
                                            s.btnSecurityClose.PerformClick()
                                        End Sub)
                ' ShowActivation is called directly; activation must open first and security
                ' second.
                H.ShowActivation()
                Assert.Equal({"frmActivation", "frmSecurity"}, d.Seen)
            End Using
            ' No network folder is set, so the security form shows cNone.
            Assert.Equal(H.cNone, cFolder)
            ' caspol is not on this machine, so the result begins with the failure text.
            Assert.StartsWith("caspol could not be started", cResult)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub DebugControls_RunTheirHandlers()
        Dim frm As frmMain = StartMainWindow()
        Try
            Using d As New DialogAnswers()
                ' Each debug button opens exactly one dialog, four in all, with no error.
                For Each b As Button In {frm.Button2, frm.Button3, frm.Button4, frm.Button5}
                    ClickOn(b)
                Next
                Assert.Equal(4, d.Seen.Count)
                Assert.Empty(d.Errors)
            End Using
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub Rules_ParametersAndMenuSlots()
        ' The parameter is split off at the space; with no space, the whole name comes back and
        ' the parameter is "".
        Assert.Equal("Executable.exe", H.ReturnWithoutParameter("Executable.exe /Designer"))
        Assert.Equal("/Designer", H.ReturnParameter("Executable.exe /Designer"))
        Assert.Equal("Executable.exe", H.ReturnWithoutParameter("Executable.exe"))
        Assert.Equal("", H.ReturnParameter("Executable.exe"))

        Dim frm As frmMain = StartMainWindow()
        Try
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "module", "MODX")
            ' The slot lookup ignores case, "modx" finding "MODX"; cNone gives [A02] here, and an
            ' unknown module gives "" instead of a slot.
            Assert.Equal("[A01]", H.IniGetMenuSlotGivenModule("modx"))
            Assert.Equal("[A02]", H.IniGetMenuSlotGivenModule(H.cNone))
            Assert.Equal("", H.IniGetMenuSlotGivenModule("NOSUCH"))
        Finally
            CloseMainWindow()
        End Try
    End Sub
End Class
