' Drives the row of picture buttons pbM02 to pbM07 and the module setup panel of the main form.
' Each button has a LocBtNN record: its cStatus decides whether hovering changes the image and
' whether a click does anything, and its lIsEmbedded decides where each image is loaded from.
' Clicks on active buttons enter setup mode, show the proxy or investigate views, compose a
' support mail, or open the documentation. FillModuleSetUp fills the setup panel from a ModuleInfo
' and checks that the executable exists, which sets lIsCorrectFolder and the Test and OK buttons.
' UpdateModuleSetUp saves the edited folder and tooltip, and TestModuleLaunch starts the module
' through StartOrShowError. Messages go through the shared fields cMessageHeader, cMessageText,
' nMessagePict and nMessageMode, which must be set before ShowMessage is called.
Option Explicit On
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Settings"
    ''' <summary>
    ''' On enter, an active button switches to its cPictI image and an inactive one shows cPictN, so
    ''' only active buttons visibly react to the pointer.
    ''' </summary>
    Private Sub pbM02_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM02.MouseEnter
        'Top tabs 1
        If LocBt02.cStatus = "active" Then
            ' Embedded images are looked up by the manifest name "DALRETIX." plus the file name. Other
            ' images are read from cDataFolder\cSystemFolder.
            If LocBt02.lIsEmbedded Then
                ' For example, a cPictI of "tab_i.jpg" is read from the resource
                ' "DALRETIX.tab_i.jpg" when embedded, or otherwise from
                ' cDataFolder\cSystemFolder\tab_i.jpg.
                pbM02.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt02.cPictI))
                ' Refresh repaints the picture box at once instead of waiting for the next paint
                ' message; the DoEvents at the end then lets pending messages run before the
                ' handler returns.
                pbM02.Refresh()
            Else
                pbM02.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt02.cPictI)
                pbM02.Refresh()
            End If
        Else
            If LocBt02.lIsEmbedded Then
                pbM02.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt02.cPictN))
                pbM02.Refresh()
            Else
                pbM02.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt02.cPictN)
                pbM02.Refresh()
            End If
        End If
        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' On leave, an active button goes to cPictH and an inactive one stays on cPictN, so an
    ''' inactive button keeps the same image whether or not it is hovered.
    ''' </summary>
    Private Sub pbM02_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM02.MouseLeave
        'Top tab
        If LocBt02.cStatus = "active" Then
            If LocBt02.lIsEmbedded Then
                pbM02.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt02.cPictH))
                pbM02.Refresh()
            Else
                pbM02.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt02.cPictH)
                pbM02.Refresh()
            End If
        Else
            If LocBt02.lIsEmbedded Then
                pbM02.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt02.cPictN))
                pbM02.Refresh()
            Else
                pbM02.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt02.cPictN)
                pbM02.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    'Mouse icon
    Private Sub pbM03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM03.Click
        ' The click does nothing unless the settings button is active.
        If LocBt03.cStatus = "active" Then
            ' A second click while already in setup mode returns at once, so the instructions are
            ' not shown again and the panel is not cleared a second time.
            If lIsInSetUpMode Then Exit Sub

            ' The header, text, picture and button mode are shared fields that ShowMessage reads,
            ' so all four are set before the call.
            cMessageHeader = "Setup"
            cMessageText = ""
            cMessageText += "1) Select a module icon above" & vbCrLf
            cMessageText += "under one of the tabs" & vbCrLf & vbCrLf
            cMessageText += "2) In the form below, browse to the location" & vbCrLf
            cMessageText += "where the application is installed" & vbCrLf & vbCrLf
            cMessageText += "3) 'Test' the settings and press 'Save' when successful."
            nMessagePict = nPicSupport
            nMessageMode = nButNo
            ShowMessage(False)

            ' The flag is raised only after the instructions have been shown; the check above
            ' relies on it, and nothing in this class resets it.
            lIsInSetUpMode = True
            'Empty
            lblModule.Text = ""
            ' The panel is cleared so no values from an earlier module remain visible before a
            ' module icon is picked.
            lblRelease.Text = ""
            lblInstalled.Text = ""
            txtModuleToolTip.Text = ""
            lblFolder.Text = ""
            lblExecutable.Text = ""
            txtModuleLaunchFolder.Text = ""
            'Disable
            txtModuleToolTip.Enabled = False
            txtModuleLaunchFolder.Enabled = False
            btnSetUpBrowse.Enabled = False
            btnSetUpOk.Enabled = False

            'Refresh folder names in tooltips
            SetDalretixFolderTooltips()
        End If
    End Sub
    ''' <summary>
    ''' Same hover logic as pbM02: cPictI when active, cPictN when inactive.
    ''' </summary>
    Private Sub pbM03_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM03.MouseEnter
        'Top tabs
        If LocBt03.cStatus = "active" Then
            If LocBt03.lIsEmbedded Then
                pbM03.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt03.cPictI))
                pbM03.Refresh()
            Else
                pbM03.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt03.cPictI)
                pbM03.Refresh()
            End If
        Else
            If LocBt03.lIsEmbedded Then
                pbM03.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt03.cPictN))
                pbM03.Refresh()
            Else
                pbM03.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt03.cPictN)
                pbM03.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same leave logic as pbM02: cPictH when active, cPictN when inactive.
    ''' </summary>
    Private Sub pbM03_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM03.MouseLeave
        'Top tab
        If LocBt03.cStatus = "active" Then
            If LocBt03.lIsEmbedded Then
                pbM03.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt03.cPictH))
                pbM03.Refresh()
            Else
                pbM03.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt03.cPictH)
                pbM03.Refresh()
            End If
        Else
            If LocBt03.lIsEmbedded Then
                pbM03.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt03.cPictN))
                pbM03.Refresh()
            Else
                pbM03.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt03.cPictN)
                pbM03.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub

