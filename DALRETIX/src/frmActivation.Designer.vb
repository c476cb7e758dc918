Imports System
Imports System.Collections.Generic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivation))
        Me.pActivationIcon = New System.Windows.Forms.PictureBox()
        Me.lblActivationHeader = New System.Windows.Forms.Label()
        Me.lblExpireDate = New System.Windows.Forms.Label()
        Me.lblExpireDate0 = New System.Windows.Forms.Label()
        Me.lblActivation0 = New System.Windows.Forms.Label()
        Me.pbActivation1 = New System.Windows.Forms.PictureBox()
        Me.lblCustomerInfo0 = New System.Windows.Forms.Label()
        Me.pbCusInfo1 = New System.Windows.Forms.PictureBox()
        Me.lblInternet0 = New System.Windows.Forms.Label()
        Me.pbInternet1 = New System.Windows.Forms.PictureBox()
        Me.txtCusEmail2 = New System.Windows.Forms.TextBox()
        Me.lblEmail20 = New System.Windows.Forms.Label()
        Me.txtCusEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail0 = New System.Windows.Forms.Label()
        Me.lblCode0 = New System.Windows.Forms.Label()
        Me.btnActChk = New System.Windows.Forms.Button()
        Me.txtCusKey = New System.Windows.Forms.TextBox()
        Me.txtCusCode = New System.Windows.Forms.TextBox()
        Me.txtCusName = New System.Windows.Forms.TextBox()
        Me.lblKey0 = New System.Windows.Forms.Label()
        Me.lblCustomer0 = New System.Windows.Forms.Label()
        Me.btnCaspolSetUp = New System.Windows.Forms.Button()
        Me.btnActOk = New System.Windows.Forms.Button()
        Me.btnActCancel = New System.Windows.Forms.Button()
        CType(Me.pActivationIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbActivation1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCusInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInternet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pActivationIcon
        '
        Me.pActivationIcon.BackColor = System.Drawing.Color.White
        Me.pActivationIcon.Location = New System.Drawing.Point(256, 7)
        Me.pActivationIcon.Name = "pActivationIcon"
        Me.pActivationIcon.Size = New System.Drawing.Size(100, 50)
        Me.pActivationIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pActivationIcon.TabIndex = 141
        Me.pActivationIcon.TabStop = False
        '
        'lblActivationHeader
        '
        Me.lblActivationHeader.AutoSize = True
        Me.lblActivationHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblActivationHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivationHeader.Location = New System.Drawing.Point(10, 19)
        Me.lblActivationHeader.Name = "lblActivationHeader"
        Me.lblActivationHeader.Size = New System.Drawing.Size(112, 24)
        Me.lblActivationHeader.TabIndex = 140
        Me.lblActivationHeader.Text = "Activation"
        '
        'lblExpireDate
        '
        Me.lblExpireDate.AutoSize = True
        Me.lblExpireDate.BackColor = System.Drawing.Color.Transparent
        Me.lblExpireDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpireDate.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblExpireDate.Location = New System.Drawing.Point(288, 268)
        Me.lblExpireDate.Name = "lblExpireDate"
        Me.lblExpireDate.Size = New System.Drawing.Size(16, 13)
        Me.lblExpireDate.TabIndex = 160
        Me.lblExpireDate.Text = "..."
        '
        'lblExpireDate0
        '
        Me.lblExpireDate0.AutoSize = True
        Me.lblExpireDate0.BackColor = System.Drawing.Color.Transparent
        Me.lblExpireDate0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpireDate0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblExpireDate0.Location = New System.Drawing.Point(208, 268)
        Me.lblExpireDate0.Name = "lblExpireDate0"
        Me.lblExpireDate0.Size = New System.Drawing.Size(62, 13)
        Me.lblExpireDate0.TabIndex = 159
        Me.lblExpireDate0.Text = "Expire Date"
        '
        'lblActivation0
        '
        Me.lblActivation0.AutoSize = True
        Me.lblActivation0.BackColor = System.Drawing.Color.Transparent
        Me.lblActivation0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivation0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblActivation0.Location = New System.Drawing.Point(208, 243)
        Me.lblActivation0.Name = "lblActivation0"
        Me.lblActivation0.Size = New System.Drawing.Size(54, 13)
        Me.lblActivation0.TabIndex = 158
        Me.lblActivation0.Text = "Activation"
        '
        'pbActivation1
        '
        Me.pbActivation1.Location = New System.Drawing.Point(291, 243)
        Me.pbActivation1.Name = "pbActivation1"
        Me.pbActivation1.Size = New System.Drawing.Size(17, 17)
        Me.pbActivation1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbActivation1.TabIndex = 157
        Me.pbActivation1.TabStop = False
        '
        'lblCustomerInfo0
        '
        Me.lblCustomerInfo0.AutoSize = True
        Me.lblCustomerInfo0.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomerInfo0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerInfo0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCustomerInfo0.Location = New System.Drawing.Point(18, 268)
        Me.lblCustomerInfo0.Name = "lblCustomerInfo0"
        Me.lblCustomerInfo0.Size = New System.Drawing.Size(72, 13)
        Me.lblCustomerInfo0.TabIndex = 156
        Me.lblCustomerInfo0.Text = "Customer Info"
        '
        'pbCusInfo1
        '
        Me.pbCusInfo1.Location = New System.Drawing.Point(136, 268)
        Me.pbCusInfo1.Name = "pbCusInfo1"
        Me.pbCusInfo1.Size = New System.Drawing.Size(17, 17)
        Me.pbCusInfo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbCusInfo1.TabIndex = 155
        Me.pbCusInfo1.TabStop = False
        '
        'lblInternet0
        '
        Me.lblInternet0.AutoSize = True
        Me.lblInternet0.BackColor = System.Drawing.Color.Transparent
        Me.lblInternet0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInternet0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblInternet0.Location = New System.Drawing.Point(18, 243)
        Me.lblInternet0.Name = "lblInternet0"
        Me.lblInternet0.Size = New System.Drawing.Size(113, 13)
        Me.lblInternet0.TabIndex = 154
        Me.lblInternet0.Text = "HTTP Internet Access"
        '
        'pbInternet1
        '
        Me.pbInternet1.InitialImage = Nothing
        Me.pbInternet1.Location = New System.Drawing.Point(136, 243)
        Me.pbInternet1.Name = "pbInternet1"
        Me.pbInternet1.Size = New System.Drawing.Size(17, 17)
        Me.pbInternet1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbInternet1.TabIndex = 153
        Me.pbInternet1.TabStop = False
        '
        'txtCusEmail2
        '
        Me.txtCusEmail2.AcceptsReturn = True
        Me.txtCusEmail2.Location = New System.Drawing.Point(136, 173)
        Me.txtCusEmail2.Name = "txtCusEmail2"
        Me.txtCusEmail2.Size = New System.Drawing.Size(209, 20)
        Me.txtCusEmail2.TabIndex = 5
        '
        'lblEmail20
        '
        Me.lblEmail20.AutoSize = True
        Me.lblEmail20.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail20.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblEmail20.Location = New System.Drawing.Point(18, 176)
        Me.lblEmail20.Name = "lblEmail20"
        Me.lblEmail20.Size = New System.Drawing.Size(113, 13)
        Me.lblEmail20.TabIndex = 151
        Me.lblEmail20.Text = "( Additional Email )"
        '
        'txtCusEmail
        '
        Me.txtCusEmail.AcceptsReturn = True
        Me.txtCusEmail.Location = New System.Drawing.Point(136, 146)
        Me.txtCusEmail.Name = "txtCusEmail"
        Me.txtCusEmail.Size = New System.Drawing.Size(209, 20)
        Me.txtCusEmail.TabIndex = 4
        '
        'lblEmail0
        '
        Me.lblEmail0.AutoSize = True
        Me.lblEmail0.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblEmail0.Location = New System.Drawing.Point(18, 149)
        Me.lblEmail0.Name = "lblEmail0"
        Me.lblEmail0.Size = New System.Drawing.Size(68, 13)
        Me.lblEmail0.TabIndex = 149
        Me.lblEmail0.Text = "Main Email"
        '
        'lblCode0
        '
        Me.lblCode0.AutoSize = True
        Me.lblCode0.BackColor = System.Drawing.Color.Transparent
        Me.lblCode0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCode0.Location = New System.Drawing.Point(18, 96)
        Me.lblCode0.Name = "lblCode0"
        Me.lblCode0.Size = New System.Drawing.Size(36, 13)
        Me.lblCode0.TabIndex = 148
        Me.lblCode0.Text = "Code"
        '
        'btnActChk
        '
        Me.btnActChk.Enabled = False
        Me.btnActChk.Image = CType(resources.GetObject("btnActChk.Image"), System.Drawing.Image)
        Me.btnActChk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActChk.Location = New System.Drawing.Point(164, 295)
        Me.btnActChk.Name = "btnActChk"
        Me.btnActChk.Size = New System.Drawing.Size(75, 23)
        Me.btnActChk.TabIndex = 6
        Me.btnActChk.Text = "     Activate"
        Me.btnActChk.UseVisualStyleBackColor = True
        '
        'txtCusKey
        '
        Me.txtCusKey.AcceptsReturn = True
        Me.txtCusKey.Location = New System.Drawing.Point(136, 120)
        Me.txtCusKey.Name = "txtCusKey"
        Me.txtCusKey.Size = New System.Drawing.Size(209, 20)
        Me.txtCusKey.TabIndex = 3
        '
        'txtCusCode
        '
        Me.txtCusCode.Location = New System.Drawing.Point(136, 93)
        Me.txtCusCode.Name = "txtCusCode"
        Me.txtCusCode.Size = New System.Drawing.Size(62, 20)
        Me.txtCusCode.TabIndex = 2
        '
        'txtCusName
        '
        Me.txtCusName.Location = New System.Drawing.Point(136, 67)
        Me.txtCusName.Name = "txtCusName"
        Me.txtCusName.Size = New System.Drawing.Size(209, 20)
        Me.txtCusName.TabIndex = 1
        '
        'lblKey0
        '
        Me.lblKey0.AutoSize = True
        Me.lblKey0.BackColor = System.Drawing.Color.Transparent
        Me.lblKey0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKey0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblKey0.Location = New System.Drawing.Point(18, 123)
        Me.lblKey0.Name = "lblKey0"
        Me.lblKey0.Size = New System.Drawing.Size(28, 13)
        Me.lblKey0.TabIndex = 143
        Me.lblKey0.Text = "Key"
        '
        'lblCustomer0
        '
        Me.lblCustomer0.AutoSize = True
        Me.lblCustomer0.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomer0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomer0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCustomer0.Location = New System.Drawing.Point(18, 70)
        Me.lblCustomer0.Name = "lblCustomer0"
        Me.lblCustomer0.Size = New System.Drawing.Size(59, 13)
        Me.lblCustomer0.TabIndex = 142
        Me.lblCustomer0.Text = "Customer"
        '
        'btnCaspolSetUp
        '
        Me.btnCaspolSetUp.Enabled = False
        Me.btnCaspolSetUp.Location = New System.Drawing.Point(20, 325)
        Me.btnCaspolSetUp.Name = "btnCaspolSetUp"
        Me.btnCaspolSetUp.Size = New System.Drawing.Size(75, 23)
        Me.btnCaspolSetUp.TabIndex = 9
        Me.btnCaspolSetUp.Text = "Security"
        Me.btnCaspolSetUp.UseVisualStyleBackColor = True
        '
        'btnActOk
        '
        Me.btnActOk.Enabled = False
        Me.btnActOk.Location = New System.Drawing.Point(164, 325)
        Me.btnActOk.Name = "btnActOk"
        Me.btnActOk.Size = New System.Drawing.Size(75, 23)
        Me.btnActOk.TabIndex = 7
        Me.btnActOk.Text = "Ok"
        Me.btnActOk.UseVisualStyleBackColor = True
        '
        'btnActCancel
        '
        Me.btnActCancel.Location = New System.Drawing.Point(245, 325)
        Me.btnActCancel.Name = "btnActCancel"
        Me.btnActCancel.Size = New System.Drawing.Size(98, 23)
        Me.btnActCancel.TabIndex = 8
        Me.btnActCancel.Text = "Close / Cancel"
        Me.btnActCancel.UseVisualStyleBackColor = True
        '
        'frmActivation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.Bkbasis01
        Me.ClientSize = New System.Drawing.Size(362, 362)
        Me.Controls.Add(Me.btnCaspolSetUp)
        Me.Controls.Add(Me.btnActOk)
        Me.Controls.Add(Me.btnActCancel)
        Me.Controls.Add(Me.lblExpireDate)
        Me.Controls.Add(Me.lblExpireDate0)
        Me.Controls.Add(Me.lblActivation0)
        Me.Controls.Add(Me.pbActivation1)
        Me.Controls.Add(Me.lblCustomerInfo0)
        Me.Controls.Add(Me.pbCusInfo1)
        Me.Controls.Add(Me.lblInternet0)
        Me.Controls.Add(Me.pbInternet1)
        Me.Controls.Add(Me.txtCusEmail2)
        Me.Controls.Add(Me.lblEmail20)
        Me.Controls.Add(Me.txtCusEmail)
        Me.Controls.Add(Me.lblEmail0)
        Me.Controls.Add(Me.lblCode0)
        Me.Controls.Add(Me.btnActChk)
        Me.Controls.Add(Me.txtCusKey)
        Me.Controls.Add(Me.txtCusCode)
        Me.Controls.Add(Me.txtCusName)
        Me.Controls.Add(Me.lblKey0)
        Me.Controls.Add(Me.lblCustomer0)
        Me.Controls.Add(Me.pActivationIcon)
        Me.Controls.Add(Me.lblActivationHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmActivation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Activation"
        CType(Me.pActivationIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbActivation1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCusInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInternet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pActivationIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblActivationHeader As System.Windows.Forms.Label
    Friend WithEvents lblExpireDate As System.Windows.Forms.Label
    Friend WithEvents lblExpireDate0 As System.Windows.Forms.Label
    Friend WithEvents lblActivation0 As System.Windows.Forms.Label
    Friend WithEvents pbActivation1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCustomerInfo0 As System.Windows.Forms.Label
    Friend WithEvents pbCusInfo1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInternet0 As System.Windows.Forms.Label
    Friend WithEvents pbInternet1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtCusEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail20 As System.Windows.Forms.Label
    Friend WithEvents txtCusEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail0 As System.Windows.Forms.Label
    Friend WithEvents lblCode0 As System.Windows.Forms.Label
    Friend WithEvents btnActChk As System.Windows.Forms.Button
    Friend WithEvents txtCusKey As System.Windows.Forms.TextBox
    Friend WithEvents txtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents txtCusName As System.Windows.Forms.TextBox
    Friend WithEvents lblKey0 As System.Windows.Forms.Label
    Friend WithEvents lblCustomer0 As System.Windows.Forms.Label
    Friend WithEvents btnCaspolSetUp As System.Windows.Forms.Button
    Friend WithEvents btnActOk As System.Windows.Forms.Button
    Friend WithEvents btnActCancel As System.Windows.Forms.Button
End Class
