Public Class MainFormTests
    Public Sub New()
        Fresh()
    End Sub

    <Fact>
    Public Sub MainWindowSetsPasswordAndRegisters()
        Using f As New frmMain
            f.Show()
            Assert.Equal("Trial: 15 days left", f.lblLicence.Text)
            Assert.False(f.btnRemovePassword.Enabled)
            f.txtPassword.Text = "secret"
            f.btnSetPassword.PerformClick()
            Assert.True(DeterminePassword.IsSetedPwd())
            Assert.True(f.btnRemovePassword.Enabled)
            f.btnRemovePassword.PerformClick()
            Assert.False(DeterminePassword.IsSetedPwd())
            Assert.False(f.btnRemovePassword.Enabled)
            f.txtUserName.Text = "Alice"
            f.txtLicenceKey.Text = "ABCDE-FGHIJ-KLMNO-PQRST"
            f.btnRegister.PerformClick()
            Assert.Equal("Trial: 15 days left", f.lblLicence.Text)
        End Using
    End Sub

    Private Class Program
        Inherits Global.LORVARA.My.MyApplication

        Public Function Starts() As Boolean
            Return OnStartup(New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({})))
        End Function
    End Class

    <Fact>
    Public Sub StartEndsOnExpiryOrWithoutThePassword()
        Assert.True(New Program().Starts())
        DeterminePassword.WriteRegPwd("secret")
        Assert.False(Answering(AddressOf New Program().Starts, Sub(f As Form) CType(f, frmLogin).btnCancel.PerformClick()))
        DeterminePassword.RemoveRegPwd()
        Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True).SetValue("WMExpired", 1)
        Assert.False(Answering(AddressOf New Program().Starts))
    End Sub
End Class
