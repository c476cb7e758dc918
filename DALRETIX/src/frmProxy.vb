Imports System.IO
Imports System.Reflection

Public Class frmProxy

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function

    Private Sub frmProxy_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means each use of these settings needs a new frmProxy instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the e-mail and proxy settings held in aEpInfo.
    ''' </summary>
    Private Sub frmProxy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis2))

        ' Flags are stored as text, and the comparison ignores case, so "Yes" ticks the box while
        ' anything but "yes", empty included, leaves it clear.
        chkEmailUse.Checked = (LCase(aEpInfo.eUse) = "yes")
        txtSMTP.Text = aEpInfo.eSMTP
        txtPOP3.Text = aEpInfo.ePOP3
        txtELogin.Text = aEpInfo.eLogin
        txtEPword.Text = aEpInfo.ePword
        txtEDomain.Text = aEpInfo.eDomain
        chkProxyUse.Checked = (LCase(aEpInfo.pUse) = "yes")
        txtPServer.Text = aEpInfo.pServer
        txtPPort.Text = aEpInfo.pPort
        chkPDefault.Checked = (LCase(aEpInfo.pDefault) = "yes")
        txtPLogin.Text = aEpInfo.pLogin
        txtPPword.Text = aEpInfo.pPword
        txtPDomain.Text = aEpInfo.pDomain
    End Sub

    ''' <summary>
    ''' Saves the settings to the proxy file; the feed requests use them from now on.
    ''' </summary>
    Private Sub btnProxyOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyOk.Click
        ' Flags are always written in lowercase "yes" or "no", which is what the LCase checks in
        ' Load read back.
        aEpInfo.eUse = IIf(chkEmailUse.Checked, "yes", "no")
        aEpInfo.eSMTP = Trim(txtSMTP.Text)
        aEpInfo.ePOP3 = Trim(txtPOP3.Text)
        aEpInfo.eLogin = Trim(txtELogin.Text)
        ' Passwords are kept exactly as typed, since leading or trailing spaces may belong to
        ' them; every other text field is trimmed.
        aEpInfo.ePword = txtEPword.Text
        aEpInfo.eDomain = Trim(txtEDomain.Text)
        aEpInfo.pUse = IIf(chkProxyUse.Checked, "yes", "no")
        aEpInfo.pServer = Trim(txtPServer.Text)
        ' The port stays text and is not checked as a number here.
        aEpInfo.pPort = Trim(txtPPort.Text)
        aEpInfo.pDefault = IIf(chkPDefault.Checked, "yes", "no")
        aEpInfo.pLogin = Trim(txtPLogin.Text)
        aEpInfo.pPword = txtPPword.Text
        aEpInfo.pDomain = Trim(txtPDomain.Text)

        ' aEpInfo is filled in before the file is written, so in-memory users see the new values
        ' as well.
        UpdateEpInfoFile(Pxy.FileName)
        Me.Close()
    End Sub

    Private Sub btnProxyCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyCancel.Click
        ' Closing without saving leaves aEpInfo untouched, so any edits on screen are dropped.
        Me.Close()
    End Sub

End Class
