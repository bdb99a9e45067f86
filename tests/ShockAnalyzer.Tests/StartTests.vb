Imports System.Reflection

Public Class StartTests
    ''' <summary>
    ''' The program starts as its Main starts it: English menus and grid headers, connected to the
    ''' device stand-in, no message box; File > Exit saves the window layout, which the next start
    ''' restores.
    ''' </summary>
    <Fact>
    Public Sub StartsConnectedAndExitSavesLayout()
        Ui.Run(Sub()
                   ' A main window that other tests opened goes first, as the program has only one.
                   Dim field = GetType(frmMain).GetField("m_vb6FormDefInstance", BindingFlags.Static Or BindingFlags.NonPublic)
                   Dim old = CType(field.GetValue(Nothing), frmMain)
                   If old IsNot Nothing AndAlso Not old.IsDisposed Then old.Close() : old.Dispose()
                   field.SetValue(Nothing, Nothing)
                   Dim seen As frmMain = Nothing, isDefault, connected As Boolean, header As String = "", menu As String = ""
                   Ui.OnForm(Of frmMain)(Sub(f)
                                             seen = f
                                             isDefault = f Is frmMain.DefInstance
                                             connected = Ui.WaitFor(Function() f.estado.Panels(3).Text = "Connected", 5000)
                                             menu = f.mnArchivo.Text
                                             header = f.grd.Columns("name").HeaderText
                                             f.Width = 1111
                                             f.mnSalir.PerformClick()
                                         End Sub)
                   GetType(frmMain).GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
                   Assert.True(isDefault)
                   Assert.True(connected)
                   Assert.Equal("&File", menu)
                   Assert.Equal("Name", header)
                   Assert.Empty(Ui.Messages)
                   Assert.StartsWith(CStr(seen.Left) & "," & CStr(seen.Top) & ",1111,", GetSetting("ShockAnalyzer20", "frmMain", "window"))

                   Dim again = frmMain.DefInstance
                   again.Show()
                   Assert.True(Ui.WaitFor(Function() again.Width = 1111))
                   again.Close()
               End Sub)
    End Sub
End Class
