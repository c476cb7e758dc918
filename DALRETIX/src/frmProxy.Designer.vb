<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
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
        Me.lblProxyHeader = New System.Windows.Forms.Label
        Me.lblEmail0 = New System.Windows.Forms.Label
        Me.chkEmailUse = New System.Windows.Forms.CheckBox
        Me.lblSMTP0 = New System.Windows.Forms.Label
        Me.txtSMTP = New System.Windows.Forms.TextBox
        Me.lblPOP30 = New System.Windows.Forms.Label
        Me.txtPOP3 = New System.Windows.Forms.TextBox
        Me.lblELogin0 = New System.Windows.Forms.Label
        Me.txtELogin = New System.Windows.Forms.TextBox
        Me.lblEPword0 = New System.Windows.Forms.Label
        Me.txtEPword = New System.Windows.Forms.TextBox
        Me.lblEDomain0 = New System.Windows.Forms.Label
        Me.txtEDomain = New System.Windows.Forms.TextBox
        Me.lblProxy0 = New System.Windows.Forms.Label
        Me.chkProxyUse = New System.Windows.Forms.CheckBox
        Me.lblPServer0 = New System.Windows.Forms.Label
        Me.txtPServer = New System.Windows.Forms.TextBox
        Me.lblPPort0 = New System.Windows.Forms.Label
        Me.txtPPort = New System.Windows.Forms.TextBox
        Me.chkPDefault = New System.Windows.Forms.CheckBox
        Me.lblPLogin0 = New System.Windows.Forms.Label
        Me.txtPLogin = New System.Windows.Forms.TextBox
        Me.lblPPword0 = New System.Windows.Forms.Label
        Me.txtPPword = New System.Windows.Forms.TextBox
        Me.lblPDomain0 = New System.Windows.Forms.Label
        Me.txtPDomain = New System.Windows.Forms.TextBox
        Me.btnProxyOk = New System.Windows.Forms.Button
        Me.btnProxyCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblProxyHeader
        '
        Me.lblProxyHeader.AutoSize = True
        Me.lblProxyHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblProxyHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProxyHeader.Location = New System.Drawing.Point(10, 18)
        Me.lblProxyHeader.Name = "lblProxyHeader"
        Me.lblProxyHeader.Size = New System.Drawing.Size(67, 24)
        Me.lblProxyHeader.TabIndex = 0
        Me.lblProxyHeader.Text = "E-mail and proxy"
        '
        'lblEmail0
        '
        Me.lblEmail0.AutoSize = True
        Me.lblEmail0.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail0.Location = New System.Drawing.Point(10, 60)
        Me.lblEmail0.Name = "lblEmail0"
        Me.lblEmail0.TabIndex = 1
        Me.lblEmail0.Text = "E-mail"
        '
        'chkEmailUse
        '
        Me.chkEmailUse.AutoSize = True
        Me.chkEmailUse.BackColor = System.Drawing.Color.Transparent
        Me.chkEmailUse.Location = New System.Drawing.Point(20, 80)
        Me.chkEmailUse.Name = "chkEmailUse"
        Me.chkEmailUse.TabIndex = 2
        Me.chkEmailUse.Text = "Use e-mail"
        '
        'lblSMTP0
        '
        Me.lblSMTP0.AutoSize = True
        Me.lblSMTP0.BackColor = System.Drawing.Color.Transparent
        Me.lblSMTP0.Location = New System.Drawing.Point(20, 105)
        Me.lblSMTP0.Name = "lblSMTP0"
        Me.lblSMTP0.TabIndex = 3
        Me.lblSMTP0.Text = "SMTP"
        '
        'txtSMTP
        '
        Me.txtSMTP.Location = New System.Drawing.Point(100, 102)
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(240, 20)
        Me.txtSMTP.TabIndex = 4
        '
        'lblPOP30
        '
        Me.lblPOP30.AutoSize = True
        Me.lblPOP30.BackColor = System.Drawing.Color.Transparent
        Me.lblPOP30.Location = New System.Drawing.Point(20, 130)
        Me.lblPOP30.Name = "lblPOP30"
        Me.lblPOP30.TabIndex = 5
        Me.lblPOP30.Text = "POP3"
        '
        'txtPOP3
        '
        Me.txtPOP3.Location = New System.Drawing.Point(100, 127)
        Me.txtPOP3.Name = "txtPOP3"
        Me.txtPOP3.Size = New System.Drawing.Size(240, 20)
        Me.txtPOP3.TabIndex = 6
        '
        'lblELogin0
        '
        Me.lblELogin0.AutoSize = True
        Me.lblELogin0.BackColor = System.Drawing.Color.Transparent
        Me.lblELogin0.Location = New System.Drawing.Point(20, 155)
        Me.lblELogin0.Name = "lblELogin0"
        Me.lblELogin0.TabIndex = 7
        Me.lblELogin0.Text = "Login"
        '
        'txtELogin
        '
        Me.txtELogin.Location = New System.Drawing.Point(100, 152)
        Me.txtELogin.Name = "txtELogin"
        Me.txtELogin.Size = New System.Drawing.Size(240, 20)
        Me.txtELogin.TabIndex = 8
        '
        'lblEPword0
        '
        Me.lblEPword0.AutoSize = True
        Me.lblEPword0.BackColor = System.Drawing.Color.Transparent
        Me.lblEPword0.Location = New System.Drawing.Point(20, 180)
        Me.lblEPword0.Name = "lblEPword0"
        Me.lblEPword0.TabIndex = 9
        Me.lblEPword0.Text = "Password"
        '
        'txtEPword
        '
        Me.txtEPword.Location = New System.Drawing.Point(100, 177)
        Me.txtEPword.Name = "txtEPword"
        Me.txtEPword.Size = New System.Drawing.Size(240, 20)
        Me.txtEPword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEPword.TabIndex = 10
        '
        'lblEDomain0
        '
        Me.lblEDomain0.AutoSize = True
        Me.lblEDomain0.BackColor = System.Drawing.Color.Transparent
        Me.lblEDomain0.Location = New System.Drawing.Point(20, 205)
        Me.lblEDomain0.Name = "lblEDomain0"
        Me.lblEDomain0.TabIndex = 11
        Me.lblEDomain0.Text = "Domain"
        '
        'txtEDomain
        '
        Me.txtEDomain.Location = New System.Drawing.Point(100, 202)
        Me.txtEDomain.Name = "txtEDomain"
        Me.txtEDomain.Size = New System.Drawing.Size(240, 20)
        Me.txtEDomain.TabIndex = 12
        '
        'lblProxy0
        '
        Me.lblProxy0.AutoSize = True
        Me.lblProxy0.BackColor = System.Drawing.Color.Transparent
        Me.lblProxy0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProxy0.Location = New System.Drawing.Point(10, 235)
        Me.lblProxy0.Name = "lblProxy0"
        Me.lblProxy0.TabIndex = 13
        Me.lblProxy0.Text = "Proxy"
        '
        'chkProxyUse
        '
        Me.chkProxyUse.AutoSize = True
        Me.chkProxyUse.BackColor = System.Drawing.Color.Transparent
        Me.chkProxyUse.Location = New System.Drawing.Point(20, 255)
        Me.chkProxyUse.Name = "chkProxyUse"
        Me.chkProxyUse.TabIndex = 14
        Me.chkProxyUse.Text = "Use proxy"
        '
        'lblPServer0
        '
        Me.lblPServer0.AutoSize = True
        Me.lblPServer0.BackColor = System.Drawing.Color.Transparent
        Me.lblPServer0.Location = New System.Drawing.Point(20, 280)
        Me.lblPServer0.Name = "lblPServer0"
        Me.lblPServer0.TabIndex = 15
        Me.lblPServer0.Text = "Server"
        '
        'txtPServer
        '
        Me.txtPServer.Location = New System.Drawing.Point(100, 277)
        Me.txtPServer.Name = "txtPServer"
        Me.txtPServer.Size = New System.Drawing.Size(240, 20)
        Me.txtPServer.TabIndex = 16
        '
        'lblPPort0
        '
        Me.lblPPort0.AutoSize = True
        Me.lblPPort0.BackColor = System.Drawing.Color.Transparent
        Me.lblPPort0.Location = New System.Drawing.Point(20, 305)
        Me.lblPPort0.Name = "lblPPort0"
        Me.lblPPort0.TabIndex = 17
        Me.lblPPort0.Text = "Port"
        '
        'txtPPort
        '
        Me.txtPPort.Location = New System.Drawing.Point(100, 302)
        Me.txtPPort.Name = "txtPPort"
        Me.txtPPort.Size = New System.Drawing.Size(240, 20)
        Me.txtPPort.TabIndex = 18
        '
        'chkPDefault
        '
        Me.chkPDefault.AutoSize = True
        Me.chkPDefault.BackColor = System.Drawing.Color.Transparent
        Me.chkPDefault.Location = New System.Drawing.Point(20, 327)
        Me.chkPDefault.Name = "chkPDefault"
        Me.chkPDefault.TabIndex = 19
        Me.chkPDefault.Text = "Use default credentials"
        '
        'lblPLogin0
        '
        Me.lblPLogin0.AutoSize = True
        Me.lblPLogin0.BackColor = System.Drawing.Color.Transparent
        Me.lblPLogin0.Location = New System.Drawing.Point(20, 355)
        Me.lblPLogin0.Name = "lblPLogin0"
        Me.lblPLogin0.TabIndex = 20
        Me.lblPLogin0.Text = "Login"
        '
        'txtPLogin
        '
        Me.txtPLogin.Location = New System.Drawing.Point(100, 352)
        Me.txtPLogin.Name = "txtPLogin"
        Me.txtPLogin.Size = New System.Drawing.Size(240, 20)
        Me.txtPLogin.TabIndex = 21
        '
        'lblPPword0
        '
        Me.lblPPword0.AutoSize = True
        Me.lblPPword0.BackColor = System.Drawing.Color.Transparent
        Me.lblPPword0.Location = New System.Drawing.Point(20, 380)
        Me.lblPPword0.Name = "lblPPword0"
        Me.lblPPword0.TabIndex = 22
        Me.lblPPword0.Text = "Password"
        '
        'txtPPword
        '
        Me.txtPPword.Location = New System.Drawing.Point(100, 377)
        Me.txtPPword.Name = "txtPPword"
        Me.txtPPword.Size = New System.Drawing.Size(240, 20)
        Me.txtPPword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPPword.TabIndex = 23
        '
        'lblPDomain0
        '
        Me.lblPDomain0.AutoSize = True
        Me.lblPDomain0.BackColor = System.Drawing.Color.Transparent
        Me.lblPDomain0.Location = New System.Drawing.Point(20, 405)
        Me.lblPDomain0.Name = "lblPDomain0"
        Me.lblPDomain0.TabIndex = 24
        Me.lblPDomain0.Text = "Domain"
        '
        'txtPDomain
        '
        Me.txtPDomain.Location = New System.Drawing.Point(100, 402)
        Me.txtPDomain.Name = "txtPDomain"
        Me.txtPDomain.Size = New System.Drawing.Size(240, 20)
        Me.txtPDomain.TabIndex = 25
        '
        'btnProxyOk
        '
        Me.btnProxyOk.Location = New System.Drawing.Point(190, 435)
        Me.btnProxyOk.Name = "btnProxyOk"
        Me.btnProxyOk.Size = New System.Drawing.Size(75, 23)
        Me.btnProxyOk.TabIndex = 26
        Me.btnProxyOk.Text = "Save"
        Me.btnProxyOk.UseVisualStyleBackColor = True
        '
        'btnProxyCancel
        '
        Me.btnProxyCancel.Location = New System.Drawing.Point(271, 435)
        Me.btnProxyCancel.Name = "btnProxyCancel"
        Me.btnProxyCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnProxyCancel.TabIndex = 27
        Me.btnProxyCancel.Text = "Cancel"
        Me.btnProxyCancel.UseVisualStyleBackColor = True
        '
        'frmProxy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(362, 470)
        Me.Controls.Add(Me.btnProxyCancel)
        Me.Controls.Add(Me.btnProxyOk)
        Me.Controls.Add(Me.txtPDomain)
        Me.Controls.Add(Me.lblPDomain0)
        Me.Controls.Add(Me.txtPPword)
        Me.Controls.Add(Me.lblPPword0)
        Me.Controls.Add(Me.txtPLogin)
        Me.Controls.Add(Me.lblPLogin0)
        Me.Controls.Add(Me.chkPDefault)
        Me.Controls.Add(Me.txtPPort)
        Me.Controls.Add(Me.lblPPort0)
        Me.Controls.Add(Me.txtPServer)
        Me.Controls.Add(Me.lblPServer0)
        Me.Controls.Add(Me.chkProxyUse)
        Me.Controls.Add(Me.lblProxy0)
        Me.Controls.Add(Me.txtEDomain)
        Me.Controls.Add(Me.lblEDomain0)
        Me.Controls.Add(Me.txtEPword)
        Me.Controls.Add(Me.lblEPword0)
        Me.Controls.Add(Me.txtELogin)
        Me.Controls.Add(Me.lblELogin0)
        Me.Controls.Add(Me.txtPOP3)
        Me.Controls.Add(Me.lblPOP30)
        Me.Controls.Add(Me.txtSMTP)
        Me.Controls.Add(Me.lblSMTP0)
        Me.Controls.Add(Me.chkEmailUse)
        Me.Controls.Add(Me.lblEmail0)
        Me.Controls.Add(Me.lblProxyHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Proxy"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProxyHeader As System.Windows.Forms.Label
    Friend WithEvents lblEmail0 As System.Windows.Forms.Label
    Friend WithEvents chkEmailUse As System.Windows.Forms.CheckBox
    Friend WithEvents lblSMTP0 As System.Windows.Forms.Label
    Friend WithEvents txtSMTP As System.Windows.Forms.TextBox
    Friend WithEvents lblPOP30 As System.Windows.Forms.Label
    Friend WithEvents txtPOP3 As System.Windows.Forms.TextBox
    Friend WithEvents lblELogin0 As System.Windows.Forms.Label
    Friend WithEvents txtELogin As System.Windows.Forms.TextBox
    Friend WithEvents lblEPword0 As System.Windows.Forms.Label
    Friend WithEvents txtEPword As System.Windows.Forms.TextBox
    Friend WithEvents lblEDomain0 As System.Windows.Forms.Label
    Friend WithEvents txtEDomain As System.Windows.Forms.TextBox
    Friend WithEvents lblProxy0 As System.Windows.Forms.Label
    Friend WithEvents chkProxyUse As System.Windows.Forms.CheckBox
    Friend WithEvents lblPServer0 As System.Windows.Forms.Label
    Friend WithEvents txtPServer As System.Windows.Forms.TextBox
    Friend WithEvents lblPPort0 As System.Windows.Forms.Label
    Friend WithEvents txtPPort As System.Windows.Forms.TextBox
    Friend WithEvents chkPDefault As System.Windows.Forms.CheckBox
    Friend WithEvents lblPLogin0 As System.Windows.Forms.Label
    Friend WithEvents txtPLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblPPword0 As System.Windows.Forms.Label
    Friend WithEvents txtPPword As System.Windows.Forms.TextBox
    Friend WithEvents lblPDomain0 As System.Windows.Forms.Label
    Friend WithEvents txtPDomain As System.Windows.Forms.TextBox
    Friend WithEvents btnProxyOk As System.Windows.Forms.Button
    Friend WithEvents btnProxyCancel As System.Windows.Forms.Button
End Class