#Region "Proxy mouse clicks"
    ''' <summary>
    ''' ShowProxy runs only while LocBt04 is active; clicks on an inactive button are ignored.
    ''' </summary>
    Private Sub pbM04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM04.Click
        If LocBt04.cStatus = "active" Then
            ShowProxy()
        End If
    End Sub
    ''' <summary>
    ''' Hover image for the proxy button, chosen from LocBt04 the same way as for the other buttons.
    ''' </summary>
    Private Sub pbM04_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM04.MouseEnter
        'Top tabs
        If LocBt04.cStatus = "active" Then
            If LocBt04.lIsEmbedded Then
                pbM04.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt04.cPictI))
                pbM04.Refresh()
            Else
                pbM04.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt04.cPictI)
                pbM04.Refresh()
            End If
        Else
            If LocBt04.lIsEmbedded Then
                pbM04.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt04.cPictN))
                pbM04.Refresh()
            Else
                pbM04.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt04.cPictN)
                pbM04.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Leave image for the proxy button: cPictH when active, cPictN otherwise.
    ''' </summary>
    Private Sub pbM04_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM04.MouseLeave
        'Top tab
        If LocBt04.cStatus = "active" Then
            If LocBt04.lIsEmbedded Then
                pbM04.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt04.cPictH))
                pbM04.Refresh()
            Else
                pbM04.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt04.cPictH)
                pbM04.Refresh()
            End If
        Else
            If LocBt04.lIsEmbedded Then
                pbM04.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt04.cPictN))
                pbM04.Refresh()
            Else
                pbM04.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt04.cPictN)
                pbM04.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
#End Region

#Region "Investigate mouse clicks"
    ''' <summary>
    ''' ShowInvestigate runs only while LocBt05 is active.
    ''' </summary>
    Private Sub pbM05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM05.Click
        If LocBt05.cStatus = "active" Then
            ShowInvestigate()
        End If
    End Sub
    ''' <summary>
    ''' Hover image for the investigate button, taken from LocBt05.
    ''' </summary>
    Private Sub pbM05_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM05.MouseEnter
        'Top tabs
        If LocBt05.cStatus = "active" Then
            If LocBt05.lIsEmbedded Then
                pbM05.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt05.cPictI))
                pbM05.Refresh()
            Else
                pbM05.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt05.cPictI)
                pbM05.Refresh()
            End If
        Else
            If LocBt05.lIsEmbedded Then
                pbM05.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt05.cPictN))
                pbM05.Refresh()
            Else
                pbM05.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt05.cPictN)
                pbM05.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Leave image for the investigate button, taken from LocBt05.
    ''' </summary>
    Private Sub pbM05_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM05.MouseLeave
        'Top tab
        If LocBt05.cStatus = "active" Then
            If LocBt05.lIsEmbedded Then
                pbM05.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt05.cPictH))
                pbM05.Refresh()
            Else
                pbM05.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt05.cPictH)
                pbM05.Refresh()
            End If
        Else
            If LocBt05.lIsEmbedded Then
                pbM05.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt05.cPictN))
                pbM05.Refresh()
            Else
                pbM05.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt05.cPictN)
                pbM05.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
