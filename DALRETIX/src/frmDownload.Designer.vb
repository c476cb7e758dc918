<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownload))
        Me.pDownloadIcon = New System.Windows.Forms.PictureBox
        Me.lblDwlmSize = New System.Windows.Forms.Label
        Me.lblDwlmSize0 = New System.Windows.Forms.Label
        Me.lblDwlmInst = New System.Windows.Forms.Label
        Me.lblDwlModule0 = New System.Windows.Forms.Label
        Me.lblDwlModule = New System.Windows.Forms.Label
        Me.lblDwlmInst0 = New System.Windows.Forms.Label
        Me.lblDwUrl = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.lblDownloadHeader = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblDwlMemo = New System.Windows.Forms.Label
        Me.lblProgress2 = New System.Windows.Forms.Label
        CType(Me.pDownloadIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pDownloadIcon
        '
        Me.pDownloadIcon.BackColor = System.Drawing.Color.White
        Me.pDownloadIcon.Location = New System.Drawing.Point(255, 7)
        Me.pDownloadIcon.Name = "pDownloadIcon"
        Me.pDownloadIcon.Size = New System.Drawing.Size(100, 50)
        Me.pDownloadIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pDownloadIcon.TabIndex = 139
        Me.pDownloadIcon.TabStop = False
        '
        'lblDwlmSize
        '
        Me.lblDwlmSize.AutoSize = True
        Me.lblDwlmSize.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlmSize.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlmSize.Location = New System.Drawing.Point(98, 130)
        Me.lblDwlmSize.Name = "lblDwlmSize"
        Me.lblDwlmSize.Size = New System.Drawing.Size(16, 13)
        Me.lblDwlmSize.TabIndex = 138
        Me.lblDwlmSize.Text = "..."
        '
        'lblDwlmSize0
        '
        Me.lblDwlmSize0.AutoSize = True
        Me.lblDwlmSize0.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlmSize0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDwlmSize0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlmSize0.Location = New System.Drawing.Point(23, 130)
        Me.lblDwlmSize0.Name = "lblDwlmSize0"
        Me.lblDwlmSize0.Size = New System.Drawing.Size(31, 13)
        Me.lblDwlmSize0.TabIndex = 137
        Me.lblDwlmSize0.Text = "Size"
        '
        'lblDwlmInst
        '
        Me.lblDwlmInst.AutoSize = True
        Me.lblDwlmInst.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlmInst.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlmInst.Location = New System.Drawing.Point(98, 104)
        Me.lblDwlmInst.Name = "lblDwlmInst"
        Me.lblDwlmInst.Size = New System.Drawing.Size(16, 13)
        Me.lblDwlmInst.TabIndex = 136
        Me.lblDwlmInst.Text = "..."
        '
        'lblDwlModule0
        '
        Me.lblDwlModule0.AutoSize = True
        Me.lblDwlModule0.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlModule0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDwlModule0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlModule0.Location = New System.Drawing.Point(23, 78)
        Me.lblDwlModule0.Name = "lblDwlModule0"
        Me.lblDwlModule0.Size = New System.Drawing.Size(48, 13)
        Me.lblDwlModule0.TabIndex = 135
        Me.lblDwlModule0.Text = "Module"
        '
        'lblDwlModule
        '
        Me.lblDwlModule.AutoSize = True
        Me.lblDwlModule.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlModule.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlModule.Location = New System.Drawing.Point(98, 78)
        Me.lblDwlModule.Name = "lblDwlModule"
        Me.lblDwlModule.Size = New System.Drawing.Size(16, 13)
        Me.lblDwlModule.TabIndex = 134
        Me.lblDwlModule.Text = "..."
        '
        'lblDwlmInst0
        '
        Me.lblDwlmInst0.AutoSize = True
        Me.lblDwlmInst0.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlmInst0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDwlmInst0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlmInst0.Location = New System.Drawing.Point(23, 104)
        Me.lblDwlmInst0.Name = "lblDwlmInst0"
        Me.lblDwlmInst0.Size = New System.Drawing.Size(69, 13)
        Me.lblDwlmInst0.TabIndex = 133
        Me.lblDwlmInst0.Text = "Installation"
        '
        'lblDwUrl
        '
        Me.lblDwUrl.AutoSize = True
        Me.lblDwUrl.BackColor = System.Drawing.Color.Transparent
        Me.lblDwUrl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwUrl.Location = New System.Drawing.Point(25, 165)
        Me.lblDwUrl.Name = "lblDwUrl"
        Me.lblDwUrl.Size = New System.Drawing.Size(20, 13)
        Me.lblDwUrl.TabIndex = 131
        Me.lblDwUrl.Text = "Url"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(181, 328)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 130
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(26, 191)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(311, 23)
        Me.ProgBar.TabIndex = 129
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProgress.Location = New System.Drawing.Point(25, 228)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(16, 13)
        Me.lblProgress.TabIndex = 128
        Me.lblProgress.Text = "..."
        '
        'lblDownloadHeader
        '
        Me.lblDownloadHeader.AutoSize = True
        Me.lblDownloadHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblDownloadHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadHeader.Location = New System.Drawing.Point(9, 19)
        Me.lblDownloadHeader.Name = "lblDownloadHeader"
        Me.lblDownloadHeader.Size = New System.Drawing.Size(140, 24)
        Me.lblDownloadHeader.TabIndex = 127
        Me.lblDownloadHeader.Text = "Downloading"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(262, 328)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 125
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblDwlMemo
        '
        Me.lblDwlMemo.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDwlMemo.ForeColor = System.Drawing.Color.Yellow
        Me.lblDwlMemo.Location = New System.Drawing.Point(28, 294)
        Me.lblDwlMemo.Name = "lblDwlMemo"
        Me.lblDwlMemo.Size = New System.Drawing.Size(306, 23)
        Me.lblDwlMemo.TabIndex = 140
        Me.lblDwlMemo.Text = "DwlMemo"
        Me.lblDwlMemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgress2
        '
        Me.lblProgress2.AutoSize = True
        Me.lblProgress2.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProgress2.Location = New System.Drawing.Point(25, 256)
        Me.lblProgress2.Name = "lblProgress2"
        Me.lblProgress2.Size = New System.Drawing.Size(16, 13)
        Me.lblProgress2.TabIndex = 142
        Me.lblProgress2.Text = "..."
        '
        'frmDownload
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(362, 362)
        Me.Controls.Add(Me.lblProgress2)
        Me.Controls.Add(Me.lblDwlMemo)
        Me.Controls.Add(Me.pDownloadIcon)
        Me.Controls.Add(Me.lblDwlmSize)
        Me.Controls.Add(Me.lblDwlmSize0)
        Me.Controls.Add(Me.lblDwlmInst)
        Me.Controls.Add(Me.lblDwlModule0)
        Me.Controls.Add(Me.lblDwlModule)
        Me.Controls.Add(Me.lblDwlmInst0)
        Me.Controls.Add(Me.lblDwUrl)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblDownloadHeader)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDownload"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Download"
        CType(Me.pDownloadIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pDownloadIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblDwlmSize As System.Windows.Forms.Label
    Friend WithEvents lblDwlmSize0 As System.Windows.Forms.Label
    Friend WithEvents lblDwlmInst As System.Windows.Forms.Label
    Friend WithEvents lblDwlModule0 As System.Windows.Forms.Label
    Friend WithEvents lblDwlModule As System.Windows.Forms.Label
    Friend WithEvents lblDwlmInst0 As System.Windows.Forms.Label
    Friend WithEvents lblDwUrl As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents lblDownloadHeader As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDwlMemo As System.Windows.Forms.Label
    Friend WithEvents lblProgress2 As System.Windows.Forms.Label
End Class
