Public Class 资产基本参数
    Inherits System.Windows.Forms.Form
End Class
