Namespace My

    ' Starts the program on the default instance of frmMain, so that code which says
    ' frmMain.ListBox1 reaches the window on screen.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DALRETIX.frmMain
        End Sub

    End Class

End Namespace
