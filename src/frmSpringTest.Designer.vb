<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpringTest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpringTest))
        Me.txtcontador = New System.Windows.Forms.TextBox()
        Me.tmrSpringTest = New System.Windows.Forms.Timer(Me.components)
        Me.lblcontador = New System.Windows.Forms.Label()
        Me.springImage = New System.Windows.Forms.PictureBox()
        Me.lblOffset = New System.Windows.Forms.Label()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.lblSlope = New System.Windows.Forms.Label()
        Me.txtSlope = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tmrClose = New System.Windows.Forms.Timer(Me.components)
        Me.lblForceUnits = New System.Windows.Forms.Label()
        Me.lblUnitsSlope = New System.Windows.Forms.Label()
        CType(Me.springImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtcontador
        '
        Me.txtcontador.Location = New System.Drawing.Point(79, 15)
        Me.txtcontador.Name = "txtcontador"
        Me.txtcontador.Size = New System.Drawing.Size(74, 20)
        Me.txtcontador.TabIndex = 1
        Me.txtcontador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tmrSpringTest
        '
        Me.tmrSpringTest.Enabled = True
        '
        'lblcontador
        '
        Me.lblcontador.AutoSize = True
        Me.lblcontador.Location = New System.Drawing.Point(23, 18)
        Me.lblcontador.Name = "lblcontador"
        Me.lblcontador.Size = New System.Drawing.Size(50, 13)
        Me.lblcontador.TabIndex = 2
        Me.lblcontador.Text = "contador"
        Me.lblcontador.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'springImage
        '
        Me.springImage.BackColor = System.Drawing.Color.Black
        Me.springImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.springImage.Location = New System.Drawing.Point(0, 45)
        Me.springImage.Name = "springImage"
        Me.springImage.Size = New System.Drawing.Size(904, 398)
        Me.springImage.TabIndex = 0
        Me.springImage.TabStop = False
        '
        'lblOffset
        '
        Me.lblOffset.AutoSize = True
        Me.lblOffset.Location = New System.Drawing.Point(187, 18)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(35, 13)
        Me.lblOffset.TabIndex = 4
        Me.lblOffset.Text = "Offset"
        Me.lblOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(228, 15)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(74, 20)
        Me.txtOffset.TabIndex = 3
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSlope
        '
        Me.lblSlope.AutoSize = True
        Me.lblSlope.Location = New System.Drawing.Point(355, 18)
        Me.lblSlope.Name = "lblSlope"
        Me.lblSlope.Size = New System.Drawing.Size(34, 13)
        Me.lblSlope.TabIndex = 6
        Me.lblSlope.Text = "Slope"
        Me.lblSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSlope
        '
        Me.txtSlope.Location = New System.Drawing.Point(395, 15)
        Me.txtSlope.Name = "txtSlope"
        Me.txtSlope.Size = New System.Drawing.Size(74, 20)
        Me.txtSlope.TabIndex = 5
        Me.txtSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdClose
        '
        Me.cmdClose.Enabled = False
        Me.cmdClose.Location = New System.Drawing.Point(816, 13)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'tmrClose
        '
        Me.tmrClose.Interval = 2000
        '
        'lblForceUnits
        '
        Me.lblForceUnits.AutoSize = True
        Me.lblForceUnits.Location = New System.Drawing.Point(308, 18)
        Me.lblForceUnits.Name = "lblForceUnits"
        Me.lblForceUnits.Size = New System.Drawing.Size(23, 13)
        Me.lblForceUnits.TabIndex = 8
        Me.lblForceUnits.Text = "mm"
        Me.lblForceUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnitsSlope
        '
        Me.lblUnitsSlope.AutoSize = True
        Me.lblUnitsSlope.Location = New System.Drawing.Point(475, 18)
        Me.lblUnitsSlope.Name = "lblUnitsSlope"
        Me.lblUnitsSlope.Size = New System.Drawing.Size(41, 13)
        Me.lblUnitsSlope.TabIndex = 9
        Me.lblUnitsSlope.Text = "Kg/mm"
        Me.lblUnitsSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSpringTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(903, 443)
        Me.Controls.Add(Me.lblUnitsSlope)
        Me.Controls.Add(Me.lblForceUnits)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblSlope)
        Me.Controls.Add(Me.txtSlope)
        Me.Controls.Add(Me.lblOffset)
        Me.Controls.Add(Me.txtOffset)
        Me.Controls.Add(Me.lblcontador)
        Me.Controls.Add(Me.txtcontador)
        Me.Controls.Add(Me.springImage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSpringTest"
        Me.Text = "Spring Test"
        CType(Me.springImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents springImage As System.Windows.Forms.PictureBox
    Friend WithEvents txtcontador As System.Windows.Forms.TextBox
    Friend WithEvents tmrSpringTest As System.Windows.Forms.Timer
    Friend WithEvents lblcontador As System.Windows.Forms.Label
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblSlope As System.Windows.Forms.Label
    Friend WithEvents txtSlope As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tmrClose As System.Windows.Forms.Timer
    Friend WithEvents lblForceUnits As System.Windows.Forms.Label
    Friend WithEvents lblUnitsSlope As System.Windows.Forms.Label
End Class
