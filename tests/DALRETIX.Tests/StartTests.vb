Imports DALRETIX
Imports H = DALRETIX.Helpers

' The main window's start and the rules it rests on.
Public Class StartTests

    <Fact>
    Public Sub MainWindow_LoadCreatesDataFilesCustomerAndTiles()
        ' StartMainWindow empties the shared data root before showing the window, so each test
        ' starts from a new install; the Finally below closes it so the next test can show the
        ' default instance again.
        Dim frm As frmMain = StartMainWindow()
        Try
            For Each cFolder As String In {"Downloads", "Log", "System", "Info"}
                Assert.True(Directory.Exists(H.cDataFolder & "\" & cFolder), cFolder)
            Next
            For Each cFile As String In {H.Ini.FileName, H.Dwl.FileName, H.Prg.FileName, H.Pxy.FileName, H.Mnu2.FileName, H.cCustomerFile}
                Assert.True(File.Exists(cFile), cFile)
            Next
            ' A new install has no activated customer.
            Assert.Equal("NA", H.LocCusInfo.cusCode)
            ' In Like, "[[]" matches a literal bracket, so "[A07]" counts but "[A7]" and "[Bt01]"
            ' do not; the Nothing check skips empty entries, and exactly twelve slot sections are
            ' expected.
            Assert.Equal(12, Enumerable.Count(H.Ini.SectionName, Function(s) s IsNot Nothing AndAlso s Like "[[]A##]"))
            Assert.Equal("[A12]", H.LocA12Info.cSection)
            Assert.Equal(H.cNone, H.LocA01Info.cModule)
            ' The top buttons are set up, active, with their pictures and labels.
            Assert.Equal("active", H.LocBt01.cStatus)
            Assert.NotNull(frm.pbM01.Image)
            Assert.Equal("Update", frm.lblM01.Text)
            Assert.False(frm.pSetup.Visible)
            ' Proxy default of the new proxy file.
            Assert.True(H.lUseProxyDefaultCredentials)
            Assert.False(H.lUseProxy)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub IniFile_WriteLoadReadRoundTripAndDefault()
        ' The file is written through t, then loaded into a fresh IniFileType u, so the reads
        ' below come from disk and not from t's memory.
        Dim cRoot As String = NewDataRoot()
        Dim ini As New clsIniFile()
        Dim t As H.IniFileType = Nothing
        t.FileName = Path.Combine(cRoot, "t.ini")
        ini.LoadIniFile(t)
        ini.WriteTo(t, "[A01]", "module", "MODX")
        ini.WriteTo(t, "[A01]", "launchpath", "C:\Apps")
        ini.WriteIniFile(t)

        Dim u As H.IniFileType = Nothing
        u.FileName = t.FileName
        ini.LoadIniFile(u)
        Assert.Equal("MODX", ini.ReadFrom(u, "[A01]", "module", ""))
        ' The section is given here without brackets and must still find "[A01]".
        Assert.Equal("C:\Apps", ini.ReadFrom(u, "A01", "launchpath", ""))
        Assert.Equal("dflt", ini.ReadFrom(u, "[A01]", "missing", "dflt"))
        ' A missing section is reported as -1, not as an error.
        Assert.Equal(-1, ini.SectionExists(u, "[A02]"))
    End Sub

    <Fact>
    Public Sub CustomerFile_EncryptDecryptRoundTrip()
        Dim cCoded As String = Encryption.Encrypt("Sample Software House", H.cSeedDefault)
        Assert.NotEqual("Sample Software House", cCoded)
        Assert.Equal("Sample Software House", Encryption.Decrypt(cCoded, H.cSeedDefault))
        ' Input of only spaces encrypts to an empty string instead of a coded one.
        Assert.Equal("", Encryption.Encrypt("  ", H.cSeedDefault))
    End Sub

    <Fact>
    Public Sub SetupModules_InstalledSlotAndEmptySlot()
        Dim frm As frmMain = StartMainWindow()
        Try
            ' The slot gets an app folder holding mod.exe and a text file in System, and its keys
            ' are saved to disk before SetupModules reads them.
            Dim cApp As String = Path.Combine(H.cDataFolder, "App")
            Directory.CreateDirectory(cApp)
            File.WriteAllText(Path.Combine(cApp, "mod.exe"), "x")
            File.WriteAllText(H.cDataFolder & "\System\mod.txt", "Module text")
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "module", "MODX")
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "mstatus", "active")
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "launchpath", cApp)
            ' The "_exe", "_txt" and "_mnu" values have three fields split by "|"; the asserts
            ' below expect the third, so "0001|now|mod.exe /Designer" gives "mod.exe /Designer".
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "_exe", "0001|now|mod.exe /Designer")
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "_txt", "0001|now|mod.txt")
            H.cDalretixIni.WriteTo(H.Ini, "[A01]", "_mnu", "0001|now|My module")
            H.cDalretixIni.WriteIniFile(H.Ini)

            ' SetupModules is private, so it is called through reflection.
            CallPrivate(frm, "SetupModules")

            Assert.Equal("yes", H.LocA01Info.__IsInstalled)
            Assert.Equal("mod.exe /Designer", H.LocA01Info._exe_value)
            Assert.StartsWith("Module text", H.LocA01Info.__TextFileContent)
            Assert.Equal("MODX", frm.lblA01.Text)
            Assert.Equal("My module", frm.ToolTip1.GetToolTip(frm.pbA01))
            ' An empty slot shows empty and is not installed.
            Assert.Equal("no", H.LocA02Info.__IsInstalled)
            Assert.Equal("", frm.lblA02.Text)
            Assert.Null(frm.pbA02.Image)
        Finally
            CloseMainWindow()
        End Try
    End Sub
End Class
