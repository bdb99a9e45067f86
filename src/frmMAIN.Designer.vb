Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkPFVAvg As System.Windows.Forms.CheckBox
    Friend WithEvents mnMultiColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Public WithEvents _lblEtiqueta_1 As System.Windows.Forms.Label
    Public WithEvents cmbViewSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents chkMulticolor As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnGlitchFilter As System.Windows.Forms.MenuItem
    Public WithEvents curva As System.Windows.Forms.PictureBox
End Class
