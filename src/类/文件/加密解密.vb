Imports System.IO
Imports System.Security.Cryptography

Namespace 类.文件
''' <summary>
''' Writes a string to a file encrypted with Rijndael and reads it back; the caller supplies the key
''' and IV, and both calls must use the same pair.
''' </summary>
Public Class 加密解密

    ' 在文件中加密一个字符串
    Public Sub EncryptTextToFile(ByVal Data As String, ByVal FileName As String, ByVal Key As Byte(), ByVal IV As Byte())
        Try
            ' 创建新的Rijndael，设置密钥
            ' Rijndael。Create（）创建Rijndael的一个实现
            Dim rmCrypto = Rijndael.Create()
            ' 创建一个Rijndael加密解密器，设置密钥和向量
            Dim encryptor = rmCrypto.CreateEncryptor(Key, IV)
            ' 创建文件或覆盖文件
            Dim fStream = File.Open(FileName, FileMode.Create)
            Dim cStream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
            ' 创建一个Stream写到写对象
            Dim sWriter = New StreamWriter(cStream)
            ' WriteLine appends a line break, so DecryptTextFromFile returns Data followed by
            ' Environment.NewLine.
            Try
                ' 把明文写到流加密
                sWriter.WriteLine(Data)
            Catch e As Exception
                Console.WriteLine("An 错误出现： {0}", e.Message)
                Throw
            Finally
                ' 通过关闭流来关闭文件。
                sWriter.Close()
                ' The writer is closed first so its buffered text reaches the CryptoStream, whose
                ' close writes the padded final block; the later Close calls on already closed
                ' streams do nothing.
                cStream.Close()
                fStream.Close()
            End Try
        Catch eCrypt As CryptographicException
            ' Only CryptographicException and UnauthorizedAccessException are logged and
            ' swallowed; other errors, such as a missing directory, reach the caller.
            Console.WriteLine("一个加密错误出现： {0}", eCrypt.Message)
        Catch eIO As UnauthorizedAccessException
            Console.WriteLine("一个文件错误出现： {0}", eIO.Message)
        End Try
    End Sub

    ' 从文件中解密一个字符串
    Public Function DecryptTextFromFile(ByVal FileName As String, ByVal Key As Byte(), ByVal IV As Byte()) As String
        Try
            ' 创建新的Rijndael，设置密钥
            ' Rijndael。Create（）创建Rijndael的一个实现
            Dim rmCrypto = Rijndael.Create()
            ' 创建Rijndael解密器用秘钥和向量.
            Dim decryptor = rmCrypto.CreateDecryptor(Key, IV)
            ' 打开文件
            Dim fStream = File.Open(FileName, FileMode.Open)
            ' FileMode.Open needs the file to exist; FileNotFoundException is not caught here and
            ' reaches the caller.
            Dim cStream = New CryptoStream(fStream, decryptor, CryptoStreamMode.Read)
            ' 创建一个Stream写到读对象
            Dim sReader = New StreamReader(cStream)
            ' 将解密密文
            Dim line As String = Nothing
            Try
                ' 从流到密文 
                ' 解密
                line = sReader.ReadToEnd()
            Catch e As Exception
                ' Any error while reading, including a bad key found at the padding check, is only
                ' logged, and line stays Nothing.
                Console.WriteLine("An Cerror occurred: {0}", e.Message)
            Finally
                ' 通过关闭流关闭文件。
                sReader.Close()
                cStream.Close()
                fStream.Close()
            End Try
            Return line
        Catch eCrypt As CryptographicException
            Console.WriteLine("一个加密错误出现： {0}", eCrypt.Message)
            ' Both caught cases return Nothing, the same result as a failed read.
            Return Nothing
        Catch eIO As UnauthorizedAccessException
            Console.WriteLine("一个文件错误出现： {0}", eIO.Message)
            Return Nothing
        End Try
    End Function
End Class
End Namespace
