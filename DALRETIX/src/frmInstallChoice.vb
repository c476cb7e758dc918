''' <summary>
''' Dialog that asks whether to install, skip for now, or mark something as already installed, and
''' leaves the answer in nInstallChoiceReturn: 1 for install, 2 for skip, 3 for already installed,
''' or 0 if closed without a button. It shows a help picture, preferring a file under
''' cDataFolder\cSystemFolder and falling back to an embedded resource. When cInstallHelp is
''' non-empty, hovering swaps the picture between the _I and _H images. Clicking the picture or
''' Install opens the cInstallHelp document.
''' </summary>
Public Class frmInstallChoice

    ''' <summary>
    ''' Returns Nothing when no manifest resource has this name, so callers must pass the full name,
    ''' here "DALRETIX." plus the file name.
    ''' </summary>
    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As IO.Stream
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Return Assembly.GetManifestResourceStream(ResourceName)
    End Function

    Private Sub frmInstallChoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' After disposal this instance cannot be shown again, so callers read the result from
        ' nInstallChoiceReturn rather than from the form.
        Me.Dispose()
    End Sub

    Private Sub frmInstallChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no help document named, the plain _N image is shown; otherwise the _H image is
        ' shown, which the mouse handlers swap with _I.
        If cInstallHelp = "" Then
            If IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_N) Then
                pInstallHelp.Image = System.Drawing.Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_N)
            Else
                pInstallHelp.Image = New Bitmap(Me.GetEmbeddedResourceStream("DALRETIX." & cInstallHelp_N))
            End If
        Else
            If IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_H) Then
                pInstallHelp.Image = System.Drawing.Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_H)
            Else
                pInstallHelp.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cInstallHelp_H))
            End If
        End If
        ' Reset so that closing the window without a button reports 0 instead of a previous run's
        ' choice.
        nInstallChoiceReturn = 0
        Application.DoEvents()
    End Sub
    Private Sub pInstallHelp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pInstallHelp.MouseEnter
        If cInstallHelp <> "" Then
            ' Disposing the old image frees its resources, and releases the file lock that
            ' Image.FromFile holds.
            If pInstallHelp.Image IsNot Nothing Then pInstallHelp.Image.Dispose()
            If IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_I) Then
                pInstallHelp.Image = System.Drawing.Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_I)
            Else
                pInstallHelp.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cInstallHelp_I))
            End If
        End If
        Application.DoEvents()
    End Sub

    Private Sub pInstallHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pInstallHelp.MouseLeave
        If cInstallHelp <> "" Then
            If pInstallHelp.Image IsNot Nothing Then pInstallHelp.Image.Dispose()
            If IO.File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_H) Then
                pInstallHelp.Image = System.Drawing.Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cInstallHelp_H)
            Else
                pInstallHelp.Image = New Bitmap(Me.GetEmbeddedResourceStream("DALRETIX." & cInstallHelp_H))
            End If
        End If
        Application.DoEvents()
    End Sub

    Private Sub btnAlreadyInstalled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlreadyInstalled.Click
        nInstallChoiceReturn = 3
        Me.Close()
    End Sub

    Private Sub btnSkipNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkipNow.Click
        nInstallChoiceReturn = 2
        Me.Close()
    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        ' Help opens before the form closes; the choice is still 1 if the help file is missing.
        LaunchHelp()
        nInstallChoiceReturn = 1
        Me.Close()
    End Sub

    Private Sub pInstallHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pInstallHelp.Click
        LaunchHelp()
    End Sub
    Private Sub LaunchHelp()
        If System.IO.File.Exists(cDataFolder & "\" & cInfoFolder & "\" & cInstallHelp) Then
            Dim p As String = ""
            ' The quoted path is opened by the shell with the default handler for its file type.
            p = """" & cDataFolder & "\" & cInfoFolder & "\" & cInstallHelp & """"
            Dim pi As New System.Diagnostics.ProcessStartInfo
            pi.UseShellExecute = True
            pi.FileName = p
            System.Diagnostics.Process.Start(pi)
        End If
    End Sub
End Class
