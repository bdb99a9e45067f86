Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Text
Imports System.Drawing.Imaging
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " 2.0 internal variables "
#End Region

#Region "Controles"
#End Region

#Region "2.0 Methods"
    'Gestor Comunicaciones
    Private Sub CheckConnection()
        ' Polled from the read timer: a reply starting "SHK" marks the device connected and
        ' refills the timeout, while each tick with no text spends one timer interval of it.
        Static first_message As Boolean = True
        Dim res As StringBuilder
        res = New StringBuilder(50)
        If COMM_Get_Text_Msg(res) Then
            If VB.Left(res.ToString, 3) = "SHK" Then
                eco = True
                conectado = 1
                ActualizaImgConexion(1)
                ' The version is read from the three characters starting at the sixth of the
                ' reply; Val gives 0 if they are not a number.
                version = Val(Mid(res.ToString, 6, 3))

                connection_timeout = TIMEOUT_VALUE
                first_message = False
            End If
        Else
            ' Text not starting with "SHK" neither refreshes nor spends the timeout; only a tick
            ' with no text counts down, and the count stops at 0.
            connection_timeout = Math.Max(connection_timeout - tmrReadCommData.Interval, 0)
            If connection_timeout = 0 Then
                ' The port-not-found box shows at most once, and not at all once an "SHK" reply
                ' has been seen, since both paths clear first_message.
                If first_message Then
                    first_message = False
                    MsgBox("COM" & CStr(puerto) & " is not available." & vbCrLf & "Unable to find Device.", MsgBoxStyle.Critical, "Port not found")
                End If
                conectado = 0
                ActualizaImgConexion(0)
            End If
        End If

    End Sub
    Private Sub LoadSpeedCombo()
        Dim n As Integer
        ' Index 0 is "All" and index n is speed n, so SelectedIndex is stored directly as
        ' test_view_speed, where 0 means every speed.
        cmbViewSpeed.Items.Clear()
        cmbViewSpeed.Items.Add("All")
        For n = 1 To tests_max_speeds
            cmbViewSpeed.Items.Add(n)
        Next
        If test_view_speed <= tests_max_speeds Then
            ' cargando keeps the SelectedIndexChanged handler from redrawing while the list is
            ' refilled; with test_view_speed above tests_max_speeds nothing is selected.
            cargando = True
            cmbViewSpeed.SelectedIndex = test_view_speed
            cargando = False
        End If
    End Sub
    Private Sub cmbViewSpeed_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbViewSpeed.SelectedIndexChanged
        If cargando Then Exit Sub
        test_view_speed = cmbViewSpeed.SelectedIndex
        ReDrawAll()
    End Sub
    Private Sub chkMulticolor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMulticolor.CheckedChanged
        MultiSpeedColour = chkMulticolor.Checked
        mnMultiColor.Checked = chkMulticolor.Checked
        ReDrawAll()
    End Sub
    Private Sub mnMultiColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnMultiColor.Click
        ' Flipping the check box raises its CheckedChanged handler, which syncs this menu item and
        ' redraws.
        chkMulticolor.Checked = Not chkMulticolor.Checked
    End Sub

    Private Sub mnGlitchFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnGlitchFilter.Click
        Dim n As Long
        Dim i As Long
        Dim trouble_cont As Long
        If total_tests = 0 Then Exit Sub
        current_test = grd.CurrentRow.Index
        ' ensayos is addressed from 1, while grid rows start at 0.
        canal = ensayos(current_test + 1)
        test_length = Val(grd.Rows(current_test).Cells("length").Value)
        For n = 0 To 2
            For i = 2 To test_length - 2 ' esto por estar validando la lectura anterior, y el interpolado con la siguiente 
                ' A sample more than five times the size of the one before is replaced by the mean
                ' of its neighbours: 1, 10, 1.2 turns the 10 into 1.1. The sample before may
                ' already have been replaced, and a zero before it makes any nonzero sample count.
                If (Math.Abs(canal(i, n)) > Math.Abs(canal(i - 1, n)) * 5) Then
                    canal(i, n) = (canal(i - 1, n) + canal(i + 1, n)) / 2
                    trouble_cont = trouble_cont + 1
                End If
            Next
        Next
        ' Peaks are recomputed from the filtered data so the Lmax and Lmin cells match it.
        AnalizarMaxMinTest()
        With grd.Rows(current_test)
            .Cells("Lmax").Value = max_position
            .Cells("Lmin").Value = min_position
        End With
        MsgBox("Glitch Filter OK " & vbCrLf & trouble_cont & " ocurrences.")
        ReDrawAll()
    End Sub
#End Region
End Class
