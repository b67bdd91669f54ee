Imports LicenseLib.CryptoLib.Encryptor

Public Class LicenseLib
    Public Shared productID As String = "ReplaceID"

    Public Shared Function GetKeyHash(CID As String) As String

        Dim keyHash As String = CID

        For i As Int16 = 1 To 10
            keyHash = MD5Hash(productID & keyHash & i.ToString())
        Next

        keyHash = keyHash.ToUpper()
        GetKeyHash = keyHash

    End Function

    Public Shared Function IsTrialPeriod() As Boolean

        IsTrialPeriod = True

        Dim productKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\" & productID)

        If productKey.GetValue("StartDate") = Nothing Then 'erster Start so und so ist selbsterklärend

            productKey.SetValue("StartDate", DateTime.Now.ToShortDateString())
            productKey.SetValue("LastStart", DateTime.Now.ToShortDateString())

        Else
            Dim startDate As DateTime = DateTime.Parse(productKey.GetValue("StartDate"))

            If productKey.GetValue("LastStart") <> Nothing Then 'Start nach dem ersten Start

                Dim lastStart As DateTime = DateTime.Parse(productKey.GetValue("LastStart"))
                If lastStart > DateTime.Now Then 'Systemzeit zurückgestellt, hat sich beim letzen Mal höheres Datum gemerkt, also vorbei

                    Return False

                End If

                If startDate.AddDays(7) < DateTime.Now Then 'Datum über 7 Tage hinaus-> kostenversion

                    productKey.SetValue("LastStart", DateTime.Now.ToShortDateString()) 'aktuelles Datum merken -> bleibt einfach so stehen!
                    Return False

                End If

            End If

            productKey.SetValue("LastStart", DateTime.Now.ToShortDateString())

        End If

    End Function

End Class
