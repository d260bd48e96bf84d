''' <summary>
''' Shows APP_VERSION and APP_COPYR in two labels when the form loads; the OK button closes the
''' form.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = APP_VERSION
        lblCopyright.Text = APP_COPYR
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
