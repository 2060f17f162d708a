<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Login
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.rlGroupBoxPinNumber = New MideRo.cntl_GroupBoxEx
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lnkCreateAccount = New System.Windows.Forms.LinkLabel
        Me.lblDontHaveAccount = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.rlGroupBoxPinNumber.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(337, 197)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(256, 197)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rlGroupBoxPinNumber
        '
        Me.rlGroupBoxPinNumber.CausesValidation = False
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lbl2)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lbl3)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lnkCreateAccount)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lblDontHaveAccount)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.txtPassword)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.txtUserName)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lblPassword)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lblUserName)
        Me.rlGroupBoxPinNumber.Controls.Add(Me.lbl1)
        Me.rlGroupBoxPinNumber.Location = New System.Drawing.Point(12, 2)
        Me.rlGroupBoxPinNumber.Mirrored = False
        Me.rlGroupBoxPinNumber.Name = "rlGroupBoxPinNumber"
        Me.rlGroupBoxPinNumber.Size = New System.Drawing.Size(400, 189)
        Me.rlGroupBoxPinNumber.TabIndex = 0
        Me.rlGroupBoxPinNumber.TabStop = False
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(6, 46)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(369, 13)
        Me.lbl2.TabIndex = 111
        Me.lbl2.Text = "* لدخول هذه المنطقة من أجل الاستفادة بخدمات تكر تشارت عليك ادخال الكود الصحيح أو " & _
            "إنشاء حساب"
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(6, 64)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(370, 26)
        Me.lbl3.TabIndex = 110
        Me.lbl3.Text = "* من أجل إنشاء حساب لاستخدام خدمات تكر تشارت يمكنك التسجيل عن طريق موقع تكر تشار" & _
            "ت مجانا لمدة أسبوع"
        '
        'lnkCreateAccount
        '
        Me.lnkCreateAccount.AutoSize = True
        Me.lnkCreateAccount.Location = New System.Drawing.Point(181, 162)
        Me.lnkCreateAccount.Name = "lnkCreateAccount"
        Me.lnkCreateAccount.Size = New System.Drawing.Size(119, 13)
        Me.lnkCreateAccount.TabIndex = 109
        Me.lnkCreateAccount.TabStop = True
        Me.lnkCreateAccount.Text = "Create Account for Free"
        '
        'lblDontHaveAccount
        '
        Me.lblDontHaveAccount.AutoSize = True
        Me.lblDontHaveAccount.Location = New System.Drawing.Point(6, 162)
        Me.lblDontHaveAccount.Name = "lblDontHaveAccount"
        Me.lblDontHaveAccount.Size = New System.Drawing.Size(172, 13)
        Me.lblDontHaveAccount.TabIndex = 108
        Me.lblDontHaveAccount.Text = "* Dont have an account ? please "
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(92, 126)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(131, 20)
        Me.txtPassword.TabIndex = 107
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(92, 100)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(131, 20)
        Me.txtUserName.TabIndex = 106
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(6, 129)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblPassword.TabIndex = 105
        Me.lblPassword.Text = "PIN Code:"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(6, 100)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(59, 13)
        Me.lblUserName.TabIndex = 104
        Me.lblUserName.Text = "User Name:"
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(6, 16)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(384, 26)
        Me.lbl1.TabIndex = 103
        Me.lbl1.Text = "تسجيل دخول"
        '
        'frm_Login
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(423, 229)
        Me.Controls.Add(Me.rlGroupBoxPinNumber)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Login"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login TickerChart"
        Me.rlGroupBoxPinNumber.ResumeLayout(False)
        Me.rlGroupBoxPinNumber.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rlGroupBoxPinNumber As MideRo.cntl_GroupBoxEx
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lnkCreateAccount As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDontHaveAccount As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
End Class
