<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstallChoice
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstallChoice))
        Me.btnAlreadyInstalled = New System.Windows.Forms.Button
        Me.btnSkipNow = New System.Windows.Forms.Button
        Me.btnInstall = New System.Windows.Forms.Button
        Me.pInstallHelp = New System.Windows.Forms.PictureBox
        CType(Me.pInstallHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAlreadyInstalled
        '
        Me.btnAlreadyInstalled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlreadyInstalled.Location = New System.Drawing.Point(196, 9)
        Me.btnAlreadyInstalled.Name = "btnAlreadyInstalled"
        Me.btnAlreadyInstalled.Size = New System.Drawing.Size(97, 23)
        Me.btnAlreadyInstalled.TabIndex = 159
        Me.btnAlreadyInstalled.Text = "Already Installed"
        Me.btnAlreadyInstalled.UseVisualStyleBackColor = True
        '
        'btnSkipNow
        '
        Me.btnSkipNow.Location = New System.Drawing.Point(102, 9)
        Me.btnSkipNow.Name = "btnSkipNow"
        Me.btnSkipNow.Size = New System.Drawing.Size(85, 23)
        Me.btnSkipNow.TabIndex = 158
        Me.btnSkipNow.Text = "Skip for now"
        Me.btnSkipNow.UseVisualStyleBackColor = True
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(8, 9)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(85, 23)
        Me.btnInstall.TabIndex = 157
        Me.btnInstall.Text = "Install"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'pInstallHelp
        '
        Me.pInstallHelp.Location = New System.Drawing.Point(305, 4)
        Me.pInstallHelp.Name = "pInstallHelp"
        Me.pInstallHelp.Size = New System.Drawing.Size(32, 34)
        Me.pInstallHelp.TabIndex = 160
        Me.pInstallHelp.TabStop = False
        '
        'frmInstallChoice
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(350, 40)
        Me.Controls.Add(Me.pInstallHelp)
        Me.Controls.Add(Me.btnAlreadyInstalled)
        Me.Controls.Add(Me.btnSkipNow)
        Me.Controls.Add(Me.btnInstall)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInstallChoice"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "InstallChoice"
        CType(Me.pInstallHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAlreadyInstalled As System.Windows.Forms.Button
    Friend WithEvents btnSkipNow As System.Windows.Forms.Button
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents pInstallHelp As System.Windows.Forms.PictureBox
End Class
