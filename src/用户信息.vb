Public Class 用户信息
    Inherits System.Windows.Forms.Form
End Class
