Option Strict Off
Option Explicit On

''' <summary>
''' Finds the serial port the dynamometer answers on and hands it to the main window.
''' </summary>
Public Class frmAuto

    Private Const PRIMER_PUERTO As Short = 1
    Private Const ULTIMO_PUERTO As Short = 16
    ''' <summary>
    ''' The device sends its "SHK..." status text about once a second once connected.
    ''' </summary>
    Private Const ESPERA_MS As Integer = 1500

    Private Sub frmAuto_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Buscar()
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Buscar()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tries the ports in turn until one answers. The main window's read timer is stopped meanwhile,
    ''' because its CheckConnection would take the reply; OpenPort starts it again. The scan runs in
    ''' a plain loop with no DoEvents, so the list is refreshed by hand. With no answer, the port
    ''' configured before is opened again.
    ''' </summary>
    Private Sub Buscar()
        Dim p As Short, encontrado As Short, anterior As Short
        Dim respuesta As String, linea As Integer

        anterior = puerto
        encontrado = 0
        cmdSearch.Enabled = False
        cmdClose.Enabled = False
        lstPorts.Items.Clear()
        lblResult.Text = "Searching..."
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        frmMain.DefInstance.tmrReadCommData.Enabled = False
        Try
            For p = PRIMER_PUERTO To ULTIMO_PUERTO
                linea = lstPorts.Items.Add("COM" & p & ": ...")
                lstPorts.TopIndex = linea
                lstPorts.Refresh()

                commsDLL.COMM_Close_Connection()
                If commsDLL.COMM_Open_Connection(p) = 1 Then
                    respuesta = EsperarRespuesta()
                    If respuesta <> "" Then
                        lstPorts.Items(linea) = "COM" & p & ": " & respuesta
                        encontrado = p
                    Else
                        lstPorts.Items(linea) = "COM" & p & ": no answer"
                    End If
                Else
                    lstPorts.Items(linea) = "COM" & p & ": not available"
                End If
                lstPorts.Refresh()
                If encontrado > 0 Then Exit For
            Next
            commsDLL.COMM_Close_Connection()
        Catch ex As System.DllNotFoundException
            lstPorts.Items.Add(ex.Message)
        End Try

        If encontrado > 0 Then
            frmMain.DefInstance.OpenPort(encontrado)
            lblResult.Text = "Dynamometer found on COM" & encontrado & "."
        Else
            frmMain.DefInstance.OpenPort(anterior)
            lblResult.Text = "No port answered. COM" & anterior & " is kept."
        End If

        Me.Cursor = Cursors.Default
        cmdSearch.Enabled = True
        cmdClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the first status text starting "SHK" within ESPERA_MS, or "" if none came.
    ''' </summary>
    Private Function EsperarRespuesta() As String
        Dim res As System.Text.StringBuilder
        Dim crono As Stopwatch = Stopwatch.StartNew()
        Do
            res = New System.Text.StringBuilder(50)
            If commsDLL.COMM_Get_Text_Msg(res) <> 0 Then
                If res.ToString.StartsWith("SHK") Then Return res.ToString
            End If
            System.Threading.Thread.Sleep(50)
        Loop While crono.ElapsedMilliseconds < ESPERA_MS
        Return ""
    End Function

End Class
