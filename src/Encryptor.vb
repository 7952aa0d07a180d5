Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Friend Class Encryptor
    ''' <summary>
    ''' Encrypts V with a key and IV derived from Key; the output is Base64 text that DecryptString
    ''' turns back when given the same Key.
    ''' </summary>
    Function EncryptString(V As String, Key As String) As String
        Dim Enc As New Encryption
        Return Enc.EncryptData(V, Key)
    End Function

    Function DecryptString(V As String, Key As String) As String
        Dim Enc As New Encryption
        Return Enc.DecryptData(V, Key)
    End Function

    ''' <summary>
    ''' Hashes V with Salt appended, so V "abc" and Salt "x" hash the text "abcx"; the 64 SHA-512
    ''' bytes come back as text in the system default code page, not as hex or Base64.
    ''' </summary>
    Function HashString(V As String, Optional Salt As String = "") As String
        Dim sha As New SHA512Managed
        Dim B1 As Byte() = Encoding.Default.GetBytes(V & Salt)
        Dim B2() As Byte = sha.ComputeHash(B1)
        Return Encoding.Default.GetString(B2)
    End Function

    Protected Class Encryption
        ''' <summary>
        ''' The same salt is used for every derivation, so encrypting and decrypting with one
        ''' password derive identical key material.
        ''' </summary>
        Protected Salt() As Byte = {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12}

        Public Function EncryptData(ByVal ClearText As String, ByVal Pwd As String) As String
            Dim Bytes() As Byte = Encoding.Unicode.GetBytes(ClearText)
            Dim key As New Rfc2898DeriveBytes(Pwd, Salt)
            ' The key must be fetched before the IV, because successive GetBytes calls continue
            ' one derived stream; DecryptData repeats the same 32-then-16 order.
            Return Convert.ToBase64String(EncryptByte(Bytes, key.GetBytes(32), key.GetBytes(16)))
        End Function
        Protected Function EncryptByte(ByVal ClearData As Byte(), ByVal Key As Byte(), ByVal IV() As Byte) As Byte()
            Dim Mstr As New MemoryStream()
            Dim Rjndl As Rijndael = Rijndael.Create()
            Rjndl.Key = Key
            Rjndl.IV = IV
            Dim CryptStr As New CryptoStream(Mstr, Rjndl.CreateEncryptor(), CryptoStreamMode.Write)
            CryptStr.Write(ClearData, 0, ClearData.Length)
            ' Close flushes the final padded block into Mstr, so reading Mstr before this would
            ' miss it.
            CryptStr.Close()
            Return Mstr.ToArray()
        End Function

        Public Function DecryptData(ByVal CipherText As String, ByVal Pwd As String) As String
            Dim CipherBytes() As Byte = Convert.FromBase64String(CipherText)
            Dim key As New Rfc2898DeriveBytes(Pwd, Salt)
            Dim ClearBytes() As Byte = DecryptByte(CipherBytes, key.GetBytes(32), key.GetBytes(16))
            ' Unicode decoding mirrors the UTF-16 encoding in EncryptData.
            Return Encoding.Unicode.GetString(ClearBytes)
        End Function

        Protected Function DecryptByte(ByVal CipherData() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As Byte()
            Dim Mstr As New MemoryStream()
            Dim Rjndl As Rijndael = Rijndael.Create()
            Rjndl.Key = Key
            Rjndl.IV = IV
            Dim CryptStr As New CryptoStream(Mstr, Rjndl.CreateDecryptor(), CryptoStreamMode.Write)
            CryptStr.Write(CipherData, 0, CipherData.Length)
            CryptStr.Close()
            Return Mstr.ToArray()
        End Function
    End Class

End Class
