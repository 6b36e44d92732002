Public Class 生成二维码
    Inherits System.Windows.Forms.Form
End Class
