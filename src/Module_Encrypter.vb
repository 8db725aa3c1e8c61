Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module Module_Encrypter

    ''' <summary>
    ''' Key and IV are cut or padded with "=" to 32 and 16 characters, so "abc" gets 29 "=" added.
    ''' The Key and IV setters throw unless these give 32 and 16 bytes, so each character must be
    ''' one byte in Encoding.Default.
    ''' </summary>
    Function encryptStringToBytes_AES(ByVal plainText As String, ByVal my_Key As String, ByVal my_IV As String) As Byte()

        ' Key: 256 bit - IV: 128 bit
        Dim KeyBytes() As Byte = System.Text.Encoding.Default.GetBytes(Left(my_Key & StrDup(32, "="), 32))
        Dim IVBytes() As Byte = System.Text.Encoding.Default.GetBytes(Left(my_IV & StrDup(16, "="), 16))

        ' Check arguments.
        If plainText Is Nothing OrElse plainText.Length <= 0 Then
            ' Empty text is refused just like Nothing.
            Throw New ArgumentNullException("plainText")
        End If
        If KeyBytes Is Nothing OrElse KeyBytes.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IVBytes Is Nothing OrElse IVBytes.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        Dim rijAlg As RijndaelManaged = Nothing
        Dim msEncrypt As MemoryStream = Nothing

        Try
            ' Create a RijndaelManaged object with the specified key and IV.
            rijAlg = New RijndaelManaged
            rijAlg.Key = KeyBytes
            rijAlg.IV = IVBytes

            ' Create an encryptor to perform the stream transform.
            Dim encryptor As ICryptoTransform = rijAlg.CreateEncryptor(rijAlg.Key, rijAlg.IV)

            ' Create the streams used for encryption.
            msEncrypt = New MemoryStream()

            ' Disposing the CryptoStream writes the final padded block. The writer is closed first
            ' so its buffered text reaches the stream.
            Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                Using swEncrypt As New StreamWriter(csEncrypt)
                    swEncrypt.Write(plainText)
                End Using
            End Using

        Finally

            If Not rijAlg Is Nothing Then
                rijAlg.Clear()
            End If

        End Try

        ' ToArray still works after the CryptoStream has closed msEncrypt.
        Return msEncrypt.ToArray()

    End Function

    Function decryptStringFromBytes_AES(ByVal cipherText() As Byte, ByVal my_Key As String, ByVal my_IV As String) As String

        ' Key: 256 bit - IV: 128 bit
        Dim KeyBytes() As Byte = System.Text.Encoding.Default.GetBytes(Left(my_Key & StrDup(32, "="), 32))
        Dim IVBytes() As Byte = System.Text.Encoding.Default.GetBytes(Left(my_IV & StrDup(16, "="), 16))

        ' Check arguments.
        If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
            ' Nothing or an empty array throws here instead of returning "".
            Throw New ArgumentNullException("cipherText")
        End If
        If KeyBytes Is Nothing OrElse KeyBytes.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IVBytes Is Nothing OrElse IVBytes.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        ' Declare the RijndaelManaged object used to decrypt the AES algorithm.
        Dim rijAlg As RijndaelManaged = Nothing
        Dim plaintext As String = Nothing

        Try
            ' Create a RijndaelManaged object with the specified key and IV.
            rijAlg = New RijndaelManaged
            rijAlg.Key = KeyBytes
            rijAlg.IV = IVBytes

            ' Create a decrytor to perform the stream transform.
            Dim decryptor As ICryptoTransform = rijAlg.CreateDecryptor(rijAlg.Key, rijAlg.IV)

            Using msDecrypt As New MemoryStream(cipherText)
                Using csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
                    Using srDecrypt As New StreamReader(csDecrypt)

                        ' Read the decrypted bytes from the decrypting stream and place them in a string.
                        plaintext = srDecrypt.ReadToEnd()

                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' A wrong key or IV, or damaged bytes, usually fails the padding check here. Callers
            ' then get "" instead of an exception, and encryption never produces empty text.
            plaintext = "" '<--if private Key is NOT correct
        Finally

            If Not rijAlg Is Nothing Then
                rijAlg.Clear()
            End If

        End Try

        Return plaintext

    End Function

End Module
