<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvest
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDwlMemo = New System.Windows.Forms.Label
        Me.lblDwUrl = New System.Windows.Forms.Label
        Me.btn01 = New System.Windows.Forms.Button
        Me.lblProgress2 = New System.Windows.Forms.Label
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.lblMsAccessInstalled = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblInvestigateHeader = New System.Windows.Forms.Label
        Me.pLoginIcon = New System.Windows.Forms.PictureBox
        CType(Me.pLoginIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDwlMemo
        '
        Me.lblDwlMemo.BackColor = System.Drawing.Color.Transparent
        Me.lblDwlMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDwlMemo.ForeColor = System.Drawing.Color.Yellow
        Me.lblDwlMemo.Location = New System.Drawing.Point(31, 290)
        Me.lblDwlMemo.Name = "lblDwlMemo"
        Me.lblDwlMemo.Size = New System.Drawing.Size(306, 23)
        Me.lblDwlMemo.TabIndex = 160
        Me.lblDwlMemo.Text = "DwlMemo"
        Me.lblDwlMemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDwUrl
        '
        Me.lblDwUrl.AutoSize = True
        Me.lblDwUrl.BackColor = System.Drawing.Color.Transparent
        Me.lblDwUrl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDwUrl.Location = New System.Drawing.Point(25, 113)
        Me.lblDwUrl.Name = "lblDwUrl"
        Me.lblDwUrl.Size = New System.Drawing.Size(20, 13)
        Me.lblDwUrl.TabIndex = 159
        Me.lblDwUrl.Text = "Url"
        '
        'btn01
        '
        Me.btn01.Location = New System.Drawing.Point(28, 325)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(75, 23)
        Me.btn01.TabIndex = 158
        Me.btn01.Text = "Download"
        Me.btn01.UseVisualStyleBackColor = True
        '
        'lblProgress2
        '
        Me.lblProgress2.AutoSize = True
        Me.lblProgress2.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProgress2.Location = New System.Drawing.Point(25, 207)
        Me.lblProgress2.Name = "lblProgress2"
        Me.lblProgress2.Size = New System.Drawing.Size(16, 13)
        Me.lblProgress2.TabIndex = 157
        Me.lblProgress2.Text = "..."
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(26, 142)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(311, 23)
        Me.ProgBar.TabIndex = 156
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProgress.Location = New System.Drawing.Point(25, 179)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(16, 13)
        Me.lblProgress.TabIndex = 155
        Me.lblProgress.Text = "..."
        '
        'lblMsAccessInstalled
        '
        Me.lblMsAccessInstalled.AutoSize = True
        Me.lblMsAccessInstalled.BackColor = System.Drawing.Color.Transparent
        Me.lblMsAccessInstalled.Location = New System.Drawing.Point(189, 74)
        Me.lblMsAccessInstalled.Name = "lblMsAccessInstalled"
        Me.lblMsAccessInstalled.Size = New System.Drawing.Size(16, 13)
        Me.lblMsAccessInstalled.TabIndex = 154
        Me.lblMsAccessInstalled.Text = "..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(25, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 153
        Me.Label1.Text = "Test MsAccess installed"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(262, 325)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 150
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(178, 325)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 149
        Me.btnOk.Text = "Test"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblInvestigateHeader
        '
        Me.lblInvestigateHeader.AutoSize = True
        Me.lblInvestigateHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblInvestigateHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvestigateHeader.Location = New System.Drawing.Point(13, 18)
        Me.lblInvestigateHeader.Name = "lblInvestigateHeader"
        Me.lblInvestigateHeader.Size = New System.Drawing.Size(121, 24)
        Me.lblInvestigateHeader.TabIndex = 152
        Me.lblInvestigateHeader.Text = "Investigate"
        '
        'pLoginIcon
        '
        Me.pLoginIcon.BackColor = System.Drawing.Color.White
        Me.pLoginIcon.Location = New System.Drawing.Point(249, 7)
        Me.pLoginIcon.Name = "pLoginIcon"
        Me.pLoginIcon.Size = New System.Drawing.Size(100, 50)
        Me.pLoginIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pLoginIcon.TabIndex = 151
        Me.pLoginIcon.TabStop = False
        '
        'frmInvest
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.Bkbasis01
        Me.ClientSize = New System.Drawing.Size(362, 362)
        Me.Controls.Add(Me.lblDwlMemo)
        Me.Controls.Add(Me.lblDwUrl)
        Me.Controls.Add(Me.btn01)
        Me.Controls.Add(Me.lblProgress2)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblMsAccessInstalled)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblInvestigateHeader)
        Me.Controls.Add(Me.pLoginIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInvest"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Investigate"
        CType(Me.pLoginIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDwlMemo As System.Windows.Forms.Label
    Friend WithEvents lblDwUrl As System.Windows.Forms.Label
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents lblProgress2 As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents lblMsAccessInstalled As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblInvestigateHeader As System.Windows.Forms.Label
    Friend WithEvents pLoginIcon As System.Windows.Forms.PictureBox
End Class
