' Form2: the multi-user window; the checked accounts (liebiao) are logged in together.
Public Class Form2
    ''' <summary>
    ''' Refilled each time the window is shown, so the check boxes reflect the liebiao flags
    ''' currently in QQ信息.
    ''' </summary>
    Private Sub Form2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The handler is detached while the list is rebuilt, because adding an item with a check
        ' state can raise ItemCheck, which would write the account back to the data file.
        RemoveHandler CheckedListBox1.ItemCheck, AddressOf CheckedListBox1_ItemCheck
        CheckedListBox1.Items.Clear()
        For Each 号码 In QQ信息
            ' Items keep QQ信息's order, so an item's index is the account's index, which ItemCheck
            ' relies on; an empty name shows the number alone.
            CheckedListBox1.Items.Add(If(号码.name = "", 号码.Number, 号码.Number & " - " & 号码.name), 号码.liebiao)
        Next
        AddHandler CheckedListBox1.ItemCheck, AddressOf CheckedListBox1_ItemCheck
    End Sub

    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        ' ItemCheck fires before the box changes, so the new state comes from e.NewValue.
        QQ信息(e.Index).liebiao = (e.NewValue = CheckState.Checked)
        保存账号(QQ信息(e.Index))
    End Sub

    Private Sub 登入_Click(sender As Object, e As EventArgs) Handles Button1.Click
        运行(运行方式.开启_多用户, New 命令值)
        退出()
    End Sub

    Private Sub 生成启动文件_Click(sender As Object, e As EventArgs) Handles Button2.Click
        运行(运行方式.创建快捷方式_多用户, New 命令值)
    End Sub

    Private Sub 单用户版_Click(sender As Object, e As EventArgs) Handles Button3.Click
        系统.多用户登入 = False
        ' The flag is cleared first, so a later 退出 stores single-user as the start mode.
        Form1.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Closing ends the whole program through 退出, after storing the current mode.
    ''' </summary>
    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Hide()
        退出()
    End Sub
End Class