#End Region

#Region "Help mouse clicks"
    ''' <summary>
    ''' Builds a support mail, with the customer name in both subject and body plus the current
    ''' time, and passes it to OpenEmail with a fixed recipient.
    ''' </summary>
    Private Sub pbM06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM06.Click
        If LocBt06.cStatus = "active" Then
            Dim nowstring As String = ""
            ' "HH" is the 24-hour clock, so 01:30 and 13:30 stay apart in the mail.
            nowstring = Format(Now, "dd-MM-yyyy HH:mm")

            Dim ccSubject As String = ""
            ' If cusName is empty, the subject ends with "customer " and the body with "Customer :
            ' ".
            ccSubject += "DALRETIX Loader / customer " & LocCusInfo.cusName
            Dim ccBody As String = ""
            ccBody = "DateTime : " & nowstring & " / Customer : " & LocCusInfo.cusName
            Dim ccToList As String = "support@vendor.example"
            OpenEmail(ccToList, ccSubject, ccBody)
        End If
    End Sub
    ''' <summary>
    ''' Hover image for the help button, taken from LocBt06.
    ''' </summary>
    Private Sub pbM06_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM06.MouseEnter
        'Top tabs
        If LocBt06.cStatus = "active" Then
            If LocBt06.lIsEmbedded Then
                pbM06.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt06.cPictI))
                pbM06.Refresh()
            Else
                pbM06.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt06.cPictI)
                pbM06.Refresh()
            End If
        Else
            If LocBt06.lIsEmbedded Then
                pbM06.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt06.cPictN))
                pbM06.Refresh()
            Else
                pbM06.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt06.cPictN)
                pbM06.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Leave image for the help button, taken from LocBt06.
    ''' </summary>
    Private Sub pbM06_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM06.MouseLeave
        'Top tab
        If LocBt06.cStatus = "active" Then
            If LocBt06.lIsEmbedded Then
                pbM06.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt06.cPictH))
                pbM06.Refresh()
            Else
                pbM06.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt06.cPictH)
                pbM06.Refresh()
            End If
        Else
            If LocBt06.lIsEmbedded Then
                pbM06.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt06.cPictN))
                pbM06.Refresh()
            Else
                pbM06.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt06.cPictN)
                pbM06.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
#End Region

#Region "Launch docs"
    ''' <summary>
    ''' Opens the PDF help from the application folder under cInfoFolder when that file exists;
    ''' otherwise it starts DALRETIX_QuickStart.exe from the application folder under cSystemFolder.
    ''' Both paths are built on My.Application.Info.DirectoryPath, not on cDataFolder as the button
    ''' images are.
    ''' </summary>
    Private Sub pbM07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM07.Click
        'Query
        If LocBt07.cStatus = "active" Then
            Dim ccDocumentation As String = ""
            Dim args As String = ""

            'If Doc is available, then launch
            ccDocumentation = My.Application.Info.DirectoryPath & "\" & cInfoFolder & "\" & ccPdfHelp
            If File.Exists(ccDocumentation) Then
                'OK - launch
                args = """" & ccDocumentation & """"
                Dim filestartinfo As New System.Diagnostics.ProcessStartInfo
                ' With UseShellExecute set, the shell opens the PDF with whatever program is
                ' associated with that file type.
                filestartinfo.UseShellExecute = True
                filestartinfo.FileName = args
                System.Diagnostics.Process.Start(filestartinfo)
            Else
                'No Doc
                ccDocumentation = My.Application.Info.DirectoryPath & "\" & cSystemFolder & "\" & "DALRETIX_QuickStart.exe"
                args = ccDocumentation
                Dim filestartinfo As New System.Diagnostics.ProcessStartInfo
                filestartinfo.UseShellExecute = True
                filestartinfo.FileName = args
                System.Diagnostics.Process.Start(filestartinfo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hover image for the documentation button, taken from LocBt07.
    ''' </summary>
    Private Sub pbM07_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM07.MouseEnter
        'Top tabs
        If LocBt07.cStatus = "active" Then
            If LocBt07.lIsEmbedded Then
                pbM07.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt07.cPictI))
                pbM07.Refresh()
            Else
                pbM07.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt07.cPictI)
                pbM07.Refresh()
            End If
        Else
            If LocBt07.lIsEmbedded Then
                pbM07.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt07.cPictN))
                pbM07.Refresh()
            Else
                pbM07.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt07.cPictN)
                pbM07.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Leave image for the documentation button, taken from LocBt07.
    ''' </summary>
    Private Sub pbM07_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbM07.MouseLeave
        'Top tab
        If LocBt07.cStatus = "active" Then
            If LocBt07.lIsEmbedded Then
                pbM07.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt07.cPictH))
                pbM07.Refresh()
            Else
                pbM07.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt07.cPictH)
                pbM07.Refresh()
            End If
        Else
            If LocBt07.lIsEmbedded Then
                pbM07.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt07.cPictN))
                pbM07.Refresh()
            Else
                pbM07.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & LocBt07.cPictN)
                pbM07.Refresh()
            End If
        End If

        'Top tabs 2
        Application.DoEvents()
    End Sub
