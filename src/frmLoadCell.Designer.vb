<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadCell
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
        Me.components = New System.ComponentModel.Container()
        Me.lblStep1 = New System.Windows.Forms.Label()
        Me.cmdZero = New System.Windows.Forms.Button()
        Me.lblStep2 = New System.Windows.Forms.Label()
        Me.txtWeight = New System.Windows.Forms.TextBox()
        Me.lblWeightUnits = New System.Windows.Forms.Label()
        Me.cmdCalibrate = New System.Windows.Forms.Button()
        Me.lblForce = New System.Windows.Forms.Label()
        Me.lblForceValue = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tmrRead = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblStep1
        '
        Me.lblStep1.Location = New System.Drawing.Point(12, 12)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(336, 30)
        Me.lblStep1.TabIndex = 0
        Me.lblStep1.Text = "1. With nothing hanging on the load cell, press Zero."
        '
        'cmdZero
        '
        Me.cmdZero.Location = New System.Drawing.Point(12, 45)
        Me.cmdZero.Name = "cmdZero"
        Me.cmdZero.Size = New System.Drawing.Size(100, 25)
        Me.cmdZero.TabIndex = 1
        Me.cmdZero.Tag = "127"
        Me.cmdZero.Text = "Zero"
        Me.cmdZero.UseVisualStyleBackColor = True
        '
        'lblStep2
        '
        Me.lblStep2.Location = New System.Drawing.Point(12, 84)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(336, 30)
        Me.lblStep2.TabIndex = 2
        Me.lblStep2.Text = "2. Hang a known weight on the load cell, type its value and press Calibrate."
        '
        'txtWeight
        '
        Me.txtWeight.Location = New System.Drawing.Point(12, 119)
        Me.txtWeight.Name = "txtWeight"
        Me.txtWeight.Size = New System.Drawing.Size(100, 20)
        Me.txtWeight.TabIndex = 3
        Me.txtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWeightUnits
        '
        Me.lblWeightUnits.AutoSize = True
        Me.lblWeightUnits.Location = New System.Drawing.Point(118, 122)
        Me.lblWeightUnits.Name = "lblWeightUnits"
        Me.lblWeightUnits.Size = New System.Drawing.Size(22, 13)
        Me.lblWeightUnits.TabIndex = 4
        Me.lblWeightUnits.Text = "Kg"
        '
        'cmdCalibrate
        '
        Me.cmdCalibrate.Location = New System.Drawing.Point(170, 117)
        Me.cmdCalibrate.Name = "cmdCalibrate"
        Me.cmdCalibrate.Size = New System.Drawing.Size(100, 25)
        Me.cmdCalibrate.TabIndex = 5
        Me.cmdCalibrate.Text = "Calibrate"
        Me.cmdCalibrate.UseVisualStyleBackColor = True
        '
        'lblForce
        '
        Me.lblForce.AutoSize = True
        Me.lblForce.Location = New System.Drawing.Point(12, 162)
        Me.lblForce.Name = "lblForce"
        Me.lblForce.Size = New System.Drawing.Size(34, 13)
        Me.lblForce.TabIndex = 6
        Me.lblForce.Tag = "57"
        Me.lblForce.Text = "Force"
        '
        'lblForceValue
        '
        Me.lblForceValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblForceValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForceValue.Location = New System.Drawing.Point(12, 179)
        Me.lblForceValue.Name = "lblForceValue"
        Me.lblForceValue.Size = New System.Drawing.Size(200, 30)
        Me.lblForceValue.TabIndex = 7
        Me.lblForceValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(248, 214)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 25)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'tmrRead
        '
        Me.tmrRead.Interval = 200
        '
        'frmLoadCell
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(360, 251)
        Me.Controls.Add(Me.lblStep1)
        Me.Controls.Add(Me.cmdZero)
        Me.Controls.Add(Me.lblStep2)
        Me.Controls.Add(Me.txtWeight)
        Me.Controls.Add(Me.lblWeightUnits)
        Me.Controls.Add(Me.cmdCalibrate)
        Me.Controls.Add(Me.lblForce)
        Me.Controls.Add(Me.lblForceValue)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoadCell"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "137"
        Me.Text = "Load cell wizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStep1 As System.Windows.Forms.Label
    Friend WithEvents cmdZero As System.Windows.Forms.Button
    Friend WithEvents lblStep2 As System.Windows.Forms.Label
    Friend WithEvents txtWeight As System.Windows.Forms.TextBox
    Friend WithEvents lblWeightUnits As System.Windows.Forms.Label
    Friend WithEvents cmdCalibrate As System.Windows.Forms.Button
    Friend WithEvents lblForce As System.Windows.Forms.Label
    Friend WithEvents lblForceValue As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tmrRead As System.Windows.Forms.Timer
End Class
