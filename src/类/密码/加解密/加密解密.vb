Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Namespace 类.密码.加解密
''' <summary>
''' Encrypts text with DES into an uppercase hex string, and Decrypt reverses it. Both sides turn
''' text into bytes with Encoding.Default and use the key bytes as the IV as well.
''' </summary>
Public Class 加密解密
    Public Function Encrypt(ByVal pToEncrypt As String, ByVal sKey As String) As String
        '把密钥转换成字节数组
        Dim DESkey() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
        '声明字符转换器
        Dim DES As New DESCryptoServiceProvider
        '把需要处理的字符串转换成字节数组
        Dim inputByteArray() As Byte = Encoding.Default.GetBytes(pToEncrypt)
        'DES的KEY
        DES.Key = DESkey
        'DES的IV
        DES.IV = DESkey
        '声明内存流
        Dim ms As New System.IO.MemoryStream
        '声明加密流
        Dim cs As New CryptoStream(ms, DES.CreateEncryptor(), CryptoStreamMode.Write)
        '开始转换
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        ' FlushFinalBlock pads the last block, so with the default CBC mode and PKCS7 padding, 5
        ' input bytes become 8 and yield 16 hex digits.
        cs.FlushFinalBlock()

        Dim ret As New StringBuilder()
        Dim b As Byte
        For Each b In ms.ToArray()
            ret.AppendFormat("{0:X2}", b)
        Next

        '返回结果
        Return ret.ToString()
    End Function
    Public Function Decrypt(ByVal pToDecrypt As String, ByVal sKey As String) As String
        '声明字符转换器
        Dim DES As New DESCryptoServiceProvider

        '把字符串放入byte数组
        Dim len As Integer
        ' Two hex digits make one byte: a 16-digit string gives len 7 and thus an array of 8
        ' bytes, since VB array bounds are inclusive.
        len = CInt(pToDecrypt.Length / 2 - 1)
        Dim inputByteArray(len) As Byte
        Dim x, i As Integer
        For x = 0 To len
            i = Convert.ToInt32(pToDecrypt.Substring(x * 2, 2), 16)
            inputByteArray(x) = CType(i, Byte)
        Next
        '建立密钥
        DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
        '建立偏移量
        DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)

        '建立输出流
        Dim ms As New System.IO.MemoryStream()
        '建立加密流
        Dim cs As New CryptoStream(ms, DES.CreateDecryptor(), CryptoStreamMode.Write)
        '开始解密
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        ' A wrong key or altered input is reported here as a CryptographicException when the
        ' padding does not check out.
        cs.FlushFinalBlock()

        '返回结果
        Return System.Text.Encoding.Default.GetString(ms.ToArray())
    End Function
End Class
End Namespace
