' 系统: the program's shared state and the jobs that Form1, Form2 and 关于 call.
Module 系统
    Public 多用户登入 As Boolean
    Public QQ信息 As New List(Of 类.XML.QQAccount)

    ' The login status; the value is the QQ client's /STAT: code. The last member is the default.
    Enum 状态枚举
        在线 = 40
        隐身 = 41
    End Enum

    Structure 命令值
        Dim 号码 As 类.XML.QQAccount
        Dim 指定网站 As Integer
    End Structure

    Enum 运行方式
        开启_单用户
        创建快捷方式_单用户
        开启_多用户
        创建快捷方式_多用户
        指定网站
        删除用户
    End Enum

    Private Const 密码密钥 As String = "xgyyigpy"
    ' Key and IV of the start password file (类.文件.加密解密, Rijndael).
    Private Const 开启密码Key As String = "ELMELIO-Start-Password-Key-0032!"
    Private Const 开启密码IV As String = "ELMELIO-Start-IV"

    Private ReadOnly XML操作 As New 类.XML.XML操作
    Private ReadOnly 文件加密 As New 类.文件.加密解密
    Private QQ路径 As String = ""

    ' The data file, beside the program.
    ReadOnly Property XML文件 As String
        Get
            Return IO.Path.Combine(My.Application.Info.DirectoryPath, "Account.xml")
        End Get
    End Property

    ' The start password, encrypted, beside the data file; while it exists the program asks for it.
    ReadOnly Property 开启密码文件 As String
        Get
            Return IO.Path.Combine(My.Application.Info.DirectoryPath, "Password.dat")
        End Get
    End Property

    Sub 读取XML()
        XML操作.CreateXmlFile(XML文件)
        If IO.File.Exists(开启密码文件) AndAlso Not 开启密码正确(InputBox("请输入开启密码", My.Application.Info.ProductName)) Then
            MsgBox("密码错误", MsgBoxStyle.Critical)
            End
        End If
        QQ信息 = XML操作.GetAllAccount(XML文件)
        多用户登入 = XML操作.GetQidong(XML文件)
        QQ路径 = XML操作.GetQQPath(XML文件)
    End Sub

    Function 开启密码正确(答案 As String) As Boolean
        Dim 密码 = 文件加密.DecryptTextFromFile(开启密码文件, Text.Encoding.ASCII.GetBytes(开启密码Key), Text.Encoding.ASCII.GetBytes(开启密码IV))
        ' WriteLine kept a line end after the password.
        Return 密码 IsNot Nothing AndAlso 密码.TrimEnd(ControlChars.Cr, ControlChars.Lf) = 答案
    End Function

    Sub 退出()
        XML操作.UpdateQidong(XML文件, 多用户登入.ToString())
        End
    End Sub

    Function 密码加密解密(文本 As String, 加密 As Boolean, 密钥 As String) As String
        Dim 加解密 As New 类.密码.加解密.加密解密
        If 加密 Then Return 加解密.Encrypt(文本, 密钥)
        Return 加解密.Decrypt(文本, 密钥)
    End Function

    Sub 运行(方式 As 运行方式, 值 As 命令值)
        Select Case 方式
            Case 运行方式.指定网站
                If 值.指定网站 = 1 Then 打开网页("https://zc.qq.com/")
                If 值.指定网站 = 2 Then 打开网页("https://aq.qq.com/")
            Case 运行方式.删除用户
                XML操作.DeleteAccount(XML文件, New List(Of 类.XML.QQAccount) From {值.号码})
                QQ信息 = XML操作.GetAllAccount(XML文件)
            Case Else
                If QQ路径 = "" Then 修改QQ路径()
                If QQ路径 = "" Then Exit Sub
                Dim 单用户 = 方式 = 运行方式.开启_单用户 OrElse 方式 = 运行方式.创建快捷方式_单用户
                If 单用户 Then
                    值.号码.lastLoginTime = Now.ToString()
                    保存账号(值.号码)
                End If
                Dim 号码们 = If(单用户, New List(Of 类.XML.QQAccount) From {值.号码}, QQ信息.FindAll(Function(号码) 号码.liebiao))
                Dim 程序 = IO.Path.Combine(QQ路径, "QQ.exe")
                For Each 号码 In 号码们
                    Dim 参数 = "/START QQUIN:" & 号码.Number & " PWDHASH:" & XML操作.HashBase64(密码加密解密(号码.password, False, 密码密钥)) & " /STAT:" & 号码.isStealth
                    If 方式 = 运行方式.开启_单用户 OrElse 方式 = 运行方式.开启_多用户 Then
                        Process.Start(程序, 参数)
                    Else
                        Dim 文件 = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, 号码.Number & ".bat")
                        IO.File.WriteAllText(文件, """" & 程序 & """ " & 参数)
                        MsgBox("启动文件已生成：" & 文件)
                    End If
                Next
        End Select
    End Sub

    ' Saves 号码 in the data file: a new number is added, a known one replaced in its place.
    Sub 保存账号(号码 As 类.XML.QQAccount)
        Dim i = QQ信息.FindIndex(Function(已存) 已存.Number = 号码.Number)
        If i < 0 Then QQ信息.Add(号码) Else QQ信息(i) = 号码
        XML操作.DeleteAllAccount(XML文件)
        QQ信息.ForEach(Sub(已存) XML操作.AddAccount(XML文件, 已存))
    End Sub

    Sub 修改QQ路径()
        Using 对话框 As New FolderBrowserDialog With {.Description = "请选择QQ.exe所在的目录", .SelectedPath = QQ路径}
            If 对话框.ShowDialog() = DialogResult.OK Then
                QQ路径 = 对话框.SelectedPath
                XML操作.UpdateQQPath(XML文件, QQ路径)
            End If
        End Using
    End Sub

    ' An empty answer removes the start password.
    Sub 设置开启密码()
        Dim 密码 = InputBox("请输入开启密码（留空为不设密码）", My.Application.Info.ProductName)
        If 密码 = "" Then
            IO.File.Delete(开启密码文件)
        Else
            文件加密.EncryptTextToFile(密码, 开启密码文件, Text.Encoding.ASCII.GetBytes(开启密码Key), Text.Encoding.ASCII.GetBytes(开启密码IV))
        End If
    End Sub

    Sub 升级软件()
        打开网页("https://im.qq.com/pcqq")
    End Sub

    ' Windows opens the page in the default browser.
    Private Sub 打开网页(地址 As String)
        Process.Start("explorer.exe", 地址)
    End Sub
End Module
