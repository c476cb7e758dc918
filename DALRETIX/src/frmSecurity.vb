Imports System.IO
Imports System.Reflection

''' <summary>
''' Code-access-security set-up: trusts the modules' network folder with the framework's caspol
''' tool and shows what the tool answered.
''' </summary>
Public Class frmSecurity

    Protected Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        Return Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
    End Function

    Private Sub frmSecurity_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmSecurity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackgroundImage = New Bitmap(GetEmbeddedResourceStream("DALRETIX." & cBkbasis2))
        ' The ini is reloaded on each open, so the folder shows the current NetworkPath under
        ' [Identification], or empty if there is none.
        cDalretixIni.LoadIniFile(Ini)
        txtSecurityFolder.Text = cDalretixIni.ReadFrom(Ini, "[Identification]", "NetworkPath", "")
        txtSecurityResult.Text = ""
    End Sub

    Private Sub btnSecurityRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecurityRun.Click
        Dim P As New ProcessStartInfo

        ' The returned directory ends with a separator, so caspol.exe of the running framework is
        ' appended directly.
        P.FileName = Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory() & "caspol.exe"
        ' -q stops caspol asking for confirmation, which no one could answer with no window; -url
        ' "file:<folder>\*" covers every file under the folder, e.g. \\srv\mods becomes
        ' file:\\srv\mods\*.
        P.Arguments = "-q -machine -addgroup 1 -url ""file:" & Trim(txtSecurityFolder.Text) & "\*"" FullTrust -name ""DALRETIX modules"""
        P.UseShellExecute = False
        P.CreateNoWindow = True
        ' Only standard output is captured; anything the tool writes to standard error is not
        ' shown.
        P.RedirectStandardOutput = True
        Me.Cursor = Cursors.WaitCursor
        Try
            Using pCaspol As Process = Process.Start(P)
                ' Reading to the end before WaitForExit keeps the tool from blocking on a full
                ' output pipe while this thread waits.
                txtSecurityResult.Text = pCaspol.StandardOutput.ReadToEnd()
                pCaspol.WaitForExit()
            End Using
        Catch ex As Exception
            txtSecurityResult.Text = "caspol could not be started: " & ex.Message
        End Try
        ' The outcome is logged whether the run worked or failed to start.
        DalretixLog("Security : " & txtSecurityResult.Text)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSecurityClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecurityClose.Click
        Me.Close()
    End Sub

End Class
