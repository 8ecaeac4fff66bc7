' Encrypts a string to Base64 text and back with Rijndael in CBC mode. The key is derived from a
' passphrase and salt with Rfc2898DeriveBytes (PBKDF2). The two methods share no state, so Decrypt
' recovers the text only when it gets the same passphrase, salt, iteration count, IV and key size
' that Encrypt used.
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Namespace Crypt
    Public NotInheritable Class RijndaelSimple

        Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

            ' The IV is the ASCII bytes of initVector. With the default 128-bit block it must come
            ' to 16 bytes, or CreateEncryptor throws.
            Dim initVecBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
            Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
            ' keySize is in bits, so 256 gives 32 key bytes. Rijndael accepts 128, 192 or 256.
            Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
            Using symmetricKey As New RijndaelManaged()
                With symmetricKey
                    .Mode = CipherMode.CBC
                End With
                Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVecBytes)
                Using memStream As New MemoryStream()
                    Dim cryptoStream As New CryptoStream(memStream, encryptor, CryptoStreamMode.Write)
                    cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
                    ' FlushFinalBlock writes the padded last block, so reading memStream before
                    ' this call would drop the tail of the ciphertext.
                    cryptoStream.FlushFinalBlock()
                    Dim cipherTextBytes As Byte() = memStream.ToArray()
                    cryptoStream.Close()
                    Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)
                    Return cipherText
                End Using
            End Using
        End Function

        Public Shared Function Decrypt(cipherText As String, passPhrase As String, ByVal saltValue As String, passwordIterations As Integer, initVector As String, ByVal keySize As Integer) As String
            Dim cipherTextBytes As Byte()
            Dim initVecBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            Try
                cipherTextBytes = Convert.FromBase64String(cipherText)
            Catch ex As Exception
                ' Input that isn't valid Base64 is returned unchanged, so plain stored values pass
                ' through.
                Return cipherText
            End Try

            Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
            Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
            Using symmetricKey As New RijndaelManaged()
                With symmetricKey
                    .Mode = CipherMode.CBC
                End With

                Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVecBytes)

                Using memStream As New MemoryStream(cipherTextBytes)
                    Dim cryptoStream As New CryptoStream(memStream, decryptor, CryptoStreamMode.Read)

                    Dim bytesRead As Integer
                    ' VB array bounds are inclusive, so the buffer holds cipherTextBytes.Length +
                    ' 1 bytes. Padded plaintext is never longer than its ciphertext.
                    Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}
                    Try
                        bytesRead = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
                        cryptoStream.Close()
                    Catch
                        ' A wrong key, wrong IV or bad padding makes Read throw, and bytesRead 0
                        ' then yields an empty string.
                        bytesRead = 0
                    End Try

                    memStream.Close()
                    Dim plainText As String
                    Try
                        plainText = Encoding.UTF8.GetString(plainTextBytes, 0, bytesRead)
                    Catch
                        ' If the decrypted bytes can't be decoded as UTF-8, the caller gets the
                        ' ciphertext back instead.
                        plainText = cipherText
                    End Try
                    Return plainText
                End Using
            End Using
        End Function

    End Class
End Namespace
