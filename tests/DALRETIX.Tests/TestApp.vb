Imports DALRETIX

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the main window as the program does, in a data folder of its own.
Friend Module TestApp

    Private cRoot As String = ""

    ''' <summary>
    ''' An empty ALLUSERSPROFILE for this test run. The VB runtime reads the environment once, so
    ''' the folder stays the same and is emptied for each test.
    ''' </summary>
    Friend Function NewDataRoot() As String
        If cRoot = "" Then
            cRoot = Path.Combine(Path.GetTempPath(), "dalretix_" & Guid.NewGuid().ToString("N"))
            Environment.SetEnvironmentVariable("ALLUSERSPROFILE", cRoot)
        End If
        If Directory.Exists(cRoot) Then Directory.Delete(cRoot, True)
        Directory.CreateDirectory(cRoot)
        Return cRoot
    End Function

    ''' <summary>The default instance of frmMain, shown, so that its Load runs.</summary>
    Friend Function StartMainWindow() As frmMain
        NewDataRoot()
        Dim frm As frmMain = DALRETIX.My.MyProject.Forms.frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Friend Sub CloseMainWindow()
        DALRETIX.My.MyProject.Forms.frmMain.Close()
        DALRETIX.My.MyProject.Forms.frmMain = Nothing
        Application.DoEvents()
    End Sub

    ''' <summary>Calls a private member of the main window, as its own handlers do.</summary>
    Friend Function CallPrivate(ByVal frm As Object, ByVal cName As String, ParamArray args() As Object) As Object
        Return frm.GetType().GetMethod(cName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

End Module
