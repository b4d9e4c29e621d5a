Public Class frmMain
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ShowLicence()
        btnRemovePassword.Enabled = DeterminePassword.IsSetedPwd()
    End Sub

    Private Sub ShowLicence()
        Dim strState As String = MyClsDetermineRegister.DetermineRegistered()
        If strState = "Registered" Then
            lblLicence.Text = "Registered to " & MyClsDetermineRegister.GetRegName()
        Else
            lblLicence.Text = "Trial: " & strState & " days left"
        End If
    End Sub

    Private Sub btnSetPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSetPassword.Click
        DeterminePassword.WriteRegPwd(txtPassword.Text)
        txtPassword.Clear()
        btnRemovePassword.Enabled = DeterminePassword.IsSetedPwd()
    End Sub

    Private Sub btnRemovePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemovePassword.Click
        DeterminePassword.RemoveRegPwd()
        btnRemovePassword.Enabled = DeterminePassword.IsSetedPwd()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click
        MyClsDetermineRegister.WriteRegisterCode(txtLicenceKey.Text, txtUserName.Text)
        ShowLicence()
    End Sub
End Class
