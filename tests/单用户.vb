Imports ELMELIO.系统

' Form1's jobs.
Public Class 单用户
    <Fact>
    Sub 列表()
        新数据(账号("12345", "abc", 状态枚举.隐身), 账号("67890", "pw2", 状态枚举.在线))
        ' 新数据 has loaded QQ信息, so the new form lists both numbers and selects the first on
        ' showing.
        Dim 窗口 As New ELMELIO.Form1
        窗口.Show()
        Assert.Equal({"12345", "67890"}, 窗口.ComboBox_QQ.Items.Cast(Of Object).Select(Function(项) 项.ToString()))
        Assert.Equal(QQ信息(0).password, 窗口.TextBox_MiMa.Text)
        ' The status box shows the enum name: 账号 stored 41, which is 隐身.
        Assert.Equal("隐身", 窗口.ComboBox_ZT.Text)
        窗口.ComboBox_QQ.SelectedIndex = 1
        Assert.Equal(QQ信息(1).password, 窗口.TextBox_MiMa.Text)
        Assert.Equal("在线", 窗口.ComboBox_ZT.Text)
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 登入()
        新数据(账号("67890", "pw2", 状态枚举.在线))
        运行(运行方式.开启_单用户, New 命令值 With {.号码 = 账号("12345", "abc", 状态枚举.隐身)})
        ' The number is not yet in the data file; starting it logs one command line to QQ.log,
        ' with /STAT:41 taken from 隐身.
        Assert.Equal({"/START QQUIN:12345 PWDHASH:kAFQmDzST7DWlj99KOF/cg== /STAT:41"}, 日志行("QQ", 1))
        读取XML()
        ' Starting a single account saves it, and 保存账号 appends an unknown number after the
        ' existing ones.
        Assert.Equal({"67890", "12345"}, QQ信息.Select(Function(号码) 号码.Number))
        Assert.Equal("41", QQ信息(1).isStealth)
    End Sub

    <Fact>
    Sub 没有QQ目录时先问()
        新数据()
        Dim XML操作 As New ELMELIO.类.XML.XML操作
        XML操作.UpdateQQPath(XML文件, "")
        读取XML()
        ' Nothing cancels the folder dialog that 运行 opens for the empty QQ path, so the path stays
        ' empty.
        Dim 剩下 = 答复(New String() {Nothing})
        运行(运行方式.开启_单用户, New 命令值 With {.号码 = 账号("12345", "abc", 状态枚举.隐身)})
        Assert.Empty(剩下)
        Assert.Empty(日志行("QQ", 1))
        ' The account is saved only after the path check, so a cancelled dialog leaves the data
        ' file empty as well.
        Assert.Empty(XML操作.GetAllAccount(XML文件))
        剩下 = 答复("")
        修改QQ路径()
        ' The empty answer accepted the dialog on its first folder, which the next line expects to
        ' be the desktop.
        Assert.Empty(剩下)
        Assert.Equal(ELMELIO.My.Computer.FileSystem.SpecialDirectories.Desktop, XML操作.GetQQPath(XML文件))
    End Sub

    <Fact>
    Sub 生成启动文件()
        新数据()
        Dim 窗口 As New ELMELIO.Form1
        窗口.Show()
        窗口.ComboBox_QQ.Text = "12345"
        窗口.TextBox_MiMa.Text = "abc"
        窗口.ComboBox_ZT.Text = "隐身"
        Dim 文件 = IO.Path.Combine(ELMELIO.My.Computer.FileSystem.SpecialDirectories.Desktop, "12345.bat")
        ' One empty answer accepts the message box that reports the written start file.
        Dim 剩下 = 答复("")
        窗口.Button1.PerformClick()
        Assert.Empty(剩下)
        ' The file holds the quoted QQ.exe path followed by the same arguments a direct start
        ' passes.
        Assert.Equal("""" & IO.Path.Combine(替身目录, "QQ.exe") & """ /START QQUIN:12345 PWDHASH:kAFQmDzST7DWlj99KOF/cg== /STAT:41", IO.File.ReadAllText(文件))
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 删除()
        新数据(账号("12345", "abc", 状态枚举.隐身), 账号("67890", "pw2", 状态枚举.在线))
        Dim 窗口 As New ELMELIO.Form1
        窗口.Show()
        窗口.Button5.PerformClick()
        ' With the first account selected, Button5 leaves only 67890, in both the list and the
        ' data file.
        Assert.Equal({"67890"}, 窗口.ComboBox_QQ.Items.Cast(Of Object).Select(Function(项) 项.ToString()))
        Assert.Equal("67890", New ELMELIO.类.XML.XML操作().GetAllAccount(XML文件).Single().Number)
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 打开网页()
        新数据()
        ' 替身目录 is placed first on PATH so that explorer.exe calls write the opened addresses to
        ' explorer.log.
        Environment.SetEnvironmentVariable("PATH", 替身目录 & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        运行(运行方式.指定网站, New 命令值 With {.指定网站 = 1})
        运行(运行方式.指定网站, New 命令值 With {.指定网站 = 2})
        Dim 窗口 As New ELMELIO.Form1
        窗口.Show()
        窗口.Button8.PerformClick()
        ' The lines are sorted because the three started processes may write in any order.
        Assert.Equal({"https://aq.qq.com/", "https://im.qq.com/pcqq", "https://zc.qq.com/"}, 日志行("explorer", 3).OrderBy(Function(行) 行))
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 设置密码()
        新数据()
        Dim 窗口 As New ELMELIO.Form1
        窗口.Show()
        答复("qwe")
        窗口.Button7.PerformClick()
        ' Button7 with the answer qwe writes the encrypted password file, which only qwe matches.
        Assert.True(开启密码正确("qwe"))
        Assert.False(开启密码正确("x"))
        Dim 剩下 = 答复("qwe")
        读取XML()
        ' Now that the file exists, 读取XML asks for the password; the queued qwe answers it, so the
        ' program goes on instead of ending.
        Assert.Empty(剩下)
        答复("")
        窗口.Button7.PerformClick()
        ' An empty answer deletes the password file.
        Assert.False(IO.File.Exists(开启密码文件))
        窗口.Dispose()
    End Sub
End Class
