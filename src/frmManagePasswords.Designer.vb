<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManagePasswords
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblOldPass As System.Windows.Forms.Label
    Friend WithEvents lblNewPass As System.Windows.Forms.Label
    Friend WithEvents txtOldPass As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPass As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblOldPass = New System.Windows.Forms.Label()
        Me.lblNewPass = New System.Windows.Forms.Label()
        Me.txtOldPass = New System.Windows.Forms.TextBox()
        Me.txtNewPass = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNewPass2 = New System.Windows.Forms.TextBox()
        Me.lblNewPass2 = New System.Windows.Forms.Label()
        Me.lblUserLogged = New System.Windows.Forms.Label()
        Me.cmdChangePass = New System.Windows.Forms.Button()
        Me.cmdDisablePasswords = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOldPass
        '
        Me.lblOldPass.Location = New System.Drawing.Point(24, 46)
        Me.lblOldPass.Name = "lblOldPass"
        Me.lblOldPass.Size = New System.Drawing.Size(217, 23)
        Me.lblOldPass.TabIndex = 1
        Me.lblOldPass.Tag = "188"
        Me.lblOldPass.Text = "Old Password"
        Me.lblOldPass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewPass
        '
        Me.lblNewPass.Location = New System.Drawing.Point(24, 88)
        Me.lblNewPass.Name = "lblNewPass"
        Me.lblNewPass.Size = New System.Drawing.Size(217, 23)
        Me.lblNewPass.TabIndex = 3
        Me.lblNewPass.Tag = "189"
        Me.lblNewPass.Text = "&Contraseña nueva"
        Me.lblNewPass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOldPass
        '
        Me.txtOldPass.Location = New System.Drawing.Point(26, 66)
        Me.txtOldPass.Name = "txtOldPass"
        Me.txtOldPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPass.Size = New System.Drawing.Size(217, 20)
        Me.txtOldPass.TabIndex = 2
        '
        'txtNewPass
        '
        Me.txtNewPass.Location = New System.Drawing.Point(26, 108)
        Me.txtNewPass.Name = "txtNewPass"
        Me.txtNewPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPass.Size = New System.Drawing.Size(217, 20)
        Me.txtNewPass.TabIndex = 4
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OK.Location = New System.Drawing.Point(185, 253)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(91, 23)
        Me.OK.TabIndex = 2
        Me.OK.Text = "&Aceptar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNewPass2)
        Me.GroupBox1.Controls.Add(Me.lblNewPass2)
        Me.GroupBox1.Controls.Add(Me.lblUserLogged)
        Me.GroupBox1.Controls.Add(Me.cmdChangePass)
        Me.GroupBox1.Controls.Add(Me.txtNewPass)
        Me.GroupBox1.Controls.Add(Me.txtOldPass)
        Me.GroupBox1.Controls.Add(Me.lblNewPass)
        Me.GroupBox1.Controls.Add(Me.lblOldPass)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(263, 221)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "191"
        Me.GroupBox1.Text = "Change Password"
        '
        'txtNewPass2
        '
        Me.txtNewPass2.Location = New System.Drawing.Point(24, 151)
        Me.txtNewPass2.Name = "txtNewPass2"
        Me.txtNewPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPass2.Size = New System.Drawing.Size(217, 20)
        Me.txtNewPass2.TabIndex = 6
        '
        'lblNewPass2
        '
        Me.lblNewPass2.Location = New System.Drawing.Point(22, 131)
        Me.lblNewPass2.Name = "lblNewPass2"
        Me.lblNewPass2.Size = New System.Drawing.Size(217, 23)
        Me.lblNewPass2.TabIndex = 5
        Me.lblNewPass2.Tag = "196"
        Me.lblNewPass2.Text = "&Repite Contraseña Nueva"
        Me.lblNewPass2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserLogged
        '
        Me.lblUserLogged.AutoSize = True
        Me.lblUserLogged.ForeColor = System.Drawing.Color.Green
        Me.lblUserLogged.Location = New System.Drawing.Point(27, 25)
        Me.lblUserLogged.Name = "lblUserLogged"
        Me.lblUserLogged.Size = New System.Drawing.Size(148, 13)
        Me.lblUserLogged.TabIndex = 0
        Me.lblUserLogged.Tag = "190"
        Me.lblUserLogged.Text = "You are logged in as Operator"
        '
        'cmdChangePass
        '
        Me.cmdChangePass.Location = New System.Drawing.Point(117, 185)
        Me.cmdChangePass.Name = "cmdChangePass"
        Me.cmdChangePass.Size = New System.Drawing.Size(126, 23)
        Me.cmdChangePass.TabIndex = 7
        Me.cmdChangePass.Tag = "191"
        Me.cmdChangePass.Text = "Change Password"
        Me.cmdChangePass.UseVisualStyleBackColor = True
        '
        'cmdDisablePasswords
        '
        Me.cmdDisablePasswords.Location = New System.Drawing.Point(13, 253)
        Me.cmdDisablePasswords.Name = "cmdDisablePasswords"
        Me.cmdDisablePasswords.Size = New System.Drawing.Size(154, 23)
        Me.cmdDisablePasswords.TabIndex = 1
        Me.cmdDisablePasswords.Tag = "184"
        Me.cmdDisablePasswords.Text = "Disable Passwords..."
        Me.cmdDisablePasswords.UseVisualStyleBackColor = True
        '
        'frmManagePasswords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK
        Me.ClientSize = New System.Drawing.Size(288, 286)
        Me.Controls.Add(Me.cmdDisablePasswords)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManagePasswords"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "175"
        Me.Text = "frmManagePasswords"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdChangePass As System.Windows.Forms.Button
    Friend WithEvents lblUserLogged As System.Windows.Forms.Label
    Friend WithEvents cmdDisablePasswords As System.Windows.Forms.Button
    Friend WithEvents txtNewPass2 As System.Windows.Forms.TextBox
    Friend WithEvents lblNewPass2 As System.Windows.Forms.Label
#End Region

End Class
