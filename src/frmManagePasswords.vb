Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class frmManagePasswords

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Clicks y movimientos del mouse"
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Localizes the form's controls, appends the logged-in role's display name to the user label,
    ''' and leaves the disable-passwords button usable only for the administrator role.
    ''' </summary>
    Private Sub frmManagePasswords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChangeLanguage(Me)
        Me.lblUserLogged.Text &= " " & user_s(user)
        If user <> P_USER.ADM Then cmdDisablePasswords.Enabled = False
    End Sub

    Private Sub cmdDisablePasswords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisablePasswords.Click
        Dim retval As DialogResult
        ' Asks for confirmation first; nothing is changed unless the answer is Yes.
        retval = MessageBox.Show(msg(192), msg(184), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If retval = Windows.Forms.DialogResult.Yes Then
            ' Regex.Unescape turns escape sequences stored in the message text, such as \n, into
            ' real characters before display.
            MessageBox.Show(Regex.Unescape(msg(194)), msg(193), _
                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Persists the switch-off under the "admin" section so later sessions start with
            ' passwords disabled, while the next line updates the in-memory flag so the current
            ' session follows at once.
            SaveSetting(app_name, "admin", "password_enabled", "0")
            passEnabled = False
            Me.Close()
        End If
    End Sub

    Private Sub cmdChangePass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePass.Click
        ' Stays True only when a password is actually saved, so the form closes on success and
        ' stays open after any error so the user can retry.
        Dim val As Boolean = True
        Select Case user
            Case Is = P_USER.ENG
                ' The typed old password is checked against the stored hash for the engineer key;
                ' only then is the new entry compared with its confirmation and saved as a hash.
                If CheckPassword(txtOldPass.Text, GetSetting(app_name, "admin", "engineer")) Then
                    If txtNewPass.Text = txtNewPass2.Text Then
                        SaveSetting(app_name, "admin", "engineer", HashPassword(txtNewPass.Text))
                        MessageBox.Show(msg(195), msg(191))
                    Else
                        MessageBox.Show(msg(197), msg(179), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        val = False
                    End If
                Else
                    MessageBox.Show(msg(180), msg(179), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    val = False
                End If
            Case Is = P_USER.ADM
                ' Same sequence as the engineer case, but it reads and writes the administrator
                ' key.
                If CheckPassword(txtOldPass.Text, GetSetting(app_name, "admin", "administrator")) Then
                    If txtNewPass.Text = txtNewPass2.Text Then
                        SaveSetting(app_name, "admin", "administrator", HashPassword(txtNewPass.Text))
                        MessageBox.Show(msg(195), msg(191))
                    Else
                        MessageBox.Show(msg(197), msg(179), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        val = False
                    End If
                Else
                    MessageBox.Show(msg(180), msg(179), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    val = False
                End If
        End Select
        If val Then
            Me.Close()
        End If
    End Sub

    Private Sub frmManagePasswords_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Return
        End Select
    End Sub

    ''' <summary>
    ''' Pressing Enter in any of the three password boxes submits the change as if the button were
    ''' clicked, passing the key event on as the click arguments.
    ''' </summary>
    Private Sub txts_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewPass.KeyDown, _
        txtOldPass.KeyDown, txtNewPass2.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdChangePass_Click(sender, e)
        End If
    End Sub
#End Region

End Class
