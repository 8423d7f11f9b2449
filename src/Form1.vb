Public Class Form1
    ''' <summary>
    ''' True once the password box has been edited since an account was last selected; it decides
    ''' whether the typed text is re-encrypted on run.
    ''' </summary>
    Private 密码变更 As Boolean
   
    Private Sub 关于_Click(sender As Object, e As EventArgs) Handles Button3.Click
        关于.Show()
        Me.Hide()
    End Sub

    Private Sub 多用户版_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        系统.多用户登入 = True
        Form2.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Fires on both show and hide, so the account list is rebuilt whenever this form returns from
    ''' 关于 or Form2.
    ''' </summary>
    Private Sub Form1_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        刷新列表()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Hide()
        退出()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the major and minor parts of the version go into the title, e.g. "Name V2.5".
        Me.Text = My.Application.Info.ProductName & " V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ComboBox_ZT.Items.Clear()
        ' Names are added in reverse declaration order, so the preselected item is the enum's last
        ' name.
        Dim a As String() = [Enum].GetNames(GetType(状态枚举))
        For i As Integer = 0 To a.Length - 1
            ComboBox_ZT.Items.Add(a(a.Length - 1 - i))
        Next
        ComboBox_ZT.Text = ComboBox_ZT.Items(0)

        读取XML()
        刷新列表()
    End Sub

    Private Sub 运行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click, Button1.Click
        If ComboBox_QQ.Text = "" Or TextBox_MiMa.Text = "" Then Exit Sub '不能有空
        Dim bz As New 命令值
        bz.号码 = New 类.XML.QQAccount
        ' InStr is 1-based and returns 0 when there is no " - " name suffix; i is reused as the
        ' loop counter below.
        Dim i As Long = InStr(ComboBox_QQ.Text, " - ")
        ' For "12345 - Bob", i is 7, Mid gives "12345 " and Val yields 12345.
        If i = 0 Then bz.号码.Number = Val(ComboBox_QQ.Text) Else bz.号码.Number = Val((Mid(ComboBox_QQ.Text, 1, i)))
        ' If the number matches a stored account, that entry replaces the blank one, so its saved
        ' name and settings carry over.
        For i = 0 To QQ信息.Count - 1
            If QQ信息(i).Number = bz.号码.Number Then
                bz.号码 = QQ信息(i)
                Exit For
            End If
        Next


        ' If the box was not edited, the stored password is kept as is rather than encrypting the
        ' already-stored text again.
        If 密码变更 Then
            bz.号码.password = 密码加密解密(TextBox_MiMa.Text, True, "xgyyigpy")
        End If

        ' The status name chosen in ComboBox_ZT is parsed back to its enum value and stored as an
        ' integer.
        bz.号码.isStealth = Convert.ToInt32([Enum].Parse(GetType(状态枚举), ComboBox_ZT.Text))
        ' Button1 only creates a shortcut; Button2 launches and then exits.
        If sender.Equals(Button1) Then
            运行(运行方式.创建快捷方式_单用户, bz)
        ElseIf sender.Equals(Button2) Then
            运行(运行方式.开启_单用户, bz)
            退出()
        End If
        刷新列表()
    End Sub

    Private Sub ComboBox_QQ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox_QQ.KeyPress
        TextBox_MiMa.Text = ""
    End Sub

    Private Sub ComboBox_QQ_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_QQ.SelectedIndexChanged
        ' SelectedIndex maps straight into QQ信息 because 刷新列表 adds items in the same order. Setting
        ' the text fires TextChanged, which sets 密码变更.
        TextBox_MiMa.Text = QQ信息(ComboBox_QQ.SelectedIndex).password
        ComboBox_ZT.Text = [Enum].GetName(GetType(状态枚举), CInt(QQ信息(ComboBox_QQ.SelectedIndex).isStealth))
        TextBox_MiMa.Focus()
        密码变更 = False
    End Sub

    Private Sub 开启网站_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked
        Dim bz As New 命令值
        bz.号码 = New 类.XML.QQAccount
        If sender.Equals(LinkLabel1) Then
            bz.指定网站 = 1
            运行(运行方式.指定网站, bz)
        ElseIf sender.Equals(LinkLabel2) Then
            bz.指定网站 = 2
            运行(运行方式.指定网站, bz)
        End If
        刷新列表()
    End Sub

    Sub 刷新列表()
        ComboBox_QQ.Items.Clear()
        If QQ信息.Count = 0 Then
            ComboBox_QQ.Text = ""
        Else
            For i = 0 To QQ信息.Count - 1
                ' Accounts with an empty name show only the number, otherwise "number - name", the
                ' format the run handler splits.
                If QQ信息(i).name = "" Then
                    ComboBox_QQ.Items.Add(QQ信息(i).Number)
                Else
                    ComboBox_QQ.Items.Add(QQ信息(i).Number & " - " & QQ信息(i).name)
                End If
            Next
            ComboBox_QQ.Text = ComboBox_QQ.Items(0)
            ComboBox_ZT.Text = [Enum].GetName(GetType(状态枚举), CInt(QQ信息(0).isStealth))
        End If
    End Sub

    Private Sub TextBox_MiMa_TextChanged(sender As Object, e As EventArgs) Handles TextBox_MiMa.TextChanged
        密码变更 = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled on the first tick, so the multi-user check runs only once.
        Timer1.Enabled = False
        If 系统.多用户登入 Then
            Form2.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If ComboBox_QQ.Text = "" Then Exit Sub '不能有空
        Dim bz As New 命令值
        bz.号码 = New 类.XML.QQAccount
        ' Val reads only the leading number, so a " - name" suffix is ignored.
        bz.号码.Number = Val(ComboBox_QQ.Text)
        For i = 0 To QQ信息.Count - 1
            If QQ信息(i).Number = bz.号码.Number Then
                bz.号码 = QQ信息(i)
                Exit For
            End If
        Next


        运行(运行方式.删除用户, bz)
        刷新列表()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        修改QQ路径()

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        设置开启密码()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        升级软件()
    End Sub
End Class
