Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.Group3 = Me.Factory.CreateRibbonGroup
        Me.Group4 = Me.Factory.CreateRibbonGroup
        Me.Group5 = Me.Factory.CreateRibbonGroup
        Me.Menu1 = Me.Factory.CreateRibbonMenu
        Me.Button1 = Me.Factory.CreateRibbonButton
        Me.Separator1 = Me.Factory.CreateRibbonSeparator
        Me.Button2 = Me.Factory.CreateRibbonButton
        Me.Button3 = Me.Factory.CreateRibbonButton
        Me.Button4 = Me.Factory.CreateRibbonButton
        Me.Button5 = Me.Factory.CreateRibbonButton
        Me.Button6 = Me.Factory.CreateRibbonButton
        Me.Button7 = Me.Factory.CreateRibbonButton
        Me.Button8 = Me.Factory.CreateRibbonButton
        Me.Button9 = Me.Factory.CreateRibbonButton
        Me.Menu2 = Me.Factory.CreateRibbonMenu
        Me.Button11 = Me.Factory.CreateRibbonButton
        Me.Button12 = Me.Factory.CreateRibbonButton
        Me.Button13 = Me.Factory.CreateRibbonButton
        Me.Menu3 = Me.Factory.CreateRibbonMenu
        Me.Button14 = Me.Factory.CreateRibbonButton
        Me.Button17 = Me.Factory.CreateRibbonButton
        Me.Button16 = Me.Factory.CreateRibbonButton
        Me.Button15 = Me.Factory.CreateRibbonButton
        Me.Button18 = Me.Factory.CreateRibbonButton
        Me.Button19 = Me.Factory.CreateRibbonButton
        Me.Button10 = Me.Factory.CreateRibbonButton
        Me.Button20 = Me.Factory.CreateRibbonButton
        Me.Button21 = Me.Factory.CreateRibbonButton
        Me.Button22 = Me.Factory.CreateRibbonButton
        Me.Separator2 = Me.Factory.CreateRibbonSeparator
        Me.Tab1.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Groups.Add(Me.Group3)
        Me.Tab1.Groups.Add(Me.Group4)
        Me.Tab1.Groups.Add(Me.Group5)
        Me.Tab1.Label = "征收"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.Menu1)
        Me.Group1.Items.Add(Me.Button3)
        Me.Group1.Label = "征收项目"
        Me.Group1.Name = "Group1"
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.Button4)
        Me.Group2.Items.Add(Me.Button5)
        Me.Group2.Items.Add(Me.Button6)
        Me.Group2.Items.Add(Me.Button7)
        Me.Group2.Items.Add(Me.Button8)
        Me.Group2.Items.Add(Me.Button9)
        Me.Group2.Items.Add(Me.Menu2)
        Me.Group2.Label = "资产"
        Me.Group2.Name = "Group2"
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.Button11)
        Me.Group3.Items.Add(Me.Button12)
        Me.Group3.Items.Add(Me.Button13)
        Me.Group3.Items.Add(Me.Menu3)
        Me.Group3.Label = "房产"
        Me.Group3.Name = "Group3"
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.Button17)
        Me.Group4.Items.Add(Me.Button16)
        Me.Group4.Items.Add(Me.Button15)
        Me.Group4.Items.Add(Me.Button18)
        Me.Group4.Items.Add(Me.Button19)
        Me.Group4.Items.Add(Me.Button10)
        Me.Group4.Items.Add(Me.Separator2)
        Me.Group4.Items.Add(Me.Button22)
        Me.Group4.Label = "通用"
        Me.Group4.Name = "Group4"
        '
        'Group5
        '
        Me.Group5.Items.Add(Me.Button20)
        Me.Group5.Items.Add(Me.Button21)
        Me.Group5.Label = "关于"
        Me.Group5.Name = "Group5"
        '
        'Menu1
        '
        Me.Menu1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Menu1.Items.Add(Me.Button1)
        Me.Menu1.Items.Add(Me.Separator1)
        Me.Menu1.Items.Add(Me.Button2)
        Me.Menu1.Label = "创建"
        Me.Menu1.Name = "Menu1"
        Me.Menu1.OfficeImageId = "FileNew"
        Me.Menu1.ScreenTip = "新建分户项目"
        Me.Menu1.ShowImage = True
        Me.Menu1.SuperTip = "创建一个资产或者房产分户项目表"
        '
        'Button1
        '
        Me.Button1.Label = "资产征收项目表"
        Me.Button1.Name = "Button1"
        Me.Button1.ShowImage = True
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'Button2
        '
        Me.Button2.Label = "房产征收项目表"
        Me.Button2.Name = "Button2"
        Me.Button2.ShowImage = True
        '
        'Button3
        '
        Me.Button3.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button3.Label = "打开"
        Me.Button3.Name = "Button3"
        Me.Button3.OfficeImageId = "FileOpen"
        Me.Button3.ShowImage = True
        '
        'Button4
        '
        Me.Button4.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button4.Label = "增加资产分户表格"
        Me.Button4.Name = "Button4"
        Me.Button4.OfficeImageId = "ReviewCompareMenu"
        Me.Button4.ShowImage = True
        Me.Button4.SuperTip = "在征收项目表中插入一个资产分户表格"
        '
        'Button5
        '
        Me.Button5.Label = "修改资产项目参数"
        Me.Button5.Name = "Button5"
        Me.Button5.OfficeImageId = "FileSaveToDocumentManagementServer"
        Me.Button5.ShowImage = True
        '
        'Button6
        '
        Me.Button6.Label = "资产现场勘察表"
        Me.Button6.Name = "Button6"
        Me.Button6.OfficeImageId = "FileCompatibilityChecker"
        Me.Button6.ShowImage = True
        '
        'Button7
        '
        Me.Button7.Label = "各类资产价格参考"
        Me.Button7.Name = "Button7"
        Me.Button7.OfficeImageId = "TextFromFileInsert"
        Me.Button7.ShowImage = True
        '
        'Button8
        '
        Me.Button8.Label = "交通、温室、鱼池价格参考"
        Me.Button8.Name = "Button8"
        Me.Button8.OfficeImageId = "ViewOnlineLayoutViewClassic"
        Me.Button8.ShowImage = True
        '
        'Button9
        '
        Me.Button9.Label = "棚室种植、农作物价格参考"
        Me.Button9.Name = "Button9"
        Me.Button9.OfficeImageId = "ShowAllFieldsPage"
        Me.Button9.ShowImage = True
        '
        'Menu2
        '
        Me.Menu2.Enabled = False
        Me.Menu2.Label = "文档或计算"
        Me.Menu2.Name = "Menu2"
        Me.Menu2.OfficeImageId = "MailMergeStartMailMergeMenu"
        Me.Menu2.ShowImage = True
        Me.Menu2.SuperTip = "该功能尚未启用"
        Me.Menu2.Visible = False
        '
        'Button11
        '
        Me.Button11.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button11.Label = "增加房产分户表格"
        Me.Button11.Name = "Button11"
        Me.Button11.OfficeImageId = "ReviewCompareMenu"
        Me.Button11.ShowImage = True
        Me.Button11.SuperTip = "在征收项目表中插入一个房产分户表格"
        '
        'Button12
        '
        Me.Button12.Label = "修改房产项目参数"
        Me.Button12.Name = "Button12"
        Me.Button12.OfficeImageId = "FileSaveToDocumentManagementServer"
        Me.Button12.ShowImage = True
        '
        'Button13
        '
        Me.Button13.Label = "房屋征收调查登记表"
        Me.Button13.Name = "Button13"
        Me.Button13.OfficeImageId = "FileCompatibilityChecker"
        Me.Button13.ShowImage = True
        '
        'Menu3
        '
        Me.Menu3.Enabled = False
        Me.Menu3.Items.Add(Me.Button14)
        Me.Menu3.Label = "文档或计算"
        Me.Menu3.Name = "Menu3"
        Me.Menu3.OfficeImageId = "MailMergeStartMailMergeMenu"
        Me.Menu3.ShowImage = True
        Me.Menu3.SuperTip = "该功能尚未启用"
        Me.Menu3.Visible = False
        '
        'Button14
        '
        Me.Button14.Label = "刷新资产评估报告"
        Me.Button14.Name = "Button14"
        Me.Button14.OfficeImageId = "FileSaveAsWord97_2003"
        Me.Button14.ShowImage = True
        '
        'Button17
        '
        Me.Button17.Label = "追加行数"
        Me.Button17.Name = "Button17"
        Me.Button17.OfficeImageId = "TableRowsInsertWord"
        Me.Button17.ScreenTip = "注释："
        Me.Button17.ShowImage = True
        Me.Button17.SuperTip = "资产或房产分户单中的录入的资产行数不足时，请使用本功能进行追加行数。不得解开保护使用Excel提供的插入行功能。必须使用本系统提供的追加行数功能。"
        '
        'Button16
        '
        Me.Button16.Label = "删除行数"
        Me.Button16.Name = "Button16"
        Me.Button16.OfficeImageId = "CellsDelete"
        Me.Button16.ShowImage = True
        Me.Button16.SuperTip = "当资产或房产分户单中征收资产明细空白行数过多时，请使用本功能进行删除行。"
        '
        'Button15
        '
        Me.Button15.Label = "撤销保护"
        Me.Button15.Name = "Button15"
        Me.Button15.OfficeImageId = "SheetProtect"
        Me.Button15.ShowImage = True
        '
        'Button18
        '
        Me.Button18.Label = "分户表生成Word文档"
        Me.Button18.Name = "Button18"
        Me.Button18.OfficeImageId = "GroupBlogPublish"
        Me.Button18.ShowImage = True
        '
        'Button19
        '
        Me.Button19.Label = "合并项目分户表格数据"
        Me.Button19.Name = "Button19"
        Me.Button19.OfficeImageId = "TableColumnsInsertLeft"
        Me.Button19.ShowImage = True
        '
        'Button10
        '
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Label = "在Excel或Word中插入二维码"
        Me.Button10.Name = "Button10"
        Me.Button10.ShowImage = True
        '
        'Button20
        '
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.Label = "关于..."
        Me.Button20.Name = "Button20"
        Me.Button20.ShowImage = True
        '
        'Button21
        '
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Label = "如何使用"
        Me.Button21.Name = "Button21"
        Me.Button21.ShowImage = True
        '
        'Button22
        '
        Me.Button22.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button22.Image = CType(resources.GetObject("Button22.Image"), System.Drawing.Image)
        Me.Button22.Label = "返回首页"
        Me.Button22.Name = "Button22"
        Me.Button22.ShowImage = True
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.Group4.ResumeLayout(False)
        Me.Group4.PerformLayout()
        Me.Group5.ResumeLayout(False)
        Me.Group5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Menu1 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Button2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button3 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group2 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button4 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button5 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button6 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button7 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button8 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button9 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group3 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button11 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button12 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button13 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Menu2 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Menu3 As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents Button14 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group4 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button17 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button16 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button15 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button18 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button19 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button20 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group5 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button21 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button22 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
End Class

Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As Ribbon1
        Get
            Return Me.GetRibbon(Of Ribbon1)()
        End Get
    End Property
End Class