#End Region

#End Region

#Region "Module Set up"
    ''' <summary>
    ''' Shows the setup panel for one module and enables its editing controls. It fills the labels
    ''' from ccModuleInfo, proposes a launch folder, and then tests whether the executable exists in
    ''' that folder. The result is kept in lIsCorrectFolder and drives the status picture and the
    ''' Test and OK buttons.
    ''' </summary>
    Private Sub FillModuleSetUp(ByVal ccModuleInfo As ModuleInfo)
        Dim lModified As Boolean = False

        pSetup.Visible = True

        txtModuleToolTip.Enabled = True
        txtModuleLaunchFolder.Enabled = True
        btnSetUpBrowse.Enabled = True
        Application.DoEvents()

        lblModule.Text = ccModuleInfo.cModule
        ' The release label shows the app code and the publication date, separated by " - ".
        lblRelease.Text = ccModuleInfo._app_code & " - " & ccModuleInfo.cPubDate
        lblInstalled.Text = ccModuleInfo.__IsInstalled & " - " & ccModuleInfo._app_datetime
        txtModuleToolTip.Text = ccModuleInfo._mnu_value

        lblFolder.Text = ccModuleInfo.cLaunchPath
        ' The executable label holds a leading backslash plus the executable name without its
        ' parameters, so appending it to a folder gives a full path.
        lblExecutable.Text = "\" & ReturnWithoutParameter(ccModuleInfo._exe_value)
        Dim ccLaunchPath As String = Trim$(ccModuleInfo.cLaunchPath)
        ' A launch path that is blank or equal to cNone counts as unset.
        If ccLaunchPath = cNone OrElse ccLaunchPath = "" Then
            'Two hints for a path
            'Read from the mnu file 
            txtModuleLaunchFolder.Text = Mnu2ReadLaunchPathGivenModule(ccModuleInfo.cModule)
            ' A folder read from the mnu source is new, so it is marked for saving; it is saved
            ' only if the executable is actually found there.
            lModified = True
        Else
            'BUG 070>I think that we should hint with the previous found path
            txtModuleLaunchFolder.Text = ccModuleInfo.cLaunchPath
        End If
        ' For example, folder "C:\Apps\Mod" and label "\mod.exe" give "C:\Apps\Mod\mod.exe". The
        ' existence test uses the untrimmed textbox text, while the value stored below is trimmed.
        If File.Exists(txtModuleLaunchFolder.Text & lblExecutable.Text) Then
            'OK - store path in registry
            If lModified Then
                ' The new folder goes into the module's own section under "launchpath", the ini is
                ' written out, and the same folder is then passed to
                ' Mnu2WriteLaunchPathGivenModule. A folder that was already stored is not written
                ' again.
                cDalretixIni.WriteTo(Ini, ccModuleInfo.cSection, "launchpath", Trim$(txtModuleLaunchFolder.Text))
                cDalretixIni.WriteIniFile(Ini)
                'Registry
                Mnu2WriteLaunchPathGivenModule(ccModuleInfo.cModule, Trim$(txtModuleLaunchFolder.Text))
            End If
            ' The status image comes from embedded resources in both cases, whatever the buttons'
            ' lIsEmbedded settings are.
            lIsCorrectFolder = True
            pbSetUpCorrectFolder.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & "but_green001.jpg"))
            pbSetUpCorrectFolder.Refresh()
            btnSetUpTest.Enabled = True
            btnSetUpTest.Refresh()
        Else
            'NOK - don't
            lIsCorrectFolder = False
            pbSetUpCorrectFolder.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & "but_red001.jpg"))
            pbSetUpCorrectFolder.Refresh()
            btnSetUpTest.Enabled = False
            btnSetUpTest.Refresh()
        End If
        ' OK follows the same result as Test, so it can be pressed only after a successful
        ' existence check.
        btnSetUpOk.Enabled = lIsCorrectFolder
        Application.DoEvents()
    End Sub
    'Bugfixes/bug070
    Private Sub UpdateModuleSetUp(ByVal ccModuleInfo As ModuleInfo, ByVal cSection As String)
        ' Saves the edited launch folder and tooltip under the section passed in as cSection. Each
        ' field is written only when it is not blank, and the ini file is written out, with
        ' SetupModules called, only if at least one field was written. The folder is stored as
        ' typed (trimmed), with no existence check here.
        Dim ccNow As String = ""
        Dim lModified As Boolean = False

        ' The timestamp goes into the stored _mnu value. For example, code "M1" and tooltip
        ' "Sales" are stored as "M1|<now>|Sales".
        ccNow = Format(Now, cNowFormat)
        'Path
        If Trim$(txtModuleLaunchFolder.Text) = "" Then
        Else
            cDalretixIni.WriteTo(Ini, cSection, "launchpath", Trim$(txtModuleLaunchFolder.Text))
            'Registry
            Mnu2WriteLaunchPathGivenModule(ccModuleInfo.cModule, Trim$(txtModuleLaunchFolder.Text))
            ' Recording the change lets a single WriteIniFile cover both the folder and the
            ' tooltip.
            lModified = True
        End If
        'ToolTip
        If Trim$(txtModuleToolTip.Text) = "" Then
        Else
            cDalretixIni.WriteTo(Ini, cSection, "_mnu", ccModuleInfo._mnu_code & "|" & ccNow & "|" & Trim$(txtModuleToolTip.Text))
            lModified = True
        End If
        'Modify
        If lModified Then
            ' SetupModules runs only after the ini has been written, so it sees the new values.
            cDalretixIni.WriteIniFile(Ini)
            'Refresh
            SetupModules()
        End If
    End Sub
    Private Sub TestModuleLaunch(ByVal ccModuleInfo As ModuleInfo, ByVal cSection As String)
        ' Starts the module from the ccModuleInfo.cLaunchPath passed in, not from the textbox, so
        ' only a folder already present in that ModuleInfo is tested.
        Dim ccLink As String = ""

        'Hide module icons
        DisablePictures()
        'Changes form
        Me.Cursor = Cursors.WaitCursor
        ' The refresh shows the wait cursor before the start begins.
        Me.Refresh()
        ' Clearing TopMost lets the started program's window come in front of this form; this
        ' method does not set it back.
        Me.TopMost = False

        'Launch module
        ccLink = ""
        ' The executable part of _exe_value goes into FileName and its parameter part into
        ' Arguments, so a value that holds both is split across the two fields.
        ccLink = ccModuleInfo.cLaunchPath & "\" & ReturnWithoutParameter(ccModuleInfo._exe_value)
        Dim filestartinfo As New System.Diagnostics.ProcessStartInfo
        filestartinfo.UseShellExecute = True
        filestartinfo.FileName = ccLink
        filestartinfo.Arguments = ReturnParameter(ccModuleInfo._exe_value)
        ' Process.Start returns once the process has started and does not wait for it to exit. The
        ' wait cursor therefore lasts only for the start itself. If the start throws, the error is
        ' shown and the restore steps below still run.
        StartOrShowError(filestartinfo)

        'Restore
        Me.Cursor = Cursors.Default
        ' EnablePictures comes last, matching the DisablePictures call at the start, so the icons
        ' return even when the start failed.
        Me.Refresh()
        'Show module icons
        EnablePictures()
    End Sub

    ''' <summary>
    ''' Starts a module, installer or site; a start that fails is shown as an error, so the caller
    ''' still restores the cursor and the pictures.
    ''' </summary>
    Private Sub StartOrShowError(ByVal P As ProcessStartInfo)
        ' Any exception from Process.Start, such as a missing file, is caught here and shown as an
        ' error with an OK button, so the caller's restore steps always run.
        Try
            System.Diagnostics.Process.Start(P)
        Catch ex As Exception
            ' As in the setup click, all four message fields are set before ShowMessage reads
            ' them.
            cMessageHeader = "Launch"
            cMessageText = "Error: " & ex.Message
            nMessagePict = nPicError
            nMessageMode = nButOk
            ShowMessage(True)
        End Try
    End Sub
#End Region

End Class
