''' <summary>
''' Edits the comment of a test. The main grid fills txtComments, shows the default instance
''' and reads txtComments back when the result is OK; Cancel leaves the comment unchanged.
''' </summary>
Public Class frmComments

    Private Sub frmComments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChangeLanguage(Me)
    End Sub

End Class
