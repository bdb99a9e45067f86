''' <summary>
''' Help > About: the program's name, version and date. OK closes it.
''' </summary>
Friend Class frmAcerca
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmAcerca
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmAcerca
        Get
            ' Builds a new form when none exists yet or the last one was closed and disposed, so
            ' every Get returns a form that can still be shown.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAcerca()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAcerca)
            ' Assigning Nothing clears the shared form, so the next Get creates a fresh one.
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub frmAcerca_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ChangeLanguage(Me)
        ' The label is "Version " plus version_software, so a value of 2.0 reads "Version 2.0".
        lblVersion.Text = "Version " & version_software
        lblDate.Text = fecha_software
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
