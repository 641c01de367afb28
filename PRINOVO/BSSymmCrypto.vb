Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of a text under a key (user names, descriptions, key-card data) and
''' the one-way keyed MD5 hash that passwords are stored and compared as.
''' </summary>
Public Class BSSymmCrypto
    Public Enum SymmProvEnum
        DES
    End Enum

    Private mvarProvider As SymmProvEnum = SymmProvEnum.DES
    Public Property Provider() As SymmProvEnum
        Get
            Return mvarProvider
        End Get
        Set(ByVal Value As SymmProvEnum)
            mvarProvider = Value
        End Set
    End Property

    ' The provider's key and IV are the two halves of the MD5 of the key text.
    Private Function NewProvider(ByVal key As String) As SymmetricAlgorithm
        Dim bHash() As Byte = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(key))
        Dim bKey(7) As Byte, bIV(7) As Byte
        Array.Copy(bHash, 0, bKey, 0, 8)
        Array.Copy(bHash, 8, bIV, 0, 8)
        NewProvider = New DESCryptoServiceProvider
        NewProvider.Key = bKey
        NewProvider.IV = bIV
    End Function

    Public Function Encrypting(ByVal text As String, ByVal key As String) As String
        Dim bIn() As Byte = Encoding.UTF8.GetBytes(text)
        Return Convert.ToBase64String(NewProvider(key).CreateEncryptor().TransformFinalBlock(bIn, 0, bIn.Length))
    End Function

    Public Function Decrypting(ByVal text As String, ByVal key As String) As String
        Dim bIn() As Byte = Convert.FromBase64String(text)
        Return Encoding.UTF8.GetString(NewProvider(key).CreateDecryptor().TransformFinalBlock(bIn, 0, bIn.Length))
    End Function

    ''' <summary>The MD5 of the text between the two keys, as Base64.</summary>
    Public Function EncryptingMd5(ByVal text As String, ByVal key1 As String, ByVal key2 As String) As String
        Return Convert.ToBase64String(MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(key1 & text & key2)))
    End Function
End Class
