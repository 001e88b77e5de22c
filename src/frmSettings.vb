''' <summary>
''' Shows frmMain's current login, password, update interval and tOut for editing. Save writes the
''' edited values back to frmMain's default instance first, then as text to the current user's
''' Software\KyivstarHIBC key, where the next start reads them. Cancel closes without touching
''' either.
''' </summary>
Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'текущие значения
        txtLogin.Text = frmMain.Login
        txtPassword.Text = frmMain.Password
        txtUpdateInterval.Text = frmMain.UpdateInterval.ToString
        txtTOut.Text = frmMain.tOut.ToString
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        frmMain.Login = txtLogin.Text
        frmMain.Password = txtPassword.Text
        ' Val reads only the leading number, so "120000ms" gives 120000 and text with no leading
        ' digit gives 0.
        frmMain.UpdateInterval = Val(txtUpdateInterval.Text)
        frmMain.tOut = Val(txtTOut.Text)

        Dim r = My.Computer.Registry.CurrentUser.OpenSubKey("Software\KyivstarHIBC", True)
        r.SetValue("Login", frmMain.Login)
        r.SetValue("Password", frmMain.Password)
        r.SetValue("UpdateInterval", frmMain.UpdateInterval.ToString)
        r.SetValue("tOut", frmMain.tOut.ToString)
        r.Close()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
