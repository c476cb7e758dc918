<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstalling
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
        Me.pInstallingIcon = New System.Windows.Forms.PictureBox
        Me.lblInstallingHeader = New System.Windows.Forms.Label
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblInstMemo = New System.Windows.Forms.Label
        CType(Me.pInstallingIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pInstallingIcon
        '
        Me.pInstallingIcon.BackColor = System.Drawing.Color.White
        Me.pInstallingIcon.Location = New System.Drawing.Point(254, 7)
        Me.pInstallingIcon.Name = "pInstallingIcon"
        Me.pInstallingIcon.Size = New System.Drawing.Size(100, 50)
        Me.pInstallingIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pInstallingIcon.TabIndex = 141
        Me.pInstallingIcon.TabStop = False
        '
        'lblInstallingHeader
        '
        Me.lblInstallingHeader.AutoSize = True
        Me.lblInstallingHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblInstallingHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallingHeader.Location = New System.Drawing.Point(8, 19)
        Me.lblInstallingHeader.Name = "lblInstallingHeader"
        Me.lblInstallingHeader.Size = New System.Drawing.Size(131, 24)
        Me.lblInstallingHeader.TabIndex = 140
        Me.lblInstallingHeader.Text = "Installations"
        '
        'lblDwlmSize
        '
        Me.lblDwlmSize.AutoSize = True
        Me.lblDwlmSize.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlmSize.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwlmSize.Location = New System.Drawing.Point(98, 130)
        Me.lblDwlmSize.Name = "lblDwlmSize"
        Me.lblDwlmSize.Size = New System.Drawing.Size(16, 13)
        Me.lblDwlmSize.TabIndex = 152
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
        Me.lblDwlmSize0.TabIndex = 151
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
        Me.lblDwlmInst.TabIndex = 150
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
        Me.lblDwlModule0.TabIndex = 149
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
        Me.lblDwlModule.TabIndex = 148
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
        Me.lblDwlmInst0.TabIndex = 147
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
        Me.lblDwUrl.TabIndex = 146
        Me.lblDwUrl.Text = "Url"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(181, 328)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 145
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(26, 191)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(311, 23)
        Me.ProgBar.TabIndex = 144
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProgress.Location = New System.Drawing.Point(25, 228)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(16, 13)
        Me.lblProgress.TabIndex = 143
        Me.lblProgress.Text = "..."
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(262, 328)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 142
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblInstMemo
        '
        Me.lblInstMemo.BackColor = System.Drawing.Color.Transparent
        Me.lblInstMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstMemo.ForeColor = System.Drawing.Color.Yellow
        Me.lblInstMemo.Location = New System.Drawing.Point(28, 294)
        Me.lblInstMemo.Name = "lblInstMemo"
        Me.lblInstMemo.Size = New System.Drawing.Size(306, 23)
        Me.lblInstMemo.TabIndex = 153
        Me.lblInstMemo.Text = "InstMemo"
        Me.lblInstMemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblInstMemo.Visible = False
        '
        'frmInstalling
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.Bkbasis01
        Me.ClientSize = New System.Drawing.Size(362, 362)
        Me.Controls.Add(Me.lblInstMemo)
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
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pInstallingIcon)
        Me.Controls.Add(Me.lblInstallingHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInstalling"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Installing"
        CType(Me.pInstallingIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pInstallingIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblInstallingHeader As System.Windows.Forms.Label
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
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblInstMemo As System.Windows.Forms.Label
End Class
