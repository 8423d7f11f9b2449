Imports ELMELIO.系统

' Form2's jobs and the switch between the two windows.
Public Class 多用户
    <Fact>
    Sub 登入勾选的账号()
        新数据(账号("12345", "abc", 状态枚举.隐身, True), 账号("67890", "pw2", 状态枚举.在线), 账号("11111", "p3", 状态枚举.在线))
        Dim 窗口 = ELMELIO.My.Forms.Form2
        窗口.Show()
        ' Only the account saved with liebiao True starts checked.
        Assert.Equal({True, False, False}, Enumerable.Range(0, 3).Select(Function(i) 窗口.CheckedListBox1.GetItemChecked(i)))
        窗口.CheckedListBox1.SetItemChecked(2, True)
        ' Checking an item writes the flag to the data file at once, through ItemCheck and 保存账号.
        Assert.Equal({True, False, True}, New ELMELIO.类.XML.XML操作().GetAllAccount(XML文件).Select(Function(号码) 号码.liebiao))
        运行(运行方式.开启_多用户, New 命令值)
        ' One QQ.exe runs per checked account, here 11111 and 12345; the lines are sorted because
        ' the processes may write in either order.
        Assert.Equal({"/START QQUIN:11111 PWDHASH:e8PKaHaUN86YZFVAfasqHw== /STAT:40", "/START QQUIN:12345 PWDHASH:kAFQmDzST7DWlj99KOF/cg== /STAT:41"}, 日志行("QQ", 2).OrderBy(Function(行) 行))
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 生成启动文件()
        新数据(账号("12345", "abc", 状态枚举.隐身, True), 账号("67890", "pw2", 状态枚举.在线, True))
        Dim 桌面 = ELMELIO.My.Computer.FileSystem.SpecialDirectories.Desktop
        ' Deleting the old file makes the later read see only what this click writes.
        IO.File.Delete(IO.Path.Combine(桌面, "67890.bat"))
        Dim 窗口 = ELMELIO.My.Forms.Form2
        窗口.Show()
        ' Two empty answers accept one message box per checked account's start file.
        Dim 剩下 = 答复("", "")
        窗口.Button2.PerformClick()
        Assert.Empty(剩下)
        Assert.EndsWith("/START QQUIN:67890 PWDHASH:bVd5ubhb1PEeRMl3Lg3mAg== /STAT:40", IO.File.ReadAllText(IO.Path.Combine(桌面, "67890.bat")))
        窗口.Dispose()
    End Sub

    <Fact>
    Sub 切换窗口()
        新数据()
        Dim XML操作 As New ELMELIO.类.XML.XML操作
        ' With True stored as the start mode, showing Form1 is expected to hand over to Form2; the
        ' loop waits up to two seconds for that.
        XML操作.UpdateQidong(XML文件, "True")
        Dim 主窗口 = ELMELIO.My.Forms.Form1
        主窗口.Show()
        Dim 到时 = Now.AddSeconds(2)
        Do Until ELMELIO.My.Forms.Form2.Visible OrElse Now > 到时
            Application.DoEvents()
        Loop
        Assert.True(多用户登入)
        Assert.False(主窗口.Visible)
        ' Form2's Button3 clears the flag and returns to Form1.
        ELMELIO.My.Forms.Form2.Button3.PerformClick()
        Assert.False(多用户登入)
        Assert.True(主窗口.Visible)
        主窗口.Button4.PerformClick()
        ' Form1's Button4 sets the flag again and shows Form2.
        Assert.True(多用户登入)
        Assert.True(ELMELIO.My.Forms.Form2.Visible)
        ELMELIO.My.Forms.Form2.Dispose()
        主窗口.Dispose()
    End Sub

    <Fact>
    Sub 关于()
        新数据()
        Dim 主窗口 = ELMELIO.My.Forms.Form1
        主窗口.Show()
        主窗口.Button3.PerformClick()
        ' Button3 opens the about box and hides Form1.
        Assert.False(主窗口.Visible)
        ' The label carries the assembly version after the product name.
        Assert.Contains("1.1.0", ELMELIO.My.Forms.关于.Label1.Text)
        ELMELIO.My.Forms.关于.Button1.PerformClick()
        ' Closing the about box by its button brings Form1 back through its FormClosed handler.
        Assert.True(主窗口.Visible)
        主窗口.Dispose()
    End Sub
End Class
