Imports System.Security.Cryptography

''' <summary>
''' Encrypts one text record with AES under a key derived from a passphrase. The result is Base64
''' (salt, IV, then cipher text), so each record stays on one line of its file.
''' </summary>
Public Class Crypto
    ''' <summary>
    ''' Decrypt reads the first SaltSize bytes back as the salt, so both methods depend on this one
    ''' value.
    ''' </summary>
    Private Const SaltSize As Integer = 16

    ''' <summary>
    ''' For example, a 5-byte text gives 16 salt, 16 IV and 16 cipher bytes, since the default
    ''' padding fills one block: 48 bytes, or 64 Base64 characters.
    ''' </summary>
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passphrase As String) As String
        Dim salt(SaltSize - 1) As Byte
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(salt)
        End Using
        Using aes As Aes = CreateAes(passphrase, salt)
            ' A new salt and IV on each call make the same text and passphrase encrypt differently
            ' each time.
            aes.GenerateIV()
            Dim data As Byte() = Text.Encoding.UTF8.GetBytes(plainText)
            Using enc As ICryptoTransform = aes.CreateEncryptor()
                Dim cipher As Byte() = enc.TransformFinalBlock(data, 0, data.Length)
                Return Convert.ToBase64String(salt.Concat(aes.IV).Concat(cipher).ToArray())
            End Using
        End Using
    End Function

    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passphrase As String) As String
        Dim all As Byte() = Convert.FromBase64String(cipherText)
        Using aes As Aes = CreateAes(passphrase, all.Take(SaltSize).ToArray())
            ' The IV is the 16 bytes after the salt, so cipher text starts at offset 32.
            aes.IV = all.Skip(SaltSize).Take(16).ToArray()
            Using dec As ICryptoTransform = aes.CreateDecryptor()
                ' A wrong passphrase usually fails the padding check and throws instead of
                ' returning text.
                Dim plain As Byte() = dec.TransformFinalBlock(all, SaltSize + 16, all.Length - SaltSize - 16)
                Return Text.Encoding.UTF8.GetString(plain)
            End Using
        End Using
    End Function

    Private Shared Function CreateAes(ByVal passphrase As String, ByVal salt As Byte()) As Aes
        Dim aes As Aes = Aes.Create()
        ' PBKDF2 with 10000 iterations; GetBytes(32) yields a 256-bit key tied to this salt.
        Using kdf As New Rfc2898DeriveBytes(passphrase, salt, 10000)
            aes.Key = kdf.GetBytes(32)
        End Using
        Return aes
    End Function
End Class
