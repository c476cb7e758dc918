' Handles clicks and mouse hover for tiles A08 to A12, the company logo and the M01 and M02 menu
' buttons on the main form. Each tile reads its state from its own LocAxxInfo record. Hovering
' swaps the tile to its hover picture and shows the description, leaving restores the resting
' picture and hides the labels, and clicking either opens the tile in module setup or starts its
' program through the shell. In setup mode the tile hover handlers do nothing, and a tile click
' goes to FillModuleSetUp instead of launching. The logo and menu buttons use the LocBt00 to
' LocBt02 records, and M01 runs the update sequence in a fixed order, reporting through the shared
' message fields read by ShowMessage.
Option Explicit On
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Security
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Net.WebRequestMethods
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports IWshRuntimeLibrary


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Buttons"

#Region "A08"

    ''' <summary>
    ''' Hover entry for tile A08. The description is shown for every tile, installed or not, but the
    ''' picture changes only for installed modules; an uninstalled tile keeps its current image and
    ''' shows the not-installed label instead. All five tile regions repeat this pattern, so a
    ''' change to one usually needs the same change in the others.
    ''' </summary>
    Private Sub pbA08_MouseEnter(sender As Object, e As EventArgs) Handles pbA08.MouseEnter

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'Show Title button description
        lblText.Text = LocA08Info.__TextFileContent
        lblText.Visible = True
        ' Refresh repaints the label at once rather than at the next paint cycle, so the text
        ' appears while this handler is still running.
        lblText.Refresh()

        'change background of icon
        If LocA08Info.__IsInstalled = "yes" Then

            ' The install and embed flags are strings tested against "yes"; a value such as "no"
            ' takes the file branch here, and on the outer test it takes the not-installed branch.
            If LocA08Info.__IsEmbedded = "yes" Then
                ' The manifest resource name is the root namespace "DALRETIX." followed by the file
                ' name from _p01_value. A missing resource makes the stream lookup fail.
                pbA08.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA08Info._p01_value))
                pbA08.Refresh()
            Else
                ' The path is joined with single backslashes, so cDataFolder "D:\Data",
                ' cSystemFolder "System" and _p01_value "a08.png" give "D:\Data\System\a08.png";
                ' the embedded branch would look for "DALRETIX.a08.png" instead.
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA08Info._p01_value
                ' The image keeps its file stream open for as long as it exists. The hover
                ' picture in the system folder stays locked while it is shown.
                pbA08.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA08.Refresh()
            End If

            ' Hidden for installed modules, so the label is only visible while an uninstalled tile
            ' is hovered.
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()

        Else

            lblNotInstalled.Visible = True
            ' The label text is set on every entry from cNotInstalled, not left to whatever text
            ' the label held before.
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()

        End If

        ' DoEvents lets pending window messages such as paints and queued mouse events run before
        ' the handler returns, so other handlers can run nested inside this one.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handler that undoes the hover: for installed modules it puts back the resting picture
    ''' named by _p02_value, and it always hides both labels, so no description stays on screen
    ''' after the pointer moves away.
    ''' </summary>
    Private Sub pbA08_MouseLeave(sender As Object, e As EventArgs) Handles pbA08.MouseLeave

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'change background of button - only if module is installed - button "NOT INSTALLED" does not have an "active" picture
        If LocA08Info.__IsInstalled = "yes" Then

            ' _p02_value is looked up the same two ways as _p01_value on entry, from the embedded
            ' resource or from the system folder.
            If LocA08Info.__IsEmbedded = "yes" Then
                pbA08.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA08Info._p02_value))
                pbA08.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA08Info._p02_value
                pbA08.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA08.Refresh()
            End If

        End If

        'remove Text
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()

        ' DoEvents runs before the not-installed label is hidden, so the restored picture and
        ' cleared text are painted first.
        Application.DoEvents()

        'no "NOT INSTALLED" label
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

#End Region

#Region "A09"

    ''' <summary>
    ''' A click has two meanings. In setup mode it marks A09 as the tile being edited and fills the
    ''' setup panel from LocA09Info. Otherwise it starts the module, but only when cMenuStatus is
    ''' "active" and the module is installed; in any other case the click does nothing and shows no
    ''' message.
    ''' </summary>
    Private Sub pbA09_Click(sender As Object, e As EventArgs) Handles pbA09.Click

        If lIsInSetUpMode Then
            ' The bracketed tag names the tile the setup panel is editing; it is already set when
            ' FillModuleSetUp runs.
            cIsInSetUpMode = "[A09]"
            FillModuleSetUp(LocA09Info)

        Else

            If LocA09Info.cMenuStatus = "active" Then
                If LocA09Info.__IsInstalled = "yes" Then
                    ' DisablePictures and EnablePictures bracket the launch; any new early exit
                    ' placed between them would leave the first call without its matching second
                    ' one.
                    DisablePictures()

                    Dim str As String

                    ' Wait cursor plus Refresh makes the busy state visible before the shell
                    ' start, which may take a moment.
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()

                    ' Dropping TopMost lets the started program's window come in front of this
                    ' form; the handler never sets it back to True.
                    Me.TopMost = False

                    str = ""
                    ' Only the executable part of _exe_value goes into FileName, and the parameter
                    ' part goes into Arguments.
                    str = LocA09Info.cLaunchPath & "\" & ReturnWithoutParameter(LocA09Info._exe_value)

                    Dim P As New ProcessStartInfo

                    ' With UseShellExecute the shell resolves FileName, so it may name anything
                    ' the shell can open, not only an executable.
                    P.UseShellExecute = True
                    ' With cLaunchPath "C:\Mods" and an executable part "tool.exe", FileName
                    ' becomes "C:\Mods\tool.exe"; a cLaunchPath ending in a backslash would give a
                    ' doubled separator.
                    P.FileName = str
                    P.Arguments = ReturnParameter(LocA09Info._exe_value)

                    ' The cursor and pictures are restored only after StartOrShowError returns.
                    StartOrShowError(P)

                    Me.Cursor = Cursors.Default
                    Me.Refresh()

                    EnablePictures()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hover entry for A09, same steps as A08 but reading LocA09Info and changing pbA09.
    ''' </summary>
    Private Sub pbA09_MouseEnter(sender As Object, e As EventArgs) Handles pbA09.MouseEnter

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'Show Title button description
        lblText.Text = LocA09Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()

        'change background of icon
        If LocA09Info.__IsInstalled = "yes" Then

            If LocA09Info.__IsEmbedded = "yes" Then
                pbA09.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA09Info._p01_value))
                pbA09.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA09Info._p01_value
                pbA09.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA09.Refresh()
            End If

            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()

        Else

            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handler for A09, restoring pbA09 from LocA09Info._p02_value when installed.
    ''' </summary>
    Private Sub pbA09_MouseLeave(sender As Object, e As EventArgs) Handles pbA09.MouseLeave

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'change background of button - only if module is installed - button "NOT INSTALLED" does not have an "active" picture
        If LocA09Info.__IsInstalled = "yes" Then

            If LocA09Info.__IsEmbedded = "yes" Then
                pbA09.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA09Info._p02_value))
                pbA09.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA09Info._p02_value
                pbA09.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA09.Refresh()
            End If

        End If

        'remove Text
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()

        Application.DoEvents()

        'no "NOT INSTALLED" label
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

#End Region

#Region "A10"

    ''' <summary>
    ''' Same click flow as A09, with the tag "[A10]" and the LocA10Info record; the module starts
    ''' only when active and installed.
    ''' </summary>
    Private Sub pbA10_Click(sender As Object, e As EventArgs) Handles pbA10.Click

        If lIsInSetUpMode Then
            cIsInSetUpMode = "[A10]"
            FillModuleSetUp(LocA10Info)

        Else

            If LocA10Info.cMenuStatus = "active" Then
                If LocA10Info.__IsInstalled = "yes" Then
                    DisablePictures()

                    Dim str As String

                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()

                    Me.TopMost = False

                    str = ""
                    ' The split of _exe_value into program and parameter is done by
                    ' ReturnWithoutParameter and ReturnParameter, so FileName never holds the
                    ' parameter part.
                    str = LocA10Info.cLaunchPath & "\" & ReturnWithoutParameter(LocA10Info._exe_value)

                    Dim P As New ProcessStartInfo

                    P.UseShellExecute = True
                    P.FileName = str
                    P.Arguments = ReturnParameter(LocA10Info._exe_value)

                    StartOrShowError(P)

                    Me.Cursor = Cursors.Default
                    Me.Refresh()

                    EnablePictures()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hover entry for A10, reading LocA10Info and changing pbA10.
    ''' </summary>
    Private Sub pbA10_MouseEnter(sender As Object, e As EventArgs) Handles pbA10.MouseEnter

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'Show Title button description
        lblText.Text = LocA10Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()

        'change background of icon
        If LocA10Info.__IsInstalled = "yes" Then

            If LocA10Info.__IsEmbedded = "yes" Then
                pbA10.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA10Info._p01_value))
                pbA10.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA10Info._p01_value
                pbA10.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA10.Refresh()
            End If

            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()

        Else

            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handler for A10, restoring pbA10 from LocA10Info._p02_value when installed.
    ''' </summary>
    Private Sub pbA10_MouseLeave(sender As Object, e As EventArgs) Handles pbA10.MouseLeave

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'change background of button - only if module is installed - button "NOT INSTALLED" does not have an "active" picture
        If LocA10Info.__IsInstalled = "yes" Then

            If LocA10Info.__IsEmbedded = "yes" Then
                pbA10.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA10Info._p02_value))
                pbA10.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA10Info._p02_value
                pbA10.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA10.Refresh()
            End If

        End If

        'remove Text
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()

        Application.DoEvents()

        'no "NOT INSTALLED" label
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

#End Region

#Region "A11"

    ''' <summary>
    ''' Same click flow as A09, with the tag "[A11]" and the LocA11Info record.
    ''' </summary>
    Private Sub pbA11_Click(sender As Object, e As EventArgs) Handles pbA11.Click

        If lIsInSetUpMode Then
            cIsInSetUpMode = "[A11]"
            FillModuleSetUp(LocA11Info)

        Else

            If LocA11Info.cMenuStatus = "active" Then
                If LocA11Info.__IsInstalled = "yes" Then
                    DisablePictures()

                    Dim str As String

                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()

                    Me.TopMost = False

                    str = ""
                    str = LocA11Info.cLaunchPath & "\" & ReturnWithoutParameter(LocA11Info._exe_value)

                    Dim P As New ProcessStartInfo

                    P.UseShellExecute = True
                    P.FileName = str
                    P.Arguments = ReturnParameter(LocA11Info._exe_value)

                    StartOrShowError(P)

                    Me.Cursor = Cursors.Default
                    Me.Refresh()

                    EnablePictures()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hover entry for A11, reading LocA11Info and changing pbA11.
    ''' </summary>
    Private Sub pbA11_MouseEnter(sender As Object, e As EventArgs) Handles pbA11.MouseEnter

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'Show Title button description
        lblText.Text = LocA11Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()

        'change background of icon
        If LocA11Info.__IsInstalled = "yes" Then

            If LocA11Info.__IsEmbedded = "yes" Then
                pbA11.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA11Info._p01_value))
                pbA11.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA11Info._p01_value
                pbA11.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA11.Refresh()
            End If

            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()

        Else

            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handler for A11, restoring pbA11 from LocA11Info._p02_value when installed.
    ''' </summary>
    Private Sub pbA11_MouseLeave(sender As Object, e As EventArgs) Handles pbA11.MouseLeave

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'change background of button - only if module is installed - button "NOT INSTALLED" does not have an "active" picture
        If LocA11Info.__IsInstalled = "yes" Then

            If LocA11Info.__IsEmbedded = "yes" Then
                pbA11.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA11Info._p02_value))
                pbA11.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA11Info._p02_value
                pbA11.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA11.Refresh()
            End If

        End If

        'remove Text
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()

        Application.DoEvents()

        'no "NOT INSTALLED" label
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

