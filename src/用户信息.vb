Public Class 用户信息
    ''' <summary>
    ''' 显示本机的配置信息，只读
    ''' </summary>
    Private Sub 用户信息_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TextBox1.Text = "计算机名：" & My.Computer.Name & vbCrLf &
            "操作系统：" & My.Computer.Info.OSFullName & vbCrLf &
            "用户：" & Environment.UserName & vbCrLf &
            "内存：" & Format(My.Computer.Info.TotalPhysicalMemory / 1024 / 1024, "0") & " MB"
    End Sub

    ' 确定 records that first use is done; the next 创建 makes the project. Wyhxx stays numeric,
    ' since Ribbon1 compares it with -1.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Settings.Wyhxx = "0"
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
