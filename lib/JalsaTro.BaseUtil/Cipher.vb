Imports System.Security.Cryptography

Namespace JalsaTro.BaseUtil
    ''' <summary>
    ''' 鍵文字列による文字列の暗号化 (AES、鍵は PBKDF2 で導出)
    ''' 暗号文は Base64 で salt(16) + IV(16) + 本体
    ''' </summary>
    Public Class Cipher

        ''' <summary>
        ''' Derives a 256-bit AES key from the key string and the salt by PBKDF2 with 1000
        ''' iterations. Encryption and decryption must use the same salt and iteration count, or the
        ''' two keys differ.
        ''' </summary>
        Private Shared Function createAes(ByVal key As String, ByVal salt() As Byte) As Aes
            Dim aes As Aes = Aes.Create()
            Using kdf As New Rfc2898DeriveBytes(key, salt, 1000)
                aes.Key = kdf.GetBytes(32)
            End Using
            Return aes
        End Function

        Public Shared Function EncryptString(ByVal text As String, ByVal key As String) As String
            ' A new random 16-byte salt on each call gives different ciphertext for the same text
            ' and key. The salt is stored in the output so that DecryptString can derive the same
            ' key again.
            Dim salt(15) As Byte
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(salt)
            End Using
            Using aes As Aes = createAes(key, salt)
                ' The IV is also random and is stored after the salt. For example, 5 bytes of
                ' UTF-8 text pad to one 16-byte block, so the output is 16 + 16 + 16 = 48 bytes,
                ' or 64 Base64 characters.
                aes.GenerateIV()
                Dim plain() As Byte = System.Text.Encoding.UTF8.GetBytes(text)
                Dim body() As Byte = aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
                Return Convert.ToBase64String(salt.Concat(aes.IV).Concat(body).ToArray())
            End Using
        End Function

        ''' <summary>
        ''' 鍵が違うときは CryptographicException か、元とは違う文字列になる
        ''' </summary>
        Public Shared Function DecryptString(ByVal text As String, ByVal key As String) As String
            Dim data() As Byte = Convert.FromBase64String(text)
            ' Reads the layout back: bytes 0 to 15 are the salt, bytes 16 to 31 are the IV, and
            ' the ciphertext body starts at offset 32.
            Using aes As Aes = createAes(key, data.Take(16).ToArray())
                aes.IV = data.Skip(16).Take(16).ToArray()
                Dim plain() As Byte = aes.CreateDecryptor().TransformFinalBlock(data, 32, data.Length - 32)
                Return System.Text.Encoding.UTF8.GetString(plain)
            End Using
        End Function
    End Class
End Namespace
