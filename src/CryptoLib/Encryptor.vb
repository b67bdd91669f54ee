Imports System.Security.Cryptography
Imports System.Text

Namespace CryptoLib
''' <summary>
''' Provides some cryptography functions.
''' </summary>
Public NotInheritable Class Encryptor

    'Hide the constructor
    Private Sub New()
        'No constructor
    End Sub

    ''' <summary>
    ''' Creates a MD5 hash for the given text.
    ''' </summary>
    ''' <param name="text">Text to hash with MD5.</param>
    ''' <returns>Returns the MD5 hash of the given text.</returns>
    Public Shared Function MD5Hash(ByVal text As String) As String
        Dim md5hasher As New Security.Cryptography.MD5CryptoServiceProvider()
        md5hasher.ComputeHash(Encoding.ASCII.GetBytes(text))
        Dim hash() As Byte = md5hasher.Hash()
        md5hasher.Dispose()
        Dim buff As New StringBuilder()

        For i As Integer = 0 To hash.Length - 1
            buff.Append(hash(i).ToString("x2"))
        Next

        MD5Hash = buff.ToString()
    End Function
End Class
End Namespace
