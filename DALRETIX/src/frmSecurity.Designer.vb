<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSecurity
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
        Me.lblSecurityHeader = New System.Windows.Forms.Label
        Me.lblSecurityFolder0 = New System.Windows.Forms.Label
        Me.txtSecurityFolder = New System.Windows.Forms.TextBox
        Me.txtSecurityResult = New System.Windows.Forms.TextBox
        Me.btnSecurityRun = New System.Windows.Forms.Button
        Me.btnSecurityClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSecurityHeader
        '
        Me.lblSecurityHeader.AutoSize = True
        Me.lblSecurityHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSecurityHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecurityHeader.Location = New System.Drawing.Point(10, 18)
        Me.lblSecurityHeader.Name = "lblSecurityHeader"
        Me.lblSecurityHeader.Size = New System.Drawing.Size(67, 24)
        Me.lblSecurityHeader.TabIndex = 0
        Me.lblSecurityHeader.Text = "Security"
        '
        'lblSecurityFolder0
        '
        Me.lblSecurityFolder0.AutoSize = True
        Me.lblSecurityFolder0.BackColor = System.Drawing.Color.Transparent
        Me.lblSecurityFolder0.Location = New System.Drawing.Point(10, 70)
        Me.lblSecurityFolder0.Name = "lblSecurityFolder0"
        Me.lblSecurityFolder0.Size = New System.Drawing.Size(80, 13)
        Me.lblSecurityFolder0.TabIndex = 1
        Me.lblSecurityFolder0.Text = "Network folder"
        '
        'txtSecurityFolder
        '
        Me.txtSecurityFolder.Location = New System.Drawing.Point(10, 88)
        Me.txtSecurityFolder.Name = "txtSecurityFolder"
        Me.txtSecurityFolder.Size = New System.Drawing.Size(336, 20)
        Me.txtSecurityFolder.TabIndex = 2
        '
        'txtSecurityResult
        '
        Me.txtSecurityResult.Location = New System.Drawing.Point(10, 116)
        Me.txtSecurityResult.Multiline = True
        Me.txtSecurityResult.Name = "txtSecurityResult"
        Me.txtSecurityResult.ReadOnly = True
        Me.txtSecurityResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSecurityResult.Size = New System.Drawing.Size(336, 110)
        Me.txtSecurityResult.TabIndex = 3
        '
        'btnSecurityRun
        '
        Me.btnSecurityRun.Location = New System.Drawing.Point(190, 234)
        Me.btnSecurityRun.Name = "btnSecurityRun"
        Me.btnSecurityRun.Size = New System.Drawing.Size(75, 23)
        Me.btnSecurityRun.TabIndex = 4
        Me.btnSecurityRun.Text = "Trust"
        Me.btnSecurityRun.UseVisualStyleBackColor = True
        '
        'btnSecurityClose
        '
        Me.btnSecurityClose.Location = New System.Drawing.Point(271, 234)
        Me.btnSecurityClose.Name = "btnSecurityClose"
        Me.btnSecurityClose.Size = New System.Drawing.Size(75, 23)
        Me.btnSecurityClose.TabIndex = 5
        Me.btnSecurityClose.Text = "Close"
        Me.btnSecurityClose.UseVisualStyleBackColor = True
        '
        'frmSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 266)
        Me.Controls.Add(Me.btnSecurityClose)
        Me.Controls.Add(Me.btnSecurityRun)
        Me.Controls.Add(Me.txtSecurityResult)
        Me.Controls.Add(Me.txtSecurityFolder)
        Me.Controls.Add(Me.lblSecurityFolder0)
        Me.Controls.Add(Me.lblSecurityHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSecurity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Security"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSecurityHeader As System.Windows.Forms.Label
    Friend WithEvents lblSecurityFolder0 As System.Windows.Forms.Label
    Friend WithEvents txtSecurityFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtSecurityResult As System.Windows.Forms.TextBox
    Friend WithEvents btnSecurityRun As System.Windows.Forms.Button
    Friend WithEvents btnSecurityClose As System.Windows.Forms.Button
End Class
