Imports System.Security.Cryptography
Imports System.IO
Imports System.Text


''' <summary>
''' 字符串加密互相转换算法
''' </summary>
Public Class StringEncrypt
    Enum AESCryptographicAction
        Encrypt
        Decrypt
    End Enum


    Shared textEncoding As New UTF8Encoding
    Shared AESAlg As New AesManaged
    Shared HashAlg As HashAlgorithm = New SHA256Managed()


    ''' <summary>
    ''' DES加密
    ''' </summary>
    Public Shared Function EncryptDES(ByVal pToEncrypt As String, ByVal sKey As String) As String
        Dim b As Byte
        Dim cs As CryptoStream
        Dim mstream As IO.MemoryStream
        Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        Dim inputByteArray As Byte()

        inputByteArray = Encoding.ASCII.GetBytes(pToEncrypt)
        ' DES needs an 8-byte key, so sKey must be 8 ASCII characters or setting Key throws; the
        ' same bytes also serve as the IV, and DecryptDES must receive the same sKey to reverse
        ' the result.
        des.Key = Encoding.ASCII.GetBytes(sKey)
        des.IV = Encoding.ASCII.GetBytes(sKey)

        mstream = New IO.MemoryStream()
        cs = New CryptoStream(CType(mstream, Stream), des.CreateEncryptor(), CryptoStreamMode.Write)

        cs.Write(inputByteArray, 0, inputByteArray.Length)
        ' FlushFinalBlock pads and writes the last block; without it the final partial block would
        ' never reach mstream and the ciphertext would be cut short.
        cs.FlushFinalBlock()

        Dim ret As New StringBuilder()

        ' Each ciphertext byte becomes two uppercase hex digits, so a 5-character input padded to
        ' one 8-byte block yields 16 characters.
        For Each b In mstream.ToArray()
            ret.AppendFormat("{0:X2}", b)
        Next
        Return ret.ToString()

    End Function

    ''' <summary>
    ''' DES解密
    ''' </summary>
    Public Shared Function DecryptDES(ByVal pToDecrypt As String, ByVal sKey As String) As String
        Dim cs As CryptoStream
        Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        Dim x As Integer
        ' y is the last byte index: 16 hex characters give 16 / 2 - 1 = 7, an array of 8 bytes,
        ' which matches the pairs EncryptDES writes.
        Dim y As Integer = pToDecrypt.Length / 2 - 1
        Dim inputByteArray(y) As Byte

        For x = 0 To y
            ' Each two-character slice is parsed as base-16, so "3F" becomes 63.
            Dim i As Integer = Convert.ToInt32(pToDecrypt.Substring(x * 2, 2), 16)
            inputByteArray(x) = CType(i, Byte)
        Next

        ' Key and IV are built exactly as in EncryptDES; any other sKey produces different bytes,
        ' and decryption then fails or returns garbage.
        des.Key = Encoding.ASCII.GetBytes(sKey)
        des.IV = Encoding.ASCII.GetBytes(sKey)
        Dim ms As New System.IO.MemoryStream()
        cs = New CryptoStream(ms, des.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()

        Dim outputByteArray As Byte() = ms.ToArray()
        ' The plaintext is decoded as ASCII, matching the encoding EncryptDES used on the input.
        Return Encoding.ASCII.GetString(outputByteArray, 0, outputByteArray.Length)
    End Function


    ''' <summary>
    ''' 获取指定长度的MD5字符串.(默认16)
    ''' </summary>
    ''' <param name="strEncrypt">要加密的字符串</param>
    Public Shared Function MD5(ByVal strEncrypt As String, Optional ByVal Code As Short = 16) As String
        ' Hashes the ASCII bytes of the text into a 16-byte MD5 digest and renders it as hex; the
        ' result is always uppercase, despite the per-byte ToLower.
        Dim byteSource() As Byte
        Dim byteResult() As Byte
        Dim i As Integer
        Dim strResult As String
        byteSource = New System.Text.ASCIIEncoding().GetBytes(strEncrypt)
        byteResult = CType(CryptoConfig.CreateFromName("MD5"), HashAlgorithm).ComputeHash(byteSource)
        '哈希算法根据字符生成字节
        strResult = ""
        '声明加密后的字符串
        Select Case Code
            ' Bytes 4 to 11 are the middle 8 bytes of the digest, giving 16 characters equal to
            ' characters 8 to 23 of the 32-character form.
            Case 16
                For i = 4 To 11
                    ' Hex drops the leading zero, so PadLeft keeps every byte at two characters:
                    ' 10 gives "A", padded to "0A".
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
            Case 32
                For i = 0 To 15
                    '逐位转化为16进制字符
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
            ' Any Code other than 16 falls back to the full 32-character digest.
            Case Else
                For i = 0 To 15
                    '逐位转化为16进制字符
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
        End Select
        Return strResult.ToUpper
    End Function

    ''' <summary>
    ''' Same selection as the string overload, but hashes the given bytes directly; GetSHA1 relies
    ''' on this overload.
    ''' </summary>
    Public Shared Function MD5(ByVal byEncrypt() As Byte, Optional ByVal Code As Short = 16) As String
        Dim byteSource() As Byte
        Dim byteResult() As Byte
        Dim i As Integer
        Dim strResult As String
        byteSource = byEncrypt

        byteResult = CType(CryptoConfig.CreateFromName("MD5"), HashAlgorithm).ComputeHash(byteSource)
        '哈希算法根据字符生成字节
        strResult = ""
        '声明加密后的字符串
        Select Case Code
            Case 16
                For i = 4 To 11
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
            Case 32
                For i = 0 To 15
                    '逐位转化为16进制字符
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
            Case Else
                For i = 0 To 15
                    '逐位转化为16进制字符
                    strResult = strResult & Hex(byteResult(i)).PadLeft(2, "0").ToLower
                Next
        End Select
        Return strResult.ToUpper
    End Function

    Public Shared Function GetMachineID(ByVal strEncrypt As String) As String

        Dim byteSource() As Byte
        Dim byteResult() As Byte
        Dim i As Integer

        byteSource = New System.Text.ASCIIEncoding().GetBytes(strEncrypt)
        ' The MD5 digest of the ASCII text is the source; only bytes 4 to 11 are used below.
        byteResult = CType(CryptoConfig.CreateFromName("MD5"), HashAlgorithm).ComputeHash(byteSource)

        Dim sBuilder As New StringBuilder
        Dim strResult As String = ""
        For i = 4 To 11
            ' Each byte is written in decimal, taking 1 to 3 digits, so the builder holds 8 to 24
            ' digits.
            sBuilder.Append(byteResult(i).ToString("d"))
        Next
        ' Short results are left-padded with zeros to 24: if all eight bytes were 5, "55555555"
        ' gains sixteen leading zeros. Eight bytes give at most 24 digits, so the Else branch
        ' keeps the whole string.
        If sBuilder.Length < 24 Then
            strResult = sBuilder.ToString.PadLeft(24, "0")
        Else
            strResult = sBuilder.ToString.Substring(0, 24)
        End If

        Return strResult


    End Function

    Public Shared Function GetSHA1(ByVal strString As String) As String
        Dim hash As Byte()

        Dim converted As String = strString


        ' The text is encoded as UTF-16 before hashing, so the digest differs from one taken over
        ' ASCII bytes.
        Dim lEncode As New System.Text.UnicodeEncoding
        Dim str As String = ""
        Try
            Dim byteSource As [Byte]() = lEncode.GetBytes(converted)
            Dim sha1 As New System.Security.Cryptography.SHA1Managed()
            hash = sha1.ComputeHash(byteSource)

            ' The 20-byte SHA-1 hash is passed to MD5 with its default Code of 16, so the returned
            ' value is 16 uppercase hex characters of an MD5 taken over the SHA-1 bytes.
            str = MD5(hash)
        Catch ex As Exception
            ' The rethrow keeps the original message and attaches the caught exception as
            ' InnerException.
            Throw New Exception(ex.Message, ex)
        End Try

        Return str
    End Function
End Class
