''' <summary>
''' Sets the library's shared productID first, then prints the trial state and one key hash per
''' argument.
''' </summary>
Module Program

    Sub Main(args As String())

        LicenseLib.LicenseLib.productID = "LicenseLibExample"
        Console.WriteLine("Trial: " & LicenseLib.LicenseLib.IsTrialPeriod())

        For Each CID As String In args
            Console.WriteLine(CID & ": " & LicenseLib.LicenseLib.GetKeyHash(CID))
        Next

    End Sub

End Module
