' Clicking the module-updates button calls GetModuleDownloads with Helpers.CustomerUpdatesUrl,
' ignoring the event's sender and arguments.
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnGetModuleUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetModuleUpdates.Click
        GetModuleDownloads(Helpers.CustomerUpdatesUrl)
    End Sub
End Class
