Imports System.IO
Imports System.Reflection

''' <summary>
''' Login dialog that checks a typed user name and password against configured passwords and reports
''' the outcome through three shared flags (login accepted, administrator, exit requested) rather
''' than a return value. Load resets the flags and takes its images from the data folder, falling
''' back to embedded resources. The Enter key and the OK button both run ClickOk, while Cancel sets
''' only the exit flag. The header label text decides which accounts are accepted: the general login
''' header admits user, Admin and support, and the administrator header admits only Admin. Every
''' path ends by closing the form, which then disposes itself.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyValue = Keys.Enter Then Me.ClickOk()

    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' ** handle the enter key
        Me.KeyPreview = True

        ' Resetting here keeps a result from an earlier showing of the dialog from carrying over.
        lLoginOk = False
        lAdministratorOk = False
        lExitLogin = False

        ' A file in the system folder overrides the embedded image; the resource name is
        ' "DALRETIX." plus the same file name.
        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis2) Then
            Me.BackgroundImage = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkbasis2)
        Else
            Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis2))
        End If

        If File.Exists(cDataFolder & "\" & cSystemFolder & "\" & cBkicon) Then
            Me.pLoginIcon.Image = Image.FromFile(cDataFolder & "\" & cSystemFolder & "\" & cBkicon)
        Else
            Me.pLoginIcon.Image = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkicon))
        End If

        Me.lblLoginHeader.Text = cLoginHeader
        Me.lblLoginHeader.Refresh()
        Application.DoEvents()

    End Sub

    Private Sub frmLogin_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Once disposed, this instance cannot be shown again, so each login needs a new frmLogin.
        Me.Dispose()

    End Sub

    Private Sub btnLoginOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoginOk.Click

        Me.ClickOk()

    End Sub

    Private Sub btnLoginCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoginCancel.Click

        lLoginOk = False
        lAdministratorOk = False
        lExitLogin = True

        Me.Close()

    End Sub

    Private Sub ClickOk()

        lExitLogin = False
        lLoginOk = False
        lAdministratorOk = False

        Try

            ' If the header matches neither cLogin nor cAdministrator, no flag is set and the
            ' attempt fails.
            Select Case Me.lblLoginHeader.Text

                Case cLogin

                    If Me.txtLoginUserName.Text = "user" AndAlso PasswordFits(My.Settings.UserPassword) Then
                        lLoginOk = True ' ** general logon.
                        lAdministratorOk = False
                    End If

                    ' The checks run one after another, but the user names differ, so at most one
                    ' matches; "Admin" with the admin password sets both flags True.
                    If Me.txtLoginUserName.Text = "Admin" AndAlso PasswordFits(My.Settings.AdminPassword) Then
                        lLoginOk = True
                        lAdministratorOk = True
                    End If

                    If Me.txtLoginUserName.Text = "support" AndAlso PasswordFits(My.Settings.SupportPassword) Then
                        lLoginOk = True
                        lAdministratorOk = True
                    End If

                Case cAdministrator

                    If Me.txtLoginUserName.Text = "Admin" AndAlso PasswordFits(My.Settings.AdminPassword) Then
                        lLoginOk = True
                        lAdministratorOk = True
                    End If

            End Select

        Catch ex As Exception


        End Try

        ' The form closes on failure too; lLoginOk tells success apart, and lExitLogin staying
        ' False separates a failed attempt from Cancel.
        Me.Close()

    End Sub

    ' The passwords are settings (DALRETIX.exe.config); an empty one lets no one in.
    Private Function PasswordFits(ByVal cPassword As String) As Boolean
        Return cPassword <> "" AndAlso Me.txtLoginPassword.Text = cPassword
    End Function

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream

        ' This returns Nothing when no resource has that name, and the Bitmap constructor in Load
        ' then throws.
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)

    End Function

End Class
