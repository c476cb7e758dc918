' Handles clicks and mouse hovers on the main form's picture-box tiles A01 to A08, with each tile
' driven by its own LocAxxInfo record. In set-up mode, a click stores the tile's bracketed name in
' Helpers.cIsInSetUpMode and passes the tile's record to FillModuleSetUp, and hover events change
' nothing. Outside set-up mode, a click on a tile that is active and installed brackets the launch
' between DisablePictures and EnablePictures, shows a wait cursor, clears TopMost and starts the
' tile's program through StartOrShowError. Hovering shows the record's text in lblText and swaps
' the tile image between _p01_value on enter and _p02_value on leave. The images come either from
' assembly resources or from cDataFolder\cSystemFolder, and a tile that is not installed shows
' lblNotInstalled instead.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A click takes one of two separate paths, chosen by Helpers.lIsInSetUpMode: editing the tile,
    ''' or launching its program. Both paths use only the LocA01Info record.
    ''' </summary>
    Private Sub pbA01_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA01.Click

        ' The set-up check comes before the status and installed checks, so even an inactive or
        ' uninstalled tile can be opened for editing while set-up mode is on.
        If Helpers.lIsInSetUpMode = True Then
            ' The tile's name is stored before FillModuleSetUp runs, so that routine can already
            ' read "[A01]" from Helpers.cIsInSetUpMode.
            Helpers.cIsInSetUpMode = "[A01]"
            FillModuleSetUp(Helpers.LocA01Info)
            ' Leaving here means a click in set-up mode never starts the tile's program.
            Exit Sub
        End If

        ' Both values are compared as strings, and AndAlso skips the installed check when the
        ' status is not "active". With any other value, including an empty string, the click does
        ' nothing and shows no message.
        If LocA01Info.cMenuStatus = "active" AndAlso LocA01Info.__IsInstalled = "yes" Then
            ' DisablePictures is paired with EnablePictures at the end of this block, so the two
            ' calls bracket the whole launch attempt.
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The repaint makes the wait cursor appear before the launch, which runs on the UI
            ' thread and blocks it until Process.Start returns.
            Me.Refresh()
            ' With TopMost cleared, the form no longer stays above other windows, so the started
            ' program's window is not held beneath it. This handler never sets TopMost back to
            ' True.
            TopMost = False
            ' The executable part of _exe_value is joined to cLaunchPath with a backslash. For
            ' cLaunchPath C:\Apps\Calc and an executable part calc.exe, the file name becomes
            ' C:\Apps\Calc\calc.exe. If cLaunchPath already ends in a backslash, the path gets a
            ' doubled separator.
            Dim lExe As String = LocA01Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA01Info._exe_value)
            ' With UseShellExecute set to True, the file is opened through the Windows shell, so
            ' FileName may also name a file that has an associated program. WorkingDirectory is
            ' left empty and is not set to cLaunchPath.
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            ' Only the parameter part of _exe_value reaches Arguments, passed as one string; if
            ' that part is empty, the program starts with no arguments.
            lProc.Arguments = Helpers.ReturnParameter(LocA01Info._exe_value)
            ' Process.Start returns once the program has started and does not wait for it to exit.
            ' The wait cursor and disabled tiles therefore last only for the launch itself. If
            ' Process.Start throws, for example because the file does not exist, the error is
            ' shown and the tiles are still restored.
            StartOrShowError(lProc)
            ' The cursor and tiles are restored in reverse order of how they were changed, and the
            ' same steps run whether StartOrShowError started the program or reported an error.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' On hover, the tile's text goes to lblText whether or not the tile is installed; only the
    ''' image swap and the not-installed label depend on __IsInstalled.
    ''' </summary>
    Private Sub pbA01_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA01.MouseEnter

        ' In set-up mode, hovering touches neither the labels nor the image, so the tile keeps the
        ' image it had when set-up mode was entered.
        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        ' __TextFileContent is shown as it is; an empty value leaves lblText visible but blank.
        lblText.Text = LocA01Info.__TextFileContent
        lblText.Visible = True
        ' Each Refresh repaints that control at once instead of waiting for the message loop to
        ' handle the invalidation.
        lblText.Refresh()
        If LocA01Info.__IsInstalled = "yes" Then
            ' Embedded images are read from the assembly resources under the name "DALRETIX."
            ' followed by the file name. Otherwise the file is loaded from
            ' cDataFolder\cSystemFolder.
            If LocA01Info.__IsEmbedded = "yes" Then
                ' For a _p01_value of a01.png, the resource name asked for is DALRETIX.a01.png, so
                ' the file name must match the embedded resource's name after the prefix.
                pbA01.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA01Info._p01_value))
                pbA01.Refresh()
            Else
                ' The image keeps its file stream open while it is in use, so the file cannot
                ' be replaced while it is displayed.
                pbA01.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA01Info._p01_value))
                pbA01.Refresh()
            End If
            ' For an installed tile, the label is hidden explicitly, so whether it shows depends
            ' only on the tile now under the pointer.
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            ' For an uninstalled tile, pbA01.Image is left untouched and only the label changes;
            ' Visible and Text are both set before the single Refresh.
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        ' DoEvents handles pending window messages before the handler returns, so other queued
        ' events, including handlers of other tiles, can run at this point.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leaving reverses the hover: an installed tile gets its _p02_value image back, and both
    ''' labels are hidden whether the tile is installed or not.
    ''' </summary>
    Private Sub pbA01_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA01.MouseLeave

        ' As on enter, set-up mode leaves the image and both labels as they are.
        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA01Info.__IsInstalled = "yes" Then
            If LocA01Info.__IsEmbedded = "yes" Then
                ' _p02_value is the image the tile shows after the pointer leaves, while
                ' _p01_value is the one shown during the hover.
                pbA01.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA01Info._p02_value))
                pbA01.Refresh()
            Else
                ' The same folder rule as on enter applies, so both images of a tile that is not
                ' embedded must be in cDataFolder\cSystemFolder.
                pbA01.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA01Info._p02_value))
                pbA01.Refresh()
            End If
        End If
        ' The labels are reset for uninstalled tiles too, which removes the cNotInstalled message
        ' shown on enter.
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()
        ' In this handler, DoEvents runs after both labels are hidden, while the leave handlers of
        ' tiles A02 to A07 call it between hiding lblText and hiding lblNotInstalled.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Follows the same set-up and launch flow as pbA01_Click, but reads LocA02Info and stores
    ''' "[A02]" as the tile's name in set-up mode.
    ''' </summary>
    Private Sub pbA02_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA02.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A02]"
            FillModuleSetUp(Helpers.LocA02Info)
            Exit Sub
        End If

        If LocA02Info.cMenuStatus = "active" AndAlso LocA02Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            TopMost = False
            ' If cLaunchPath is empty, FileName becomes a backslash followed by the executable
            ' part, which Windows resolves from the root of the current drive.
            Dim lExe As String = LocA02Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA02Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA02Info._exe_value)
            ' Each launch clears the form-wide TopMost again, so after any launch from any tile
            ' the form stays non-topmost.
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' The hover logic matches pbA01_MouseEnter, but the image and text come from LocA02Info.
    ''' </summary>
    Private Sub pbA02_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA02.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA02Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        If LocA02Info.__IsInstalled = "yes" Then
            If LocA02Info.__IsEmbedded = "yes" Then
                ' With a _p01_value of a02.png in LocA02Info, the resource looked up is
                ' DALRETIX.a02.png.
                pbA02.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA02Info._p01_value))
                pbA02.Refresh()
            Else
                pbA02.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA02Info._p01_value))
                pbA02.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            ' A second tile that is not installed shows the same cNotInstalled text, because the
            ' message is shared and does not come from the tile's record.
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Restores the resting image of pbA02 and clears both labels, unless set-up mode is on.
    ''' </summary>
    Private Sub pbA02_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA02.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA02Info.__IsInstalled = "yes" Then
            If LocA02Info.__IsEmbedded = "yes" Then
                pbA02.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA02Info._p02_value))
                pbA02.Refresh()
            Else
                pbA02.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA02Info._p02_value))
                pbA02.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        ' DoEvents runs here before lblNotInstalled is hidden. If a handler that runs during
        ' DoEvents shows that label, it is hidden again once this handler continues.
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow, using LocA03Info and the set-up tag "[A03]".
    ''' </summary>
    Private Sub pbA03_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA03.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A03]"
            FillModuleSetUp(Helpers.LocA03Info)
            Exit Sub
        End If

        ' cMenuStatus allows a tile to be installed but not launchable: with any status other than
        ' "active", a click outside set-up mode has no visible effect.
        If LocA03Info.cMenuStatus = "active" AndAlso LocA03Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            TopMost = False
            Dim lExe As String = LocA03Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA03Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA03Info._exe_value)
            ' StartOrShowError receives the fully filled ProcessStartInfo; the caller does not
            ' keep or wait on the process it starts.
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' Shows LocA03Info's text and hover image with the same rules as the A01 tile.
    ''' </summary>
    Private Sub pbA03_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA03.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA03Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        ' The not-installed branch never assigns pbA03.Image, so an uninstalled tile keeps
        ' whatever image it last had.
        If LocA03Info.__IsInstalled = "yes" Then
            If LocA03Info.__IsEmbedded = "yes" Then
                pbA03.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA03Info._p01_value))
                pbA03.Refresh()
            Else
                ' A new read stream is opened on every hover, so hovering back and forth
                ' repeatedly opens the same file again each time.
                pbA03.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA03Info._p01_value))
                pbA03.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Restores LocA03Info's _p02_value image and hides both labels.
    ''' </summary>
    Private Sub pbA03_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA03.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA03Info.__IsInstalled = "yes" Then
            If LocA03Info.__IsEmbedded = "yes" Then
                pbA03.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA03Info._p02_value))
                pbA03.Refresh()
            Else
                pbA03.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA03Info._p02_value))
                pbA03.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        ' As in the A02 leave handler, pending messages are processed before lblNotInstalled is
        ' hidden, so that label ends hidden even if something showed it during DoEvents.
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow with LocA04Info; in set-up mode, "[A04]" is the value written
    ''' to Helpers.cIsInSetUpMode.
    ''' </summary>
    Private Sub pbA04_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA04.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A04]"
            FillModuleSetUp(Helpers.LocA04Info)
            Exit Sub
        End If

        If LocA04Info.cMenuStatus = "active" AndAlso LocA04Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            TopMost = False
            ' With cLaunchPath E:\Tools and an executable part of run.exe, FileName is
            ' E:\Tools\run.exe, and any parameters go only to Arguments, not into the path.
            Dim lExe As String = LocA04Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA04Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA04Info._exe_value)
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            ' EnablePictures comes after the cursor reset, so the tiles are only re-enabled once
            ' the launch attempt has fully finished.
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' Hover handling for the A04 tile, reading text and images from LocA04Info.
    ''' </summary>
    Private Sub pbA04_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA04.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA04Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        If LocA04Info.__IsInstalled = "yes" Then
            If LocA04Info.__IsEmbedded = "yes" Then
                ' The "DALRETIX." prefix is fixed, so only _p01_value differs between tiles when
                ' embedded images are looked up.
                pbA04.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA04Info._p01_value))
                pbA04.Refresh()
            Else
                pbA04.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA04Info._p01_value))
                pbA04.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            ' The label is set visible before its text changes; both changes appear together at
            ' the Refresh that follows.
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handling for the A04 tile, following the same order as the A02 and A03 handlers.
    ''' </summary>
    Private Sub pbA04_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA04.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA04Info.__IsInstalled = "yes" Then
            If LocA04Info.__IsEmbedded = "yes" Then
                pbA04.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA04Info._p02_value))
                pbA04.Refresh()
            Else
                ' With _p02_value a04.png and the folders C:\Data and Sys, the image read is
                ' C:\Data\Sys\a04.png.
                pbA04.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA04Info._p02_value))
                pbA04.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow with LocA05Info; its set-up tag is "[A05]".
    ''' </summary>
    Private Sub pbA05_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA05.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A05]"
            FillModuleSetUp(Helpers.LocA05Info)
            Exit Sub
        End If

        ' __IsInstalled is only tested after the status check passes, because AndAlso
        ' short-circuits.
        If LocA05Info.cMenuStatus = "active" AndAlso LocA05Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            TopMost = False
            Dim lExe As String = LocA05Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA05Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA05Info._exe_value)
            ' The wait cursor stays until StartOrShowError returns, which includes any time an
            ' error message stays open.
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' Hover handling for the A05 tile, reading from LocA05Info.
    ''' </summary>
    Private Sub pbA05_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA05.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA05Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        ' Only the exact value "yes" counts as installed; any other value, such as an empty
        ' string, takes the not-installed branch.
        If LocA05Info.__IsInstalled = "yes" Then
            If LocA05Info.__IsEmbedded = "yes" Then
                pbA05.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA05Info._p01_value))
                pbA05.Refresh()
            Else
                pbA05.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA05Info._p01_value))
                pbA05.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handling for the A05 tile, reading from LocA05Info.
    ''' </summary>
    Private Sub pbA05_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA05.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA05Info.__IsInstalled = "yes" Then
            If LocA05Info.__IsEmbedded = "yes" Then
                pbA05.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA05Info._p02_value))
                pbA05.Refresh()
            Else
                pbA05.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA05Info._p02_value))
                pbA05.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        ' DoEvents is called here between hiding the two labels, in the same order as in the other
        ' tiles' leave handlers after A01.
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow with LocA06Info; its set-up tag is "[A06]".
    ''' </summary>
    Private Sub pbA06_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA06.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A06]"
            FillModuleSetUp(Helpers.LocA06Info)
            Exit Sub
        End If

        If LocA06Info.cMenuStatus = "active" AndAlso LocA06Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            ' TopMost is cleared before the ProcessStartInfo is built, so it is already off when
            ' the started window appears.
            TopMost = False
            Dim lExe As String = LocA06Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA06Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA06Info._exe_value)
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' Hover handling for the A06 tile, reading from LocA06Info.
    ''' </summary>
    Private Sub pbA06_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA06.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA06Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        If LocA06Info.__IsInstalled = "yes" Then
            ' __IsEmbedded is only checked for installed tiles, and any value other than "yes"
            ' means the image is read from the data folder.
            If LocA06Info.__IsEmbedded = "yes" Then
                pbA06.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA06Info._p01_value))
                pbA06.Refresh()
            Else
                pbA06.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA06Info._p01_value))
                pbA06.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handling for the A06 tile, reading from LocA06Info.
    ''' </summary>
    Private Sub pbA06_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA06.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA06Info.__IsInstalled = "yes" Then
            If LocA06Info.__IsEmbedded = "yes" Then
                pbA06.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA06Info._p02_value))
                pbA06.Refresh()
            Else
                pbA06.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA06Info._p02_value))
                pbA06.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        ' lblNotInstalled is hidden after DoEvents, so it ends hidden even if an event processed
        ' during DoEvents showed it.
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow with LocA07Info; its set-up tag is "[A07]".
    ''' </summary>
    Private Sub pbA07_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA07.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A07]"
            FillModuleSetUp(Helpers.LocA07Info)
            Exit Sub
        End If

        If LocA07Info.cMenuStatus = "active" AndAlso LocA07Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            TopMost = False
            Dim lExe As String = LocA07Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA07Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            ' Whatever _exe_value holds after the executable part is passed unchanged as
            ' Arguments, so quoting inside it is left to the started program.
            lProc.Arguments = Helpers.ReturnParameter(LocA07Info._exe_value)
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            Call EnablePictures()
        End If

    End Sub

    ''' <summary>
    ''' Hover handling for the A07 tile, reading from LocA07Info.
    ''' </summary>
    Private Sub pbA07_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA07.MouseEnter

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        lblText.Text = LocA07Info.__TextFileContent
        lblText.Visible = True
        lblText.Refresh()
        If LocA07Info.__IsInstalled = "yes" Then
            If LocA07Info.__IsEmbedded = "yes" Then
                pbA07.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA07Info._p01_value))
                pbA07.Refresh()
            Else
                pbA07.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA07Info._p01_value))
                pbA07.Refresh()
            End If
            lblNotInstalled.Visible = False
            lblNotInstalled.Refresh()
        Else
            lblNotInstalled.Visible = True
            lblNotInstalled.Text = cNotInstalled
            lblNotInstalled.Refresh()
        End If
        ' If handlers of other tiles run during this DoEvents, they see the labels exactly as this
        ' handler left them.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Leave handling for the A07 tile, reading from LocA07Info.
    ''' </summary>
    Private Sub pbA07_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA07.MouseLeave

        If Helpers.lIsInSetUpMode = True Then
            Exit Sub
        End If

        If LocA07Info.__IsInstalled = "yes" Then
            If LocA07Info.__IsEmbedded = "yes" Then
                pbA07.Image = New System.Drawing.Bitmap(GetEmbeddedResourceStream("DALRETIX." & LocA07Info._p02_value))
                pbA07.Refresh()
            Else
                pbA07.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(cDataFolder & "\" & cSystemFolder & "\" & LocA07Info._p02_value))
                pbA07.Refresh()
            End If
        End If
        lblText.Text = ""
        lblText.Visible = False
        lblText.Refresh()
        ' DoEvents is called between hiding the two labels, as in the A02 to A06 leave handlers.
        System.Windows.Forms.Application.DoEvents()
        lblNotInstalled.Visible = False
        lblNotInstalled.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the shared click flow with LocA08Info; its set-up tag is "[A08]".
    ''' </summary>
    Private Sub pbA08_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbA08.Click

        If Helpers.lIsInSetUpMode = True Then
            Helpers.cIsInSetUpMode = "[A08]"
            FillModuleSetUp(Helpers.LocA08Info)
            Exit Sub
        End If

        ' An A08 tile that is inactive or not installed ignores clicks outside set-up mode.
        If LocA08Info.cMenuStatus = "active" AndAlso LocA08Info.__IsInstalled = "yes" Then
            Call DisablePictures()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            ' Like every launch here, clearing TopMost leaves the form non-topmost afterwards.
            TopMost = False
            Dim lExe As String = LocA08Info.cLaunchPath & "\" & Helpers.ReturnWithoutParameter(LocA08Info._exe_value)
            Dim lProc As New System.Diagnostics.ProcessStartInfo()
            lProc.UseShellExecute = True
            lProc.FileName = lExe
            lProc.Arguments = Helpers.ReturnParameter(LocA08Info._exe_value)
            StartOrShowError(lProc)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Refresh()
            ' EnablePictures runs last, after the cursor is back to Default, which completes the
            ' bracket opened by DisablePictures.
            Call EnablePictures()
        End If

    End Sub
End Class
