''' <summary>
''' Runs the install step for the queued download modules. Load themes the form with images from the
''' data folder, or embedded resources when those files are absent. Start walks aDmodsToInstall and
''' shows each module's details. For each module whose downloaded file exists locally, it calls
''' ShowInstallChoice and acts on nInstallChoiceReturn. Chosen action changes go to the shared
''' download settings through UpdateActionDwlFile and set lDirty, so WriteIniFile(Dwl) runs once
''' before the form closes; Cancel also writes pending changes.
''' </summary>
Public Class frmInstalling
    ''' <summary>
    ''' Form-level index that the For loop in Start reuses as its counter.
    ''' </summary>
    Private i As Integer = 0
    Private cUrl As String = ""
    Private cLaunch As String = ""
    Private cDwlSection As String = ""
    Private cDwlKey As String = ""
    Private cDwlAction As String = ""
    Private ccSection As String = ""
    Private ccKey As String = ""
    Private ccRelease As String = ""
    Private ccCode1 As String = ""
    Private ccCode2 As String = ""
    Private lContinue As Boolean = False
    ''' <summary>
    ''' Becomes True after any UpdateActionDwlFile call, so the settings file is written once rather
    ''' than per module.
    ''' </summary>
    Private lDirty As Boolean = False
    Private cPdfName As String = ""
    Private cHelpfile As String = ""
    Private cFileName As String = ""
    Private cSrceFolder As String = ""
    Private cDestFolder As String = ""
    Private cIniSlot As String = ""
    Private cApplicationFolder As String = ""

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As IO.Stream

        ' Callers prefix names with "DALRETIX."; GetManifestResourceStream returns Nothing when no
        ' resource has that name.
        Return System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName)

    End Function
    Private Sub frmInstalling_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmInstalling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        'colorize background (if any)
        If System.IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis) Then
            Me.BackgroundImage = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis)
        Else
            Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis))
        End If
        'set icon image, if any
        If System.IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkicon) Then
            Me.pInstallingIcon.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkicon)
        Else
            Me.pInstallingIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkicon))
        End If
        Me.lblInstMemo.Text = cPressStart
        Me.lblInstMemo.Visible = True
        Me.lblInstMemo.Refresh()
        Me.lblDwUrl.Text = ""
        Me.lblDwlModule.Text = ""
        Me.lblDwlmInst.Text = ""
        Me.lblDwlmSize.Text = ""
        ' Lets the cleared labels and the memo paint before the user presses a button.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        lblInstMemo.Visible = False
        lblInstMemo.Refresh()
        ' Shared flag that other code can read to see the user backed out.
        lSystemCancelled = True
        System.Windows.Forms.Application.DoEvents()
        ' Writes only when action updates are still pending.
        If lDirty = True Then
            cDalretixDwl.WriteIniFile(Dwl)
        End If
        Me.Close()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Both buttons stay disabled for the whole loop and are never re-enabled, because the form
        ' closes when the loop ends.
        btnStart.Enabled = False
        btnStart.Refresh()
        btnCancel.Enabled = False
        btnCancel.Refresh()
        lblInstMemo.Visible = False
        lblInstMemo.Refresh()

        Me.lblDwlModule.Text = ""
        Me.lblDwlmInst.Text = ""
        Me.lblDwlmSize.Text = ""
        Me.lblDwUrl.Text = ""
        System.Windows.Forms.Application.DoEvents()
        For i = LBound(aDmodsToInstall) To UBound(aDmodsToInstall)
            Me.lblDwlModule.Text = aDmodsToInstall(i).cModName
            Me.lblDwlmInst.Text = aDmodsToInstall(i).cModInstall
            Me.lblDwlmSize.Text = aDmodsToInstall(i).cModSize
            System.Windows.Forms.Application.DoEvents()
            cInstallHelp = ""
            cFileName = GetFileNameFromURL(aDmodsToInstall(i).cModValue)
            ' The module name in brackets selects the section, and the "_pdf" part picks the help
            ' document entry.
            cPdfName = DwlGetLatestFileNameGivenModulePart("[" & Trim(Me.lblDwlModule.Text) & "]", "_pdf")
            ' cInstallHelp is set only when that PDF name is found and the file exists in the info
            ' folder; otherwise it stays empty.
            If cPdfName <> "" Then
                If System.IO.File.Exists(cDataFolder & "\" & cInfoFolder & "\" & cPdfName) Then
                    cInstallHelp = cPdfName
                Else
                    cInstallHelp = ""
                End If
            Else
                cInstallHelp = ""
            End If
            Me.lblDwUrl.Text = cFileName
            Me.lblDwUrl.Refresh()
            Me.ProgBar.Value = 0
            System.Windows.Forms.Application.DoEvents()
            cLaunch = cDataFolder & "\" & cDownloadFolder & "\" & cFileName
            ' Modules whose file has not been downloaded are skipped with no prompt and no action
            ' change.
            If System.IO.File.Exists(cLaunch) Then
                cDwlSection = "[" & aDmodsToInstall(i).cModName & "]"
                ' Version and component are joined without a separator, so "1.2" and "x" give the
                ' key "1.2x".
                cDwlKey = aDmodsToInstall(i).cModVersion & aDmodsToInstall(i).cModComponent
                cDwlAction = NextUpAction(aDmodsToInstall(i).cModAction2)
                'action2 has the future action
                nInstallChoiceReturn = 0
                ShowInstallChoice()
                Select Case nInstallChoiceReturn
                    ' Cases 0 and 2 make no UpdateActionDwlFile call and leave lDirty unchanged.
                    Case 0
                        'don't run it, but assign new future action
                    Case 1
                        'run it; a document opened in a program already running gives no process to wait for
                        Dim pLaunch As Process = Process.Start(cLaunch)
                        If pLaunch IsNot Nothing Then
                            ' Blocks the UI thread until the launched installer exits, so modules
                            ' install one at a time.
                            pLaunch.WaitForExit()
                            pLaunch.Close()
                        End If
                        'assign new future action
                        'don't add to doneplay here... the play will keep doing it until the installation is marked "done"
                        'or the first time is marked "done"
                        UpdateActionDwlFile(cDwlSection, cDwlKey, cDwlAction, "", "")
                        ' Marks the settings as changed so the write after the loop happens.
                        lDirty = True
                    Case 2
                        'ignore it this time, but assign default action
                    Case 3
                        'mark it as done, never to be asked again in subsequent sessions.
                        'assign new future action to 'done'
                        cDwlAction = "done"
                        ' Stores "done" instead of the NextUpAction result for this section and
                        ' key.
                        UpdateActionDwlFile(cDwlSection, cDwlKey, cDwlAction, "", "")
                        lDirty = True
                End Select
            End If
        Next
        If lDirty = True Then
            ' Single write after all modules; lDirty is cleared so a later write cannot repeat it.
            cDalretixDwl.WriteIniFile(Dwl)
            lDirty = False
        End If
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowInstallChoice()
    End Sub
End Class
