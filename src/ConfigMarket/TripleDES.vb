Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class TripleDES

    ' define the triple des provider
    Private m_des As New TripleDESCryptoServiceProvider
    ' define the string handler
    Private m_utf8 As New UTF8Encoding
    ' define the local property arrays
    Private m_key() As Byte
    Private m_iv() As Byte

    Private ReadOnly DefaultKey() As Byte = New Byte() {101, 102, 103, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 115, 116, 117, 118, 119, 120, 121, 122, 123, 124}
    Private ReadOnly DefaultIv() As Byte = New Byte() {8, 7, 6, 5, 4, 3, 2, 1}


    Public Sub New()


        ' initialise the keys
        m_key = DefaultKey
        m_iv = DefaultIv


    End Sub


    Public Sub New(ByVal key As Byte(), ByVal iv As Byte())

        ' initialise the keys
        m_key = key
        m_iv = iv

    End Sub

    ' define the de/encrypt functions


    Public Function Encrypt(ByVal input() As Byte) As Byte()

        Return Transform(input, m_des.CreateEncryptor(m_key, m_iv))

    End Function


    Public Function Decrypt(ByVal input() As Byte) As Byte()

        Return Transform(input, m_des.CreateDecryptor(m_key, m_iv))

    End Function


    Public Function Encrypt(ByVal text As String) As String

        Dim input() As Byte = m_utf8.GetBytes(text)
        Dim output() As Byte = Transform(input, m_des.CreateEncryptor(m_key, m_iv))

        Return Convert.ToBase64String(output)

    End Function

    Public Function EncryptFile(ByVal str As String, ByVal fileName As String) As Boolean
        If Not My.Computer.FileSystem.FileExists(fileName) Then
            IO.File.AppendAllText(fileName, "")
        End If
        Try
            System.IO.File.WriteAllText(fileName, Encrypt(str))
        Catch
            Throw New System.Exception("文件加密时出错。")
        End Try
        Return True
    End Function


    Private Function Transform(ByVal input() As Byte, ByVal CryptoTransform As ICryptoTransform) As Byte()

        ' create the necessary streams
        Dim memStream As MemoryStream = New MemoryStream
        Dim cryptStream As CryptoStream = New CryptoStream(memStream, CryptoTransform, CryptoStreamMode.Write)

        ' transform the bytes as requested
        cryptStream.Write(input, 0, input.Length)
        cryptStream.FlushFinalBlock()

        ' Read the memory stream and convert it back into byte array
        memStream.Position = 0
        Dim result(CType(memStream.Length - 1, System.Int32)) As Byte
        memStream.Read(result, 0, result.Length)

        ' close and release the streams
        memStream.Close()
        cryptStream.Close()

        Return result

    End Function

End Class
