<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPop3 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtEpword = New System.Windows.Forms.TextBox
        Me.txtElogin = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkEmail = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSmtp = New System.Windows.Forms.TextBox
        Me.btnEmailTest = New System.Windows.Forms.Button
        Me.pEmail1 = New System.Windows.Forms.PictureBox
        CType(Me.pEmail1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label13.Location = New System.Drawing.Point(188, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(122, 13)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "Not yet implemented"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Maroon
        Me.Label12.Location = New System.Drawing.Point(82, 203)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 213
        Me.Label12.Text = "Send Email"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label11.Location = New System.Drawing.Point(206, 147)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 211
        Me.Label11.Text = "POP3"
        '
        'txtPop3
        '
        Me.txtPop3.Enabled = False
        Me.txtPop3.Location = New System.Drawing.Point(246, 144)
        Me.txtPop3.Name = "txtPop3"
        Me.txtPop3.Size = New System.Drawing.Size(94, 20)
        Me.txtPop3.TabIndex = 203
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label10.Location = New System.Drawing.Point(188, 173)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 210
        Me.Label10.Text = "Password"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label9.Location = New System.Drawing.Point(47, 173)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 209
        Me.Label9.Text = "Login"
        '
        'txtEpword
        '
        Me.txtEpword.Enabled = False
        Me.txtEpword.Location = New System.Drawing.Point(246, 170)
        Me.txtEpword.Name = "txtEpword"
        Me.txtEpword.Size = New System.Drawing.Size(94, 20)
        Me.txtEpword.TabIndex = 205
        '
        'txtElogin
        '
        Me.txtElogin.Enabled = False
        Me.txtElogin.Location = New System.Drawing.Point(85, 170)
        Me.txtElogin.Name = "txtElogin"
        Me.txtElogin.Size = New System.Drawing.Size(93, 20)
        Me.txtElogin.TabIndex = 204
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label7.Location = New System.Drawing.Point(9, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 208
        Me.Label7.Text = "Use Internal Email"
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkEmail.Enabled = False
        Me.chkEmail.Location = New System.Drawing.Point(158, 122)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(15, 14)
        Me.chkEmail.TabIndex = 201
        Me.chkEmail.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label6.Location = New System.Drawing.Point(43, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 207
        Me.Label6.Text = "SMTP"
        '
        'txtSmtp
        '
        Me.txtSmtp.Enabled = False
        Me.txtSmtp.Location = New System.Drawing.Point(85, 144)
        Me.txtSmtp.Name = "txtSmtp"
        Me.txtSmtp.Size = New System.Drawing.Size(93, 20)
        Me.txtSmtp.TabIndex = 202
        '
        'btnEmailTest
        '
        Me.btnEmailTest.Enabled = False
        Me.btnEmailTest.Image = CType(resources.GetObject("btnEmailTest.Image"), System.Drawing.Image)
        Me.btnEmailTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmailTest.Location = New System.Drawing.Point(187, 197)
        Me.btnEmailTest.Name = "btnEmailTest"
        Me.btnEmailTest.Size = New System.Drawing.Size(75, 23)
        Me.btnEmailTest.TabIndex = 206
        Me.btnEmailTest.Text = "     Test"
        Me.btnEmailTest.UseVisualStyleBackColor = True
        '
        'pEmail1
        '
        Me.pEmail1.InitialImage = Nothing
        Me.pEmail1.Location = New System.Drawing.Point(157, 201)
        Me.pEmail1.Name = "pEmail1"
        Me.pEmail1.Size = New System.Drawing.Size(17, 17)
        Me.pEmail1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pEmail1.TabIndex = 212
        Me.pEmail1.TabStop = False
        '
        'frmEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 419)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnEmailTest)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.pEmail1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPop3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtEpword)
        Me.Controls.Add(Me.txtElogin)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSmtp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmail"
        Me.Text = "frmEmail"
        CType(Me.pEmail1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnEmailTest As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pEmail1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPop3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEpword As System.Windows.Forms.TextBox
    Friend WithEvents txtElogin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSmtp As System.Windows.Forms.TextBox
End Class
