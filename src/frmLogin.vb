''' <summary>
''' Changes the logged user. The operator needs no password; the engineer and the administrator
''' need the one saved, hashed, in the settings (empty until it is changed). A right password
''' sets user and closes with OK; a wrong one leaves user as it was. Cancel changes nothing.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChangeLanguage(Me)
        Select Case user
            Case P_USER.ENG
                optUser1.Checked = True
            Case P_USER.ADM
                optUser2.Checked = True
            Case Else
                optUser0.Checked = True
        End Select
        txtPassword.Enabled = Not optUser0.Checked
        ' Only a logged engineer or administrator may change passwords.
        cmdManage.Enabled = (user = P_USER.ENG Or user = P_USER.ADM)
    End Sub

    Private Sub optUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUser0.CheckedChanged, _
        optUser1.CheckedChanged, optUser2.CheckedChanged
        txtPassword.Enabled = Not optUser0.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim nuevo As Short = P_USER.OPE
        Dim clave As String = ""

        If optUser1.Checked Then
            nuevo = P_USER.ENG
            clave = GetSetting(app_name, "admin", "engineer")
        ElseIf optUser2.Checked Then
            nuevo = P_USER.ADM
            clave = GetSetting(app_name, "admin", "administrator")
        End If

        If nuevo = P_USER.OPE OrElse CheckPassword(txtPassword.Text, clave) Then
            user = nuevo
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show(msg(180), msg(179), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            txtPassword.Text = ""
            txtPassword.Focus()
        End If
    End Sub

    Private Sub cmdManage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManage.Click
        Dim f As New frmManagePasswords
        f.ShowDialog()
    End Sub

End Class
