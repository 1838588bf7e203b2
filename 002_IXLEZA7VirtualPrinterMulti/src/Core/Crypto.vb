Imports System.Security.Cryptography
Imports System.Text

Namespace Core
''' <summary>
''' Described the triple DES capabilities of the System.Security.Cryptography namespace.
''' </summary>
Public Class Crypto

    ''' <summary>
    ''' Provides triple DES encryption.
    ''' </summary>
    Private Shared DES As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Provides access to factory methods for creating instances of the specified hash algorithm.
    ''' </summary>
    Private Shared MD5 As New MD5CryptoServiceProvider

    ''' <summary>
    ''' Hashes the string using the .NET framework.
    ''' </summary>
    ''' <param name="value">The string to hash.</param>
    ''' <returns>The hash value.</returns>
    Public Shared Function MD5Hash(ByVal value As String) As Byte()
        Return MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(value))
    End Function

    ''' <summary>
    ''' Encrypts a value.
    ''' </summary>
    ''' <param name="stringToEncrypt">The string to encrypt.</param>
    ''' <param name="key">The key used to encrypt.</param>
    ''' <returns>The value encrypted.</returns>
    Public Shared Function Encrypt(ByVal stringToEncrypt As String, ByVal key As String) As String

        DES.Key = MD5Hash(key)
        DES.Mode = CipherMode.ECB

        Dim Buffer As Byte() = Encoding.UTF8.GetBytes(stringToEncrypt)
        Return Convert.ToBase64String(DES.CreateEncryptor().TransformFinalBlock(Buffer, 0, Buffer.Length))
    End Function

    ''' <summary>
    ''' Decrypts a value.
    ''' </summary>
    ''' <param name="encryptedString">The encrypted string.</param>
    ''' <param name="key">The key used to decrypt.</param>
    ''' <returns>The string decrypted.</returns>
    Public Shared Function Decrypt(ByVal encryptedString As String, ByVal key As String) As String

        DES.Key = MD5Hash(key)
        DES.Mode = CipherMode.ECB

        Dim Buffer As Byte() = Convert.FromBase64String(encryptedString)
        Return Encoding.UTF8.GetString(DES.CreateDecryptor().TransformFinalBlock(Buffer, 0, Buffer.Length))
    End Function
End Class
End Namespace
