<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fraUser = New System.Windows.Forms.GroupBox()
        Me.optUser0 = New System.Windows.Forms.RadioButton()
        Me.optUser1 = New System.Windows.Forms.RadioButton()
        Me.optUser2 = New System.Windows.Forms.RadioButton()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdManage = New System.Windows.Forms.Button()
        Me.fraUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraUser
        '
        Me.fraUser.Controls.Add(Me.optUser0)
        Me.fraUser.Controls.Add(Me.optUser1)
        Me.fraUser.Controls.Add(Me.optUser2)
        Me.fraUser.Location = New System.Drawing.Point(13, 12)
        Me.fraUser.Name = "fraUser"
        Me.fraUser.Size = New System.Drawing.Size(263, 100)
        Me.fraUser.TabIndex = 0
        Me.fraUser.TabStop = False
        Me.fraUser.Text = "User"
        '
        'optUser0
        '
        Me.optUser0.Location = New System.Drawing.Point(16, 20)
        Me.optUser0.Name = "optUser0"
        Me.optUser0.Size = New System.Drawing.Size(230, 22)
        Me.optUser0.TabIndex = 0
        Me.optUser0.Tag = "176"
        Me.optUser0.Text = "Operator"
        Me.optUser0.UseVisualStyleBackColor = True
        '
        'optUser1
        '
        Me.optUser1.Location = New System.Drawing.Point(16, 44)
        Me.optUser1.Name = "optUser1"
        Me.optUser1.Size = New System.Drawing.Size(230, 22)
        Me.optUser1.TabIndex = 1
        Me.optUser1.Tag = "177"
        Me.optUser1.Text = "Engineer"
        Me.optUser1.UseVisualStyleBackColor = True
        '
        'optUser2
        '
        Me.optUser2.Location = New System.Drawing.Point(16, 68)
        Me.optUser2.Name = "optUser2"
        Me.optUser2.Size = New System.Drawing.Size(230, 22)
        Me.optUser2.TabIndex = 2
        Me.optUser2.Tag = "178"
        Me.optUser2.Text = "Administrator"
        Me.optUser2.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(13, 120)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(263, 20)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(13, 142)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(263, 20)
        Me.txtPassword.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(96, 178)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(87, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(189, 178)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdManage
        '
        Me.cmdManage.Location = New System.Drawing.Point(13, 214)
        Me.cmdManage.Name = "cmdManage"
        Me.cmdManage.Size = New System.Drawing.Size(263, 23)
        Me.cmdManage.TabIndex = 5
        Me.cmdManage.Tag = "175"
        Me.cmdManage.Text = "Manage Passwords..."
        Me.cmdManage.UseVisualStyleBackColor = True
        '
        'frmLogin
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(288, 250)
        Me.Controls.Add(Me.cmdManage)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.fraUser)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "171"
        Me.Text = "Change User"
        Me.fraUser.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fraUser As System.Windows.Forms.GroupBox
    Friend WithEvents optUser0 As System.Windows.Forms.RadioButton
    Friend WithEvents optUser1 As System.Windows.Forms.RadioButton
    Friend WithEvents optUser2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdManage As System.Windows.Forms.Button
End Class
