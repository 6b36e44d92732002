''' <summary>
''' Load passes ComboBox1, TextBox1 to TextBox3, DateTimePicker1 and TextBox4 with the number 8 to
''' Duqucanshu; Button1 passes the same controls and 8 to Xiehuicanshu, then closes; Button2 only
''' closes.
''' </summary>
Public Class 房产项目基本参数
    ''' <summary>
    ''' 读取参数表中的房产项目参数
    ''' </summary>
    Private Sub 房产项目基本参数_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Duqucanshu(Me.ComboBox1, {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.DateTimePicker1, Me.TextBox4}, 8)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Xiehuicanshu(Me.ComboBox1, {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.DateTimePicker1, Me.TextBox4}, 8)
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
