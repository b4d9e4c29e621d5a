Public Class PasswordTests
    Public Sub New()
        Fresh()
    End Sub

    <Fact>
    Public Sub SetAndRemovePassword()
        DeterminePassword.WriteRegPwd("secret")
        Assert.True(DeterminePassword.IsSetedPwd())
        Assert.True(DeterminePassword.PwdIsRight("secret"))
        Assert.False(DeterminePassword.PwdIsRight("wrong"))
        Assert.False(DeterminePassword.PwdIsRight(""))
        DeterminePassword.RemoveRegPwd()
        Assert.False(DeterminePassword.IsSetedPwd())
        Assert.True(DeterminePassword.PwdIsRight(""))
    End Sub

    <Fact>
    Public Sub OldFormIsAcceptedAndRehashed()
        Dim objRK As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer\Main", True)
        objRK.SetValue("WMPWD", CStr(Math.Abs("secret".GetHashCode)))
        Assert.True(DeterminePassword.PwdIsRight("secret"))
        Assert.StartsWith("$pbkdf2$", CStr(objRK.GetValue("WMPWD")))
        Assert.True(DeterminePassword.PwdIsRight("secret"))
    End Sub

    <Fact>
    Public Sub LoginDialogAsksForThePassword()
        DeterminePassword.WriteRegPwd("secret")
        Dim seen As New List(Of String)
        Dim typeIn = Function(strPwd As String) Sub(f As Form)
                                                      seen.Add(f.Text)
                                                      Dim login As frmLogin = f
                                                      login.txtPassword.Text = strPwd
                                                      login.btnOK.PerformClick()
                                                  End Sub
        Assert.True(Answering(AddressOf DeterminePassword.DeterminePWD, typeIn("secret")))
        Assert.False(Answering(AddressOf DeterminePassword.DeterminePWD, typeIn("wrong"),
                                   Sub(f As Form)
                                       seen.Add(f.Text)
                                       f.Close()
                                   End Sub,
                                   Sub(f As Form) CType(f, frmLogin).btnCancel.PerformClick()))
        Assert.Equal({"Startup password", "Startup password", "Warning"}, seen)
    End Sub
End Class
