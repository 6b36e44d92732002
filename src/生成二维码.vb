Imports QRCoder
''' <summary>
''' Button1 encodes TextBox1's text as a QR code PNG in the temp folder, then puts it at the active
''' cell of Appexcel's active sheet while RadioButton1, checked on load, is set, or else into a Word
''' document the user picks, through a Word instance it starts and quits.
''' </summary>
Public Class 生成二维码
    Dim wdApp
    Private Sub 生成二维码_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' 生成二维码图片：Excel插入到当前工作表的活动单元格，Word插入到所选文档的开头并保存
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim png As String = IO.Path.Combine(IO.Path.GetTempPath(), "二维码.png")
        Using generator As New QRCodeGenerator()
            IO.File.WriteAllBytes(png, New PngByteQRCode(generator.CreateQrCode(Me.TextBox1.Text, QRCodeGenerator.ECCLevel.Q)).GetGraphic(4))
        End Using
        If Me.RadioButton1.Checked = True Then
            ' The picture is 90 by 90 points; LinkToFile False with SaveWithDocument True embeds
            ' the image rather than linking the temp file.
            Appexcel.ActiveSheet.Shapes.AddPicture(png, False, True, Appexcel.ActiveCell.Left, Appexcel.ActiveCell.Top, 90, 90)
        Else
            Using dialog As New OpenFileDialog With {.Filter = "Word文档(*.docx)|*.docx"}
                ' Cancel leaves the form open.
                If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                wdApp = CreateObject("Word.Application")
                wdApp.Documents.Open(dialog.FileName)
                wdApp.Selection.InlineShapes.AddPicture(png)
                wdApp.ActiveDocument.Save()
                wdApp.ActiveDocument.Close()
                wdApp.Quit()
                wdApp = Nothing
            End Using
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
