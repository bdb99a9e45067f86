Option Strict Off
Option Explicit On

''' <summary>
''' Two-step load cell calibration on the live reading: Zero takes the unloaded raw reading, then a
''' known weight sets the channel 1 scale. Samples only arrive while recording, so recording runs
''' for as long as the form is open.
''' </summary>
Public Class frmLoadCell

    Private Sub frmLoadCell_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChangeLanguage(Me)
        lblWeightUnits.Text = str_force
        commsDLL.COMM_Start_Record()
        tmrRead.Enabled = True
    End Sub

    Private Sub frmLoadCell_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrRead.Enabled = False
        commsDLL.COMM_Stop_Record()
    End Sub

    Private Sub tmrRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRead.Tick
        lblForceValue.Text = myFormat(ToUserUnits(ch_value(1), UT.FORCE), dec_force) & " " & str_force
    End Sub

    Private Sub cmdZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZero.Click
        loadcell_zero = ch_raw(1)
        SaveSetting(app_name, "channels", "ch01_zero", Str(loadcell_zero))
        SetDataScales()
    End Sub

    ''' <summary>
    ''' The weight is typed in user force units; the scale turns raw counts above the zero into
    ''' system force units.
    ''' </summary>
    Private Sub cmdCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalibrate.Click
        Dim peso As Single
        Dim diferencia As Long

        peso = ToSystemUnits(Val(txtWeight.Text), UT.FORCE)
        diferencia = ch_raw(1) - loadcell_zero
        If diferencia = 0 Or peso = 0 Then
            MsgBox("Hang a known weight on the load cell (the reading must differ from Zero)," & vbCrLf & _
                   "type its value and press Calibrate again.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ch_scale(1) = peso / diferencia
        SaveSetting(app_name, "channels", "ch01_scale", Str(ch_scale(1)))
        SetDataScales()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
