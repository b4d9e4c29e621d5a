Public Class LicenceTests
    Public Sub New()
        Fresh()
    End Sub

    <Fact>
    Public Sub TrialGivesDaysLeftUntilMarkedExpired()
        Assert.Equal("15", MyClsDetermineRegister.DetermineRegistered())
        Assert.Equal("15", MyClsDetermineRegister.DetermineRegistered())
        Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True).SetValue("WMExpired", 1)
        Assert.Equal("Expired", Answering(AddressOf MyClsDetermineRegister.DetermineRegistered))
    End Sub

    <Fact>
    Public Sub MadeUpKeyIsStoredButNotRegistered()
        Assert.True(MyClsDetermineRegister.WriteRegisterCode("ABCDE-FGHIJ-KLMNO-PQRST", "Alice"))
        Assert.Equal("15", MyClsDetermineRegister.DetermineRegistered())
        Assert.Equal("Alice", MyClsDetermineRegister.GetRegName())
        MyClsDetermineRegister.WriteRegisterCode("", "Alice")
        Assert.Equal("15", MyClsDetermineRegister.DetermineRegistered())
        MyClsDetermineRegister.WriteRegisterCode("ABCDE-FGHIJ-KLMNO-PQRST", "")
        Assert.Equal("15", MyClsDetermineRegister.DetermineRegistered())
    End Sub
End Class
