' 关于: the about box; closing it brings Form1 back.
Public Class 关于
    Private Sub 关于_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label shows the product name and, on a second line, the assembly version.
        Label1.Text = My.Application.Info.ProductName & vbCrLf & "版本 " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub 确定_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    ''' <summary>
    ''' Any close, by the button or the window frame, shows Form1 again.
    ''' </summary>
    Private Sub 关于_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.Show()
    End Sub
End Class
