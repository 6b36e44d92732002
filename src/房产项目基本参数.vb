Public Class 房产项目基本参数
    Inherits System.Windows.Forms.Form
End Class
