Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption of short texts (passwords kept in the database and config.ini) with the
''' algorithm each Providers name names. The key and IV come from the key string, so the same
''' provider and key string decrypt what Encrypt wrote; the result is Base64 text.
''' </summary>
Public Class clsCrypt

    Public Enum Providers
        DES
        TripleDES
        RijndaelProvider
    End Enum

    Private ReadOnly _provider As Providers

    Public Sub New(ByVal provider As Providers)
        _provider = provider
    End Sub

    Public Function Encrypt(ByVal text As String, ByVal key As String) As String
        Using alg As SymmetricAlgorithm = Algorithm(key), t As ICryptoTransform = alg.CreateEncryptor()
            Dim data() As Byte = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(t.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Public Function Decrypt(ByVal text As String, ByVal key As String) As String
        Using alg As SymmetricAlgorithm = Algorithm(key), t As ICryptoTransform = alg.CreateDecryptor()
            Dim data() As Byte = Convert.FromBase64String(text)
            Return Encoding.UTF8.GetString(t.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Private Function Algorithm(ByVal key As String) As SymmetricAlgorithm
        Dim alg As SymmetricAlgorithm
        Select Case _provider
            Case Providers.DES
                alg = New DESCryptoServiceProvider()
            Case Providers.TripleDES
                alg = New TripleDESCryptoServiceProvider()
            Case Else
                alg = New RijndaelManaged()
        End Select
        Using sha As New SHA512Managed()
            Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(key))
            Dim k(alg.KeySize \ 8 - 1) As Byte
            Dim iv(alg.BlockSize \ 8 - 1) As Byte
            Array.Copy(hash, k, k.Length)
            Array.Copy(hash, 32, iv, 0, iv.Length)
            alg.Key = k
            alg.IV = iv
        End Using
        Return alg
    End Function
End Class
