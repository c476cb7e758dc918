<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Me.pMessageIcon = New System.Windows.Forms.PictureBox
        Me.lblMessageHeader = New System.Windows.Forms.Label
        Me.lblMessageText = New System.Windows.Forms.Label
        Me.btnMessageOk = New System.Windows.Forms.Button
        Me.btnMessageCancel = New System.Windows.Forms.Button
        CType(Me.pMessageIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pMessageIcon
        '
        Me.pMessageIcon.BackColor = System.Drawing.Color.Transparent
        Me.pMessageIcon.Location = New System.Drawing.Point(10, 60)
        Me.pMessageIcon.Name = "pMessageIcon"
        Me.pMessageIcon.Size = New System.Drawing.Size(48, 48)
        Me.pMessageIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pMessageIcon.TabIndex = 91
        Me.pMessageIcon.TabStop = False
        '
        'lblMessageHeader
        '
        Me.lblMessageHeader.AutoSize = True
        Me.lblMessageHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblMessageHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageHeader.Location = New System.Drawing.Point(10, 18)
        Me.lblMessageHeader.Name = "lblMessageHeader"
        Me.lblMessageHeader.Size = New System.Drawing.Size(67, 24)
        Me.lblMessageHeader.TabIndex = 92
        Me.lblMessageHeader.Text = "Message"
        '
        'lblMessageText
        '
        Me.lblMessageText.BackColor = System.Drawing.Color.Transparent
        Me.lblMessageText.Location = New System.Drawing.Point(70, 60)
        Me.lblMessageText.Name = "lblMessageText"
        Me.lblMessageText.Size = New System.Drawing.Size(276, 130)
        Me.lblMessageText.TabIndex = 93
        Me.lblMessageText.Text = "..."
        '
        'btnMessageOk
        '
        Me.btnMessageOk.Location = New System.Drawing.Point(190, 200)
        Me.btnMessageOk.Name = "btnMessageOk"
        Me.btnMessageOk.Size = New System.Drawing.Size(75, 23)
        Me.btnMessageOk.TabIndex = 1
        Me.btnMessageOk.Text = "OK"
        Me.btnMessageOk.UseVisualStyleBackColor = True
        '
        'btnMessageCancel
        '
        Me.btnMessageCancel.Location = New System.Drawing.Point(271, 200)
        Me.btnMessageCancel.Name = "btnMessageCancel"
        Me.btnMessageCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnMessageCancel.TabIndex = 2
        Me.btnMessageCancel.Text = "Cancel"
        Me.btnMessageCancel.UseVisualStyleBackColor = True
        '
        'frmMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 236)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnMessageCancel)
        Me.Controls.Add(Me.btnMessageOk)
        Me.Controls.Add(Me.lblMessageText)
        Me.Controls.Add(Me.lblMessageHeader)
        Me.Controls.Add(Me.pMessageIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Message"
        Me.TopMost = True
        CType(Me.pMessageIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pMessageIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessageHeader As System.Windows.Forms.Label
    Friend WithEvents lblMessageText As System.Windows.Forms.Label
    Friend WithEvents btnMessageOk As System.Windows.Forms.Button
    Friend WithEvents btnMessageCancel As System.Windows.Forms.Button
End Class
