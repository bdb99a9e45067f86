''' <summary>
''' Users and passwords: the configuration dialog enables passwords, Help > Change user (and the
''' users button) opens frmLogin, from which frmManagePasswords changes or disables them.
''' </summary>
Public Class UsersTests
    Private Const Sec As String = "ShockAnalyzer20"

    ''' <summary>Ticks "Passwords enabled" in Options > Configuration.</summary>
    Private Shared Sub PasswordsOn(ByVal f As frmMain)
        Ui.OnForm(Of frmConfiguracion)(Sub(c)
                                           c.chkPasswords.Checked = True
                                           c.cmdOK.PerformClick()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
    End Sub

    ''' <summary>Runs script on frmLogin, opened by Help > Change user or by the users button; cancels it if left open, also when script throws.</summary>
    Private Shared Sub Login(ByVal f As frmMain, ByVal script As Action(Of frmLogin), Optional ByVal byButton As Boolean = False)
        Ui.OnForm(Of frmLogin)(Sub(l) l.BeginInvoke(Sub()
                                                        Try
                                                            script(l)
                                                        Finally
                                                            If l.Visible Then l.cmdCancel.PerformClick()
                                                        End Try
                                                    End Sub))
        If byButton Then f.cmdUsers.PerformClick() Else f.mnPass.PerformClick()
    End Sub

    Private Shared Sub Enter(ByVal l As frmLogin, ByVal who As RadioButton, ByVal pass As String)
        who.Checked = True
        l.txtPassword.Text = pass
        l.cmdOK.PerformClick()
    End Sub

    ''' <summary>Runs script on frmManagePasswords once it opens; closes it if left open.</summary>
    Private Shared Sub OnManage(ByVal script As Action(Of frmManagePasswords))
        Ui.OnForm(Of frmManagePasswords)(Sub(m) m.BeginInvoke(Sub()
                                                                  script(m)
                                                                  If m.Visible Then m.OK.PerformClick()
                                                              End Sub))
    End Sub

    Private Shared Sub ChangePass(ByVal m As frmManagePasswords, ByVal old As String, ByVal new1 As String, ByVal new2 As String)
        m.txtOldPass.Text = old
        m.txtNewPass.Text = new1
        m.txtNewPass2.Text = new2
        m.cmdChangePass.PerformClick()
    End Sub

    ''' <summary>Passwords off, no passwords saved, full rights shown again.</summary>
    Private Shared Sub Reset(ByVal f As frmMain)
        SaveSetting(Sec, "admin", "password_enabled", "0")
        SaveSetting(Sec, "admin", "administrator", "")
        SaveSetting(Sec, "admin", "engineer", "")
        passEnabled = False
        user = P_USER.ADM
        Login(f, Sub(l) l.cmdCancel.PerformClick())
    End Sub

    ''' <summary>
    ''' With passwords enabled in the configuration, the next start logs in the operator: the
    ''' configuration, the load cell wizard and the setup dialog's tools are off and the status bar
    ''' names him, yet Test > Start test still starts the saved sequence.
    ''' </summary>
    <Fact>
    Public Sub PasswordsOnStartAsOperatorWhoStillRunsTheSavedSequence()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Dim keys = {"number", "selected", "profile_0", "test_seq"}
                   Dim saved = keys.Select(Function(k) GetSetting(Sec, "profiles", k)).ToArray()
                   Try
                       PasswordsOn(f)
                       Assert.Equal("1", GetSetting(Sec, "admin", "password_enabled"))
                       SaveSetting(Sec, "profiles", "number", "1")
                       SaveSetting(Sec, "profiles", "selected", "0")
                       SaveSetting(Sec, "profiles", "profile_0", "SAVED|100,1,1;")
                       SaveSetting(Sec, "profiles", "test_seq", "100,1,1;")
                       frmData.DefInstance.Dispose()
                       f.Close()
                       f = Ui.MainWindow()
                       Assert.Equal(P_USER.OPE, CType(user, P_USER))
                       Assert.Equal("Operator", f.estado.Panels(1).Text)
                       Assert.True(f.cmdUsers.Visible)
                       Assert.False(f.mnConfiguracion.Enabled Or f.mnLoadCell.Enabled Or f.cmdConf.Enabled Or f.cmdLoadCell.Enabled)

                       Dim tools As Boolean = True, canStart As Boolean, row As String = "", steps As String = ""
                       Ui.OnForm(Of frmData)(Sub(d)
                                                 tools = d.grd.Enabled Or d.btnZero.Enabled Or d.cmdRun.Enabled Or d.cmdSpringTest.Enabled Or d.txtSpringSlope.Enabled
                                                 canStart = d.cmdEmpezar.Enabled
                                                 row = d.grd.Item(0, 0).Value & "," & d.grd.Item(2, 0).Value
                                                 d.BeginInvoke(Sub()
                                                                   d.cmdEmpezar.PerformClick()
                                                                   If d.Visible Then d.Close()
                                                               End Sub)
                                             End Sub)
                       Ui.OnForm(Of frmRunning)(Sub(r)
                                                    steps = r.lst.Items(0).Text & "/" & r.lst.Items.Count
                                                    r.Close()
                                                End Sub)
                       Ui.Pump(1500)
                       f.mnRun.PerformClick()
                       Assert.False(tools)
                       Assert.True(canStart)
                       Assert.Equal("100,1", row)
                       Assert.Equal("100/1", steps)
                   Finally
                       Reset(f)
                       Ui.ClearTests(f)
                       For i = 0 To 3
                           If saved(i) = "" Then DeleteSetting(Sec, "profiles", keys(i)) Else SaveSetting(Sec, "profiles", keys(i), saved(i))
                       Next
                       frmData.DefInstance.Dispose()
                   End Try
                   Assert.Equal(0, f.grd.Rows.Count)
                   Assert.True(f.mnConfiguracion.Enabled)
               End Sub)
    End Sub

    ''' <summary>
    ''' The operator logs in without a password and may open no password management; the engineer
    ''' gets the setup tools but not the configuration or Zero; a wrong administrator password is
    ''' refused and leaves the user as it was, and so does Cancel; the right one (empty until changed)
    ''' enables everything and the status bar names the user. A password saved before hashing is
    ''' compared as it is, even with a "$" in it.
    ''' </summary>
    <Fact>
    Public Sub LoginSetsTheUserOnlyWithTheRightPassword()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Try
                       PasswordsOn(f)
                       Dim manage As Boolean = True
                       Login(f, Sub(l) Enter(l, l.optUser0, "anything"))
                       Login(f, Sub(l)
                                    manage = l.cmdManage.Enabled
                                    Enter(l, l.optUser1, "")
                                End Sub)
                       Assert.False(manage)
                       Assert.Equal("Engineer", f.estado.Panels(1).Text)
                       Dim d = frmData.DefInstance
                       Assert.True(d.grd.Enabled And d.cmdRun.Enabled And d.cmdSpringTest.Enabled)
                       Assert.False(f.mnConfiguracion.Enabled Or f.cmdLoadCell.Enabled Or d.btnZero.Enabled)

                       Dim after As Short = -1
                       Login(f, Sub(l)
                                    Enter(l, l.optUser2, "wrong")
                                    after = user
                                    l.cmdCancel.PerformClick()
                                End Sub, True)
                       Assert.Equal(P_USER.ENG, CType(after, P_USER))
                       Assert.Equal(P_USER.ENG, CType(user, P_USER))
                       Assert.StartsWith("Error:", Ui.Messages.Single())
                       Assert.False(f.mnConfiguracion.Enabled)

                       Login(f, Sub(l) Enter(l, l.optUser2, ""), True)
                       Assert.Equal("Administrator", f.estado.Panels(1).Text)
                       Assert.True(f.mnConfiguracion.Enabled And f.mnLoadCell.Enabled And f.cmdConf.Enabled And d.btnZero.Enabled)

                       SaveSetting(Sec, "admin", "engineer", "en$1")
                       Login(f, Sub(l) Enter(l, l.optUser1, "en$2"))
                       Assert.Equal(P_USER.ADM, CType(user, P_USER))
                       Assert.StartsWith("Error:", Ui.Messages(1))
                       Login(f, Sub(l) Enter(l, l.optUser1, "en$1"))
                       Assert.Equal("Engineer", f.estado.Panels(1).Text)
                   Finally
                       Reset(f)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The administrator changes his password from the login dialog: a wrong old password and
    ''' unequal new ones are refused; afterwards the old password no longer logs in and the new one,
    ''' kept hashed, does. The engineer changes his own password the same way.
    ''' </summary>
    <Fact>
    Public Sub ChangedPasswordIsTheOneThatWorks()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Try
                       PasswordsOn(f)
                       Dim who As String = "", kept As String = "?", open As Boolean
                       OnManage(Sub(m)
                                    who = m.lblUserLogged.Text
                                    ChangePass(m, "x", "n1", "n1")
                                    ChangePass(m, "", "n1", "n2")
                                    open = m.Visible
                                    kept = GetSetting(Sec, "admin", "administrator")
                                    ChangePass(m, "", "n1", "n1")
                                End Sub)
                       Login(f, Sub(l)
                                    l.cmdManage.PerformClick()
                                    Enter(l, l.optUser2, "")
                                    Enter(l, l.optUser2, "n1")
                                End Sub)
                       Assert.EndsWith("Administrator", who)
                       Assert.True(open)
                       Assert.Equal("Error:|Error:|Change password:|Error:", String.Join("|", Ui.Messages).Replace(": ", ":"))
                       Assert.Equal("", kept)
                       Assert.Equal(P_USER.ADM, CType(user, P_USER))
                       Dim saved = GetSetting(Sec, "admin", "administrator")
                       Assert.True(saved <> "n1" And CheckPassword("n1", saved))

                       OnManage(Sub(m) ChangePass(m, "", "e1", "e1"))
                       Login(f, Sub(l)
                                    Enter(l, l.optUser1, "")
                                End Sub)
                       Login(f, Sub(l)
                                    l.cmdManage.PerformClick()
                                    Enter(l, l.optUser1, "e1")
                                End Sub)
                       Assert.True(GetSetting(Sec, "admin", "engineer") <> "e1" And CheckPassword("e1", GetSetting(Sec, "admin", "engineer")))
                       Assert.Equal(saved, GetSetting(Sec, "admin", "administrator"))
                       Assert.Equal("Engineer", f.estado.Panels(1).Text)
                   Finally
                       Reset(f)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Only the administrator may disable passwords; answering No keeps them, Yes turns them off:
    ''' the setting is cleared, the users button hides and full rights stay.
    ''' </summary>
    <Fact>
    Public Sub DisablePasswordsTurnsThemOff()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Try
                       PasswordsOn(f)
                       Dim engineerMay As Boolean = True
                       OnManage(Sub(m)
                                    engineerMay = m.cmdDisablePasswords.Enabled
                                    m.OK.PerformClick()
                                End Sub)
                       Login(f, Sub(l) Enter(l, l.optUser1, ""))
                       Login(f, Sub(l)
                                    l.cmdManage.PerformClick()
                                    l.cmdCancel.PerformClick()
                                End Sub)
                       Assert.False(engineerMay)
                       Dim kept As Boolean
                       OnManage(Sub(m)
                                    Ui.Answer = "No"
                                    m.cmdDisablePasswords.PerformClick()
                                    kept = passEnabled And m.Visible
                                    Ui.Answer = "Yes"
                                    m.cmdDisablePasswords.PerformClick()
                                End Sub)
                       Login(f, Sub(l)
                                    Enter(l, l.optUser2, "")
                                End Sub)
                       Login(f, Sub(l)
                                    l.cmdManage.PerformClick()
                                    l.cmdCancel.PerformClick()
                                End Sub, True)
                       Assert.True(kept)
                       Assert.Equal("0", GetSetting(Sec, "admin", "password_enabled"))
                       Assert.False(passEnabled Or f.cmdUsers.Visible)
                       Assert.True(f.mnConfiguracion.Enabled)
                   Finally
                       Ui.Answer = "OK"
                       Reset(f)
                   End Try
               End Sub)
    End Sub
End Class
