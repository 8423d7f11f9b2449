' Test helpers: a fresh data file for each test, the stand-ins' logs, and answers to the program's dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module 应答
    ReadOnly Property 替身目录 As String
        Get
            Dim 目录 = New IO.DirectoryInfo(IO.Directory.GetCurrentDirectory())
            Do Until IO.Directory.Exists(IO.Path.Combine(目录.FullName, "stubs"))
                目录 = 目录.Parent
            Loop
            Return IO.Path.Combine(目录.FullName, "stubs")
        End Get
    End Property

    ' A new data file with the QQ folder pointed at stubs/, the given accounts saved, and no start password;
    ' the desktop that start files go to (Windows always has one).
    Sub 新数据(ParamArray 号码们() As ELMELIO.类.XML.QQAccount)
        Dim XML操作 As New ELMELIO.类.XML.XML操作
        IO.Directory.CreateDirectory(ELMELIO.My.Computer.FileSystem.SpecialDirectories.Desktop)
        IO.File.Delete(ELMELIO.系统.XML文件)
        IO.File.Delete(ELMELIO.系统.开启密码文件)
        XML操作.CreateXmlFile(ELMELIO.系统.XML文件)
        XML操作.UpdateQQPath(ELMELIO.系统.XML文件, 替身目录)
        For Each 号码 In 号码们
            XML操作.AddAccount(ELMELIO.系统.XML文件, 号码)
        Next
        For Each 日志 In IO.Directory.GetFiles(替身目录, "*.log")
            IO.File.Delete(日志)
        Next
        ELMELIO.系统.读取XML()
    End Sub

    Function 账号(号码 As String, 密码 As String, 状态 As ELMELIO.系统.状态枚举, Optional 列表 As Boolean = False) As ELMELIO.类.XML.QQAccount
        Return New ELMELIO.类.XML.QQAccount With {.Number = 号码, .name = "", .password = ELMELIO.系统.密码加密解密(密码, True, "xgyyigpy"),
            .isStealth = CInt(状态).ToString(), .liebiao = 列表, .keyId = "", .flashKey = "", .lastLoginTime = ""}
    End Function

    ' The lines a stand-in logged, once the started processes have written them.
    Function 日志行(名称 As String, 行数 As Integer) As String()
        Dim 文件 = IO.Path.Combine(替身目录, 名称 & ".log")
        For i = 1 To 50
            If IO.File.Exists(文件) AndAlso IO.File.ReadAllLines(文件).Length >= 行数 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(200)
        Return If(IO.File.Exists(文件), IO.File.ReadAllLines(文件), New String() {})
    End Function

    ' Answers the next modal dialogs (MsgBox, InputBox, a folder dialog) as a user would, one answer each:
    ' Nothing cancels, a text is typed into the dialog's text box (a folder dialog takes its first folder) and accepted. What is left unanswered is returned.
    Function 答复(ParamArray 答案() As String) As Queue(Of String)
        Dim 剩下 As New Queue(Of String)(答案)
        Dim 计时器 As New Timer With {.Interval = 200}
        AddHandler 计时器.Tick,
            Sub()
                If 剩下.Count = 0 Then 计时器.Stop()
                For Each 窗口 As Form In Application.OpenForms
                    If 窗口.Modal AndAlso 剩下.Count > 0 Then
                        Dim 答 = 剩下.Dequeue()
                        If 答 Is Nothing Then
                            窗口.DialogResult = DialogResult.Cancel
                        Else
                            For Each 文本框 In 窗口.Controls.OfType(Of TextBox)()
                                文本框.Text = 答
                            Next
                            For Each 目录树 In 窗口.Controls.OfType(Of TreeView)()
                                目录树.SelectedNode = 目录树.Nodes(0)
                            Next
                            窗口.AcceptButton.PerformClick()
                        End If
                        Exit For
                    End If
                Next
            End Sub
        计时器.Start()
        Return 剩下
    End Function
End Module
