Imports System.Threading

''' <summary>
''' Runs test bodies on one long-lived STA thread, the program's UI thread, and answers the
''' program's modal dialogs and message boxes from a timer on that thread.
''' </summary>
Public Module Ui
    Private uiThread As Thread
    Private work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly handlers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents watcher As System.Windows.Forms.Timer
    ''' <summary>Texts of the message boxes answered so far.</summary>
    Public Messages As New List(Of String)

    Public Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each a In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Try
                         If watcher Is Nothing Then
                             watcher = New System.Windows.Forms.Timer With {.Interval = 50}
                             watcher.Start()
                         End If
                         handlers.Clear()
                         Messages.Clear()
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         handlers.Clear()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Once a visible form of type T appears, runs action on it (once).</summary>
    Public Sub OnForm(Of T As Form)(ByVal action As Action(Of T))
        handlers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T))))
    End Sub

    ''' <summary>Answers every message box by clicking the button whose text holds answer ("OK", "Yes", "No", "Cancel").</summary>
    Public Property Answer As String = "OK"

    Private Sub watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim texts = AllControls(f).Where(Function(c) TypeOf c IsNot Button).Select(Function(c) c.Text)
                Messages.Add(f.Text & ": " & String.Join(" ", texts))
                Dim b = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = Answer)
                If b Is Nothing Then b = AllControls(f).OfType(Of Button)().First()
                b.PerformClick()
                Continue For
            End If
            For Each h In handlers.ToList()
                If h.Key(f) Then
                    handlers.Remove(h)
                    h.Value.Invoke(f)
                End If
            Next
        Next
    End Sub

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>Pumps the message loop until cond holds or the time runs out.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 10000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            If cond() Then Return True
            Thread.Sleep(10)
        End While
        Return cond()
    End Function

    ''' <summary>The main window, shown and connected to the device stand-in (started if needed).</summary>
    Friend Function MainWindow() As frmMain
        Dim f = frmMain.DefInstance
        If Not f.Visible Then f.Show()
        Assert.True(WaitFor(Function() f.estado.Panels(3).Text = msg(61)), "not connected")
        Return f
    End Function

    ''' <summary>File > New, its question whether to save answered No; later message boxes get OK.</summary>
    Friend Sub ClearTests(ByVal m As frmMain)
        Answer = "No"
        m.mnNuevo.PerformClick()
        Answer = "OK"
    End Sub

    Public Sub Pump(ByVal ms As Integer)
        WaitFor(Function() False, ms)
    End Sub
End Module
