Option Strict On
Option Explicit On

''' <summary>
''' Encoding and Decoding Base64 to/from String/Byte formats
''' </summary>
''' <remarks></remarks>
Module StringCipher

    ''' <summary>
    ''' Rebuilt from the first 8 characters of Encoding_Key on every Encrypt or Decrypt call before
    ''' use, so it holds whatever the latest call derived.
    ''' </summary>
    Private byteKey() As Byte = {}
    ''' <summary>
    ''' A fixed 8-byte IV, matching DES's 8-byte block, shared by both directions so Decrypt can
    ''' reverse Encrypt's output.
    ''' </summary>
    Private IVBytes() As Byte = {&H12, &H34, &H56, &H78, &H70, &HAB, &HCD, &HAF}
    ' /// <summary>
    ' /// Decrypt String following a Base64 encoding
    ' /// </summary>
    ' /// <param name="Value">String to be Decrypted</param>
    ' /// <returns>Decrypted String</returns>
    Public Function Decrypt(ByVal Value As String) As String
        Try
            Dim cs As Security.Cryptography.CryptoStream
            Dim Des As Security.Cryptography.DESCryptoServiceProvider
            Dim buffer(Value.Length) As Byte
            byteKey = Text.Encoding.UTF8.GetBytes(Left(Encoding_Key(), 8))
            Des = New Security.Cryptography.DESCryptoServiceProvider()
            ' Replaces the array sized above. Malformed Base64 throws here and ends in the
            ' empty-string return.
            buffer = Convert.FromBase64String(Value)
            Dim ms As New IO.MemoryStream()
            cs = New Security.Cryptography.CryptoStream(ms, Des.CreateDecryptor(byteKey, IVBytes), Security.Cryptography.CryptoStreamMode.Write)

            cs.Write(buffer, 0, buffer.Length)
            ' Completes the final block and checks its padding. A wrong key or corrupted data
            ' fails here rather than producing partial text.
            cs.FlushFinalBlock()

            Return Text.Encoding.UTF8.GetString(ms.ToArray)

        Catch ex As Exception
            ' Every failure, including a Nothing input, returns String.Empty, so callers cannot
            ' tell an error from an empty plaintext.
            Return String.Empty
        End Try

    End Function

    ' /// <summary>
    ' /// Encrypt String following Base64 Encoding
    ' /// </summary>
    ' /// <param name="Value">String to be encrypted</param>
    ' /// <returns>Encrypted String</returns>
    Public Function Encrypt(ByVal value As String) As String
        Try
            byteKey = Text.Encoding.UTF8.GetBytes(Left(Encoding_Key(), 8))

            Dim cs As Security.Cryptography.CryptoStream
            Dim des As New Security.Cryptography.DESCryptoServiceProvider()
            Dim blob() As Byte = Text.Encoding.UTF8.GetBytes(value)
            Dim ms As New IO.MemoryStream()

            ' Encrypts the UTF-8 bytes of the input using the same key derivation and IV as
            ' Decrypt.
            cs = New Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(byteKey, IVBytes), Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(blob, 0, blob.Length)
            cs.FlushFinalBlock()

            ' Base64 turns the cipher bytes into text that Decrypt's FromBase64String accepts.
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

End Module
