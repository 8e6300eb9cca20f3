Option Strict On
Option Explicit On 

Imports System.Security.Cryptography
Imports System.IO
Imports System.Text


''' <summary>
''' Wraps TripleDESCryptoServiceProvider with a key and IV held in fields, so text encrypted by one
''' instance decrypts in any other.
''' </summary>
Public Class TripleDES
    Public Sub New()
    End Sub

    ''' <summary>
    ''' These 24 bytes select three-key TripleDES, since the provider accepts only 16- or 24-byte
    ''' keys.
    ''' </summary>
    Private key() As Byte = _
        New Byte() { _
            &H1, &H2, &H3, &H4, &H5, &H6, _
            &H7, &H8, &H9, &HA, &HB, &HC, _
            &HD, &HE, &HF, &H10, &H11, &H12, _
            &H13, &H14, &H15, &H16, &H17, &H18}

    ''' <summary>
    ''' The IV must be 8 bytes, which is the TripleDES block size.
    ''' </summary>
    Private iv() As Byte = _
         New Byte() {&H41, &H6E, &H44, &H1A, &H45, &HB2, &HC8, &HDB}

    ''' <summary>
    ''' The text is UTF-8 encoded and pushed through a write-mode CryptoStream into a MemoryStream,
    ''' and the ciphertext is then copied out.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String) As Byte()

        Dim des As TripleDESCryptoServiceProvider
        Dim desEncrypt As ICryptoTransform
        Dim inputInBytes() As Byte
        Dim encryptedInBytes() As Byte
        Dim memStream As IO.MemoryStream
        Dim cryptStream As CryptoStream
        Dim textConverter As New UTF8Encoding()


        inputInBytes = textConverter.GetBytes(plainText)

        des = New TripleDESCryptoServiceProvider
        desEncrypt = des.CreateEncryptor(key, iv)
        memStream = New IO.MemoryStream
        cryptStream = New CryptoStream(memStream, desEncrypt, CryptoStreamMode.Write)
        cryptStream.Write(inputInBytes, 0, inputInBytes.Length)
        ' This pads and emits the final block, which would otherwise be missing. With the default
        ' PKCS7 padding, 17 input bytes give 24 output bytes.
        cryptStream.FlushFinalBlock()
        ' Rewinds the stream so the Read starts at the first ciphertext byte.
        memStream.Position = 0
        ReDim encryptedInBytes(CInt(memStream.Length) - 1)
        memStream.Read(encryptedInBytes, 0, CInt(memStream.Length))
        cryptStream.Close()

        Return encryptedInBytes

    End Function


    ''' <summary>
    ''' Mirrors Encrypt, using a decryptor with the same key and IV and then decoding the output
    ''' bytes as UTF-8.
    ''' </summary>
    Public Function Decrypt(ByVal inputInBytes() As Byte) As String

        Dim des As TripleDESCryptoServiceProvider
        Dim desDecrypt As ICryptoTransform
        Dim memStream As IO.MemoryStream
        Dim cryptStream As CryptoStream
        Dim textConverter As New UTF8Encoding()
        Dim outputInBytes() As Byte

        Dim stringOutput As UTF8Encoding

        des = New TripleDESCryptoServiceProvider
        desDecrypt = des.CreateDecryptor(key, iv)
        memStream = New IO.MemoryStream
        cryptStream = New CryptoStream(memStream, desDecrypt, CryptoStreamMode.Write)
        cryptStream.Write(inputInBytes, 0, inputInBytes.Length)
        cryptStream.FlushFinalBlock()
        memStream.Position = 0
        ReDim outputInBytes(CInt(memStream.Length) - 1)
        memStream.Read(outputInBytes, 0, CInt(memStream.Length))
        cryptStream.Close()
        stringOutput = New UTF8Encoding
        Return stringOutput.GetString(outputInBytes)

    End Function

End Class
