Imports Microsoft.Win32
Imports Xunit

'All tests stand in one class, so xunit runs them one after another: productID is shared.
Public Class LicenseLibTests

    <Fact>
    Public Sub GetKeyHashFollowsKeyRule()
        LicenseLib.LicenseLib.productID = "Demo"
        ' The expected hash holds only for this productID and customer ID pair, so productID is
        ' set first, since all tests share it.
        Assert.Equal("E60C9299F51A1695DE961C9DF40F78DA", LicenseLib.LicenseLib.GetKeyHash("CUST-1"))
    End Sub

    <Theory>
    <InlineData("", "d41d8cd98f00b204e9800998ecf8427e")>
    <InlineData("abc", "900150983cd24fb0d6963f7d28e17f72")>
    Public Sub MD5HashGivesRfc1321Vectors(text As String, hash As String)
        ' Both expected values are 32 lowercase hex digits, so MD5Hash must return lowercase text.
        Assert.Equal(hash, LicenseLib.CryptoLib.Encryptor.MD5Hash(text))
    End Sub

    <Fact>
    Public Sub FirstStartIsInTrialAndWritesDates()
        LicenseLib.LicenseLib.productID = "LicenseLibTest-First"
        Try
            ' The key under HKLM\Software named after productID must not exist beforehand, or this
            ' run would not count as a first start.
            Assert.True(LicenseLib.LicenseLib.IsTrialPeriod())
            Dim productKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\LicenseLibTest-First")
            ' Dates are stored as ToShortDateString text, so this check uses the same format and
            ' fails if the run crosses midnight.
            Assert.Equal(DateTime.Now.ToShortDateString(), productKey.GetValue("StartDate"))
            Assert.Equal(DateTime.Now.ToShortDateString(), productKey.GetValue("LastStart"))
        Finally
            Registry.LocalMachine.DeleteSubKeyTree("Software\LicenseLibTest-First")
        End Try
    End Sub

    'StartDate and LastStart as days from today.
    <Theory>
    <InlineData(-6, 0, True)>
    <InlineData(-8, 0, False)>
    <InlineData(0, 1, False)>
    Public Sub LaterStartIsInTrialForSevenDaysUnlessClockSetBack(startDays As Integer, lastStartDays As Integer, inTrial As Boolean)
        LicenseLib.LicenseLib.productID = "LicenseLibTest-Later"
        ' A pre-created key makes this a later start: -6 is still in trial, -8 is past seven days,
        ' and LastStart tomorrow means the clock went back.
        Dim productKey As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\LicenseLibTest-Later")
        Try
            productKey.SetValue("StartDate", DateTime.Now.AddDays(startDays).ToShortDateString())
            productKey.SetValue("LastStart", DateTime.Now.AddDays(lastStartDays).ToShortDateString())
            Assert.Equal(inTrial, LicenseLib.LicenseLib.IsTrialPeriod())
        Finally
            ' Deleting the key in Finally keeps later runs from inheriting these dates.
            Registry.LocalMachine.DeleteSubKeyTree("Software\LicenseLibTest-Later")
        End Try
    End Sub

End Class
