<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.pLoginIcon = New System.Windows.Forms.PictureBox
        Me.lblLoginHeader = New System.Windows.Forms.Label
        Me.txtLoginPassword = New System.Windows.Forms.TextBox
        Me.txtLoginUserName = New System.Windows.Forms.TextBox
        Me.btnLoginCancel = New System.Windows.Forms.Button
        Me.btnLoginOk = New System.Windows.Forms.Button
        Me.lblLoginPassword0 = New System.Windows.Forms.Label
        Me.lblLoginUserName0 = New System.Windows.Forms.Label
        CType(Me.pLoginIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pLoginIcon
        '
        Me.pLoginIcon.BackColor = System.Drawing.Color.White
        Me.pLoginIcon.Location = New System.Drawing.Point(248, 7)
        Me.pLoginIcon.Name = "pLoginIcon"
        Me.pLoginIcon.Size = New System.Drawing.Size(100, 50)
        Me.pLoginIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pLoginIcon.TabIndex = 91
        Me.pLoginIcon.TabStop = False
        '
        'lblLoginHeader
        '
        Me.lblLoginHeader.AutoSize = True
        Me.lblLoginHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblLoginHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginHeader.Location = New System.Drawing.Point(10, 18)
        Me.lblLoginHeader.Name = "lblLoginHeader"
        Me.lblLoginHeader.Size = New System.Drawing.Size(67, 24)
        Me.lblLoginHeader.TabIndex = 92
        Me.lblLoginHeader.Text = "Login"
        '
        'txtLoginPassword
        '
        Me.txtLoginPassword.Location = New System.Drawing.Point(131, 139)
        Me.txtLoginPassword.Name = "txtLoginPassword"
        Me.txtLoginPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLoginPassword.Size = New System.Drawing.Size(190, 20)
        Me.txtLoginPassword.TabIndex = 2
        '
        'txtLoginUserName
        '
        Me.txtLoginUserName.Location = New System.Drawing.Point(132, 104)
        Me.txtLoginUserName.Name = "txtLoginUserName"
        Me.txtLoginUserName.Size = New System.Drawing.Size(189, 20)
        Me.txtLoginUserName.TabIndex = 1
        '
        'btnLoginCancel
        '
        Me.btnLoginCancel.Location = New System.Drawing.Point(246, 207)
        Me.btnLoginCancel.Name = "btnLoginCancel"
        Me.btnLoginCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnLoginCancel.TabIndex = 4
        Me.btnLoginCancel.Text = "Cancel"
        Me.btnLoginCancel.UseVisualStyleBackColor = True
        '
        'btnLoginOk
        '
        Me.btnLoginOk.Location = New System.Drawing.Point(165, 207)
        Me.btnLoginOk.Name = "btnLoginOk"
        Me.btnLoginOk.Size = New System.Drawing.Size(75, 23)
        Me.btnLoginOk.TabIndex = 3
        Me.btnLoginOk.Text = "Ok"
        Me.btnLoginOk.UseVisualStyleBackColor = True
        '
        'lblLoginPassword0
        '
        Me.lblLoginPassword0.AutoSize = True
        Me.lblLoginPassword0.BackColor = System.Drawing.Color.Transparent
        Me.lblLoginPassword0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginPassword0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblLoginPassword0.Location = New System.Drawing.Point(37, 142)
        Me.lblLoginPassword0.Name = "lblLoginPassword0"
        Me.lblLoginPassword0.Size = New System.Drawing.Size(61, 13)
        Me.lblLoginPassword0.TabIndex = 98
        Me.lblLoginPassword0.Text = "Password"
        '
        'lblLoginUserName0
        '
        Me.lblLoginUserName0.AutoSize = True
        Me.lblLoginUserName0.BackColor = System.Drawing.Color.Transparent
        Me.lblLoginUserName0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoginUserName0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblLoginUserName0.Location = New System.Drawing.Point(35, 107)
        Me.lblLoginUserName0.Name = "lblLoginUserName0"
        Me.lblLoginUserName0.Size = New System.Drawing.Size(69, 13)
        Me.lblLoginUserName0.TabIndex = 97
        Me.lblLoginUserName0.Text = "User Name"
        '
        'frmLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(355, 241)
        Me.Controls.Add(Me.btnLoginCancel)
        Me.Controls.Add(Me.btnLoginOk)
        Me.Controls.Add(Me.txtLoginPassword)
        Me.Controls.Add(Me.txtLoginUserName)
        Me.Controls.Add(Me.lblLoginPassword0)
        Me.Controls.Add(Me.lblLoginUserName0)
        Me.Controls.Add(Me.lblLoginHeader)
        Me.Controls.Add(Me.pLoginIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Login"
        Me.TopMost = True
        CType(Me.pLoginIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pLoginIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblLoginHeader As System.Windows.Forms.Label
    Friend WithEvents txtLoginPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtLoginUserName As System.Windows.Forms.TextBox
    Friend WithEvents btnLoginCancel As System.Windows.Forms.Button
    Friend WithEvents btnLoginOk As System.Windows.Forms.Button
    Friend WithEvents lblLoginPassword0 As System.Windows.Forms.Label
    Friend WithEvents lblLoginUserName0 As System.Windows.Forms.Label
End Class
