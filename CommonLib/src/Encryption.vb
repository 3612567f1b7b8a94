Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Imports System.Management
Public Class Encryption

    ''' <summary>
    ''' Only the first 8 characters of this shared key are used; DES needs an 8-byte key, so
    ''' characters that take more than one byte in UTF-8 make key creation throw inside the Try.
    ''' </summary>
    Private Shared _strEncryptionKey As String = "<ENCRYPTION_KEY>"

    Public Shared Function EncryptString(ByVal strtext As String) As String
        ' Both public wrappers pass the same key, so DecryptString(EncryptString(s)) gives back s.
        Return Encrypt(strtext, _strEncryptionKey)
    End Function

    Public Shared Function DecryptString(ByVal strtext As String) As String
        Return Decrypt(strtext, _strEncryptionKey)
    End Function


    ''' <summary>
    ''' Encodes the text as UTF-8, runs it through a DES encryptor with the fixed IV and returns
    ''' Base64; on any exception the exception's message text is returned in place of the result.
    ''' </summary>
    Private Shared Function Encrypt(ByVal strText As String, ByVal strEncryptionKey As String) As String

        Dim byKey() As Byte = {}

        ' Must match the IV in Decrypt byte for byte; with a fixed key and IV the same plaintext
        ' always yields the same Base64 string.
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(strEncryptionKey, 8))

            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)

            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' Pads and writes the final block; a 5-byte input becomes one 8-byte block, which is
            ' 12 Base64 characters.
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return (ex.Message)
        End Try
    End Function

    Private Shared Function Decrypt(ByVal strText As String, ByVal strDecryptionKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        ' This buffer is replaced by the FromBase64String result below.
        Dim inputByteArray() As Byte = New Byte(strText.Length) {}

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(strDecryptionKey, 8))

            Dim des As New DESCryptoServiceProvider()

            ' Text that is not valid Base64 throws a FormatException here, which is caught and its
            ' message returned.
            inputByteArray = Convert.FromBase64String(strText)

            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)

            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' A wrong key or altered data usually fails the padding check here and throws.
            cs.FlushFinalBlock()

            Dim encoding__1 As System.Text.Encoding = System.Text.Encoding.UTF8

            Return encoding__1.GetString(ms.ToArray())
        Catch ex As Exception
            Return (ex.Message)
        End Try
    End Function

    Public Shared Function GetProcessorId() As String

        Dim mo As ManagementObject
        Dim strRetVal As String = String.Empty

        Dim mc As New System.Management.SelectQuery("Win32_processor")
        Dim mos As New ManagementObjectSearcher(mc)

        ' If several processors are returned, the value from the last one is kept.
        For Each mo In mos.Get()
            strRetVal = ConvStr(mo.Item("processorId"), "")
        Next

        Return strRetVal

    End Function

    ''' <summary>
    ''' Returns the processor ID from GetProcessorId unchanged.
    ''' </summary>
    Public Shared Function GetHardwareID() As String
        Dim strRetVal As String = ""
        strRetVal = GetProcessorId()
        Return strRetVal
    End Function

    Public Shared Function GetSHA256Hash(strText As String, Optional oEncoding As Encoding = Nothing) As String

        ' With no encoding given, UTF-7 is used, so the hash can differ from a UTF-8 hash of the
        ' same text for characters such as '+'.
        If oEncoding Is Nothing Then oEncoding = Encoding.UTF7

        Dim bytTextA As Byte() = oEncoding.GetBytes(strText)

        Dim sha As SHA256Managed = New SHA256Managed()

        Dim strRetVal As String = ""

        Dim bcTemp As Byte() = sha.ComputeHash(bytTextA)

        For Each bj As Byte In bcTemp
            ' Each byte becomes two lowercase hex digits, so the result is always 64 characters.
            strRetVal &= String.Format("{0:x2}", bj)
        Next

        Return strRetVal

    End Function

End Class