#End Region

#Region "A12"

    ''' <summary>
    ''' Same click flow as A09, with the tag "[A12]" and the LocA12Info record.
    ''' </summary>
    Private Sub pbA12_Click(sender As Object, e As EventArgs) Handles pbA12.Click

        If lIsInSetUpMode Then
            cIsInSetUpMode = "[A12]"
            FillModuleSetUp(LocA12Info)

        Else

            If LocA12Info.cMenuStatus = "active" Then
                If LocA12Info.__IsInstalled = "yes" Then
                    DisablePictures()

                    Dim str As String

                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()

                    Me.TopMost = False

                    str = ""
                    str = LocA12Info.cLaunchPath & "\" & ReturnWithoutParameter(LocA12Info._exe_value)

                    Dim P As New ProcessStartInfo

                    P.UseShellExecute = True
                    P.FileName = str
                    P.Arguments = ReturnParameter(LocA12Info._exe_value)

                    StartOrShowError(P)

                    Me.Cursor = Cursors.Default
                    Me.Refresh()

                    EnablePictures()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Hover entry for A12, reading LocA12Info and changing pbA12.
    ''' </summary>
    Private Sub pbA12_MouseEnter(sender As Object, e As EventArgs) Handles pbA12.MouseEnter

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'Show Title button description
        lblText.Text = LocA12Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()

        'change background of icon
        If LocA12Info.__IsInstalled = "yes" Then

            If LocA12Info.__IsEmbedded = "yes" Then
                pbA12.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA12Info._p01_value))
                pbA12.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA12Info._p01_value
                pbA12.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA12.Refresh()
            End If

            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()

        Else

            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handler for A12, restoring pbA12 from LocA12Info._p02_value when installed.
    ''' </summary>
    Private Sub pbA12_MouseLeave(sender As Object, e As EventArgs) Handles pbA12.MouseLeave

        'exit if in set up mode
        If lIsInSetUpMode Then Exit Sub

        Dim str As String

        'change background of button - only if module is installed - button "NOT INSTALLED" does not have an "active" picture
        If LocA12Info.__IsInstalled = "yes" Then

            If LocA12Info.__IsEmbedded = "yes" Then
                pbA12.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA12Info._p02_value))
                pbA12.Refresh()
            Else
                str = cDataFolder & "\" & cSystemFolder & "\" & LocA12Info._p02_value
                pbA12.Image = Image.FromStream(IO.File.OpenRead(str))
                pbA12.Refresh()
            End If

        End If

        'remove Text
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()

        Application.DoEvents()

        'no "NOT INSTALLED" label
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

#End Region

#Region "pbCompany"

    ''' <summary>
    ''' Opens the customer link in LocCusInfo.pUrl through the shell, bracketed by the same picture,
    ''' cursor and TopMost steps as a tile launch. No setup-mode or status check is made, so the
    ''' logo reacts to clicks in every mode.
    ''' </summary>
    Private Sub pbCompany_Click(sender As Object, e As EventArgs) Handles pbCompany.Click

        DisablePictures()

        Dim str As String

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        Me.TopMost = False

        str = ""
        ' pUrl is wrapped in double quote characters, so a value x reaches FileName as "x" with
        ' the quotes included.
        str = """" & LocCusInfo.pUrl & """"

        Dim P As New ProcessStartInfo

        P.UseShellExecute = True
        P.FileName = str

        StartOrShowError(P)

        Me.Cursor = Cursors.Default
        Me.Refresh()

        EnablePictures()

    End Sub

    ''' <summary>
    ''' Logo hover reads LocBt00: cPictI when cStatus is "active", cPictN otherwise. Unlike the
    ''' tiles, lIsEmbedded is tested as a truth value, and file pictures are loaded with
    ''' Image.FromFile, which keeps the file open for as long as the image exists.
    ''' </summary>
    Private Sub pbCompany_MouseEnter(sender As Object, e As EventArgs) Handles pbCompany.MouseEnter

        'change background of icon
        If LocBt00.cStatus = "active" Then

            If LocBt00.lIsEmbedded Then
                pbCompany.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt00.cPictI))
                pbCompany.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt00.cPictI
                pbCompany.Image = Image.FromFile(str)
                pbCompany.Refresh()
            End If

        Else

            If LocBt00.lIsEmbedded Then
                pbCompany.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt00.cPictN))
                pbCompany.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt00.cPictN
                pbCompany.Image = Image.FromFile(str)
                pbCompany.Refresh()
            End If

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' On leave an active button goes to cPictH, while an inactive one shows cPictN on both entry
    ''' and leave, so an inactive button shows no hover change.
    ''' </summary>
    Private Sub pbCompany_MouseLeave(sender As Object, e As EventArgs) Handles pbCompany.MouseLeave

        'change background of button
        If LocBt00.cStatus = "active" Then

            If LocBt00.lIsEmbedded Then
                pbCompany.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt00.cPictH))
                pbCompany.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt00.cPictH
                pbCompany.Image = Image.FromFile(str)
                pbCompany.Refresh()
            End If

        Else

            If LocBt00.lIsEmbedded Then
                pbCompany.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt00.cPictN))
                pbCompany.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt00.cPictN
                pbCompany.Image = Image.FromFile(str)
                pbCompany.Refresh()
            End If

        End If

        Application.DoEvents()

    End Sub

#End Region

#Region "pbM01"

    ''' <summary>
    ''' Runs the update check. A cusCode of "NA" stops it with a warning before anything is
    ''' disabled. Otherwise the buttons are disabled, a progress notice is shown and server data is
    ''' fetched, and the result decides between the download and install path and an "already
    ''' up-to-date" message. CheckLoaderUpdate and the re-enabling steps run on every path past the
    ''' activation check.
    ''' </summary>
    Private Sub pbM01_Click(sender As Object, e As EventArgs) Handles pbM01.Click

        If LocBt01.cStatus = "active" Then

            If LocCusInfo.cusCode = "NA" Then
                cMessageHeader = "Updates"
                cMessageText = "Please Activate Loader ..."
                ' The four message fields are shared state read by ShowMessage, so each one is set
                ' before every call.
                nMessagePict = nPicWarning
                nMessageMode = nButOk
                ShowMessage(True)
            Else
                DisableButtons()
                pbM01.Enabled = False

                ' lSystemCancelled is cleared first so the closing message reflects only this run;
                ' it is read after ShowDownload and ShowInstall.
                lSystemCancelled = False
                Me.Cursor = Cursors.WaitCursor
                cMessageHeader = "Updates"
                cMessageText = "Connecting to server and" & vbCrLf & vbCrLf & "checking for Updates ..."
                nMessagePict = nPicSupport
                nMessageMode = nButNo
                ' The progress notice uses nButNo and ShowMessage(False), and it stays open while
                ' the server work runs until frmMessage.Close further down.
                ShowMessage(False)

                ' refresh "CustomerInfo" file
                GetCustomerInfo(CustomerInfoUrl)

                ' The local customer file is read again only when UpdateCustomerInfoFile returns
                ' True; otherwise the values already in memory stay in use.
                If UpdateCustomerInfoFile(cCustomerFile, SrvCusInfo) Then
                    ReadLocalCustomerFile(cCustomerFile)

                End If

                ' Both download lists are fetched after the customer info step, from the downloads
                ' URL and the updates URL.
                GetCustomerDownloads(CustomerDownloadsUrl)
                GetModuleDownloads(CustomerUpdatesUrl)

                Me.Cursor = Cursors.Default

                ' When CheckCreateDwlFile returns False, every step up to CheckLoaderUpdate is
                ' skipped, including the result messages.
                If CheckCreateDwlFile() Then

                    ' create the RawToDoList, then Process it
                    If (PopulateRawToDoList()) Then

                        ' DoProcessing2 and CheckUpdatePrgFile run only when PopulateRawToDoList
                        ' returns True; a False result is reported to the user as "System already
                        ' up-to-date".
                        DoProcessing2()

                        CheckUpdatePrgFile()

                        If CreateServerMenus() Then

                            ' The result of UpdateModuleFromServer is not used; the flow continues
                            ' the same way either way.
                            If UpdateModuleFromServer() Then
                            End If

                            ' The progress notice is closed inside a Try with an empty Catch, so a
                            ' failure to close it does not stop the download and install steps.
                            Try
                                frmMessage.Close()
                            Catch ex As Exception

                            End Try

                            ' Download runs before install, and each dialog appears only when its
                            ' filter returns True, so both can appear in one run.
                            If FilterModsToDownload() Then
                                ShowDownload()
                            End If

                            If FilterModsToInstall() Then
                                ShowInstall()
                            End If

                            ' The closing message depends only on lSystemCancelled, not on whether
                            ' anything was downloaded or installed.
                            If lSystemCancelled Then
                                cMessageHeader = "Updates"
                                cMessageText = "Some elements canceled"
                                nMessagePict = nPicInfo
                                nMessageMode = nButOk
                                ShowMessage(True)
                            Else
                                cMessageHeader = "Updates"
                                cMessageText = "System up-to-date"
                                nMessagePict = nPicInfo
                                nMessageMode = nButOk
                                ShowMessage(True)
                            End If

                        End If

                    Else
                        Try
                            frmMessage.Close()
                        Catch ex As Exception

                        End Try

                        nMessagePict = nPicInfo
                        nMessageMode = nButOk
                        cMessageHeader = "Updates"
                        cMessageText = "System already up-to-date"
                        ShowMessage(True)

                    End If

                End If

                ' CheckLoaderUpdate runs even when CheckCreateDwlFile fails or nothing needed
                ' updating.
                CheckLoaderUpdate()

                Me.Cursor = Cursors.Default
                ' EnableButtons runs first and then pbM01, which was disabled on its own at the
                ' start.
                EnableButtons()
                pbM01.Enabled = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same picture logic as the logo hover, driven by LocBt01 and changing pbM01.
    ''' </summary>
    Private Sub pbM01_MouseEnter(sender As Object, e As EventArgs) Handles pbM01.MouseEnter

        'change background of icon
        If LocBt01.cStatus = "active" Then

            If LocBt01.lIsEmbedded Then
                pbM01.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt01.cPictI))
                pbM01.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt01.cPictI
                pbM01.Image = Image.FromFile(str)
                pbM01.Refresh()
            End If

        Else

            If LocBt01.lIsEmbedded Then
                pbM01.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt01.cPictN))
                pbM01.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt01.cPictN
                pbM01.Image = Image.FromFile(str)
                pbM01.Refresh()
            End If

        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Active M01 goes back to cPictH on leave; an inactive one keeps cPictN.
    ''' </summary>
    Private Sub pbM01_MouseLeave(sender As Object, e As EventArgs) Handles pbM01.MouseLeave

        'change background of button
        If LocBt01.cStatus = "active" Then

            If LocBt01.lIsEmbedded Then
                pbM01.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt01.cPictH))
                pbM01.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt01.cPictH
                pbM01.Image = Image.FromFile(str)
                pbM01.Refresh()
            End If

        Else

            If LocBt01.lIsEmbedded Then
                pbM01.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocBt01.cPictN))
                pbM01.Refresh()
            Else
                Dim str As String

                str = cDataFolder & "\" & cSystemFolder & "\" & LocBt01.cPictN
                pbM01.Image = Image.FromFile(str)
                pbM01.Refresh()
            End If

        End If

        Application.DoEvents()

    End Sub

#End Region

#Region "pbM02"

    Private Sub pbM02_Click(sender As Object, e As EventArgs) Handles pbM02.Click
        ' ***************************************************************************************
        ' Will initiate Activation Serial Panel
        ' ***************************************************************************************
        If LocBt02.cStatus = "active" Then
            ' When LocBt02.cStatus is not "active" the click is ignored and no message is shown.
            InitiateActivationPanel()
        End If

    End Sub

#End Region

#End Region

End Class
