' Ribbon event handlers that drive an Excel valuation project through the shared Appexcel object.
' Two create buttons open the zcfh.xltx template, write an asset or property marker into cell E6
' of sheet 评估结果汇总表, and open the matching parameter form. Later buttons read cell A1 of sheet 参数,
' and sometimes that E6 marker, to decide whether the active workbook is a project workbook before
' opening their forms. Other buttons open reference templates from the add-in folder or pass row
' work to shared routines. Each write to a protected sheet is wrapped in an unprotect and a
' re-protect with the same password and options.
Imports System
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Public Class Ribbon1
    ''' <summary>
    ''' Runs when the ribbon loads; the Button3 label set here replaces the one assigned in the
    ''' designer.
    ''' </summary>
    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load
        Button3.Label = "打开" & vbCr
    End Sub
    '新建项目P1
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button1.Click
        Try
            ' A Wyhxx setting of -1 sends the click to the 用户信息 form only. No workbook is created
            ' on that click, so the user must press the button again once the setting holds
            ' another value.
            If My.Settings.Wyhxx = -1 Then
                Appexcel.Application.StatusBar = "正在为您第一次使用江城征收系统做准备......"
                MsgBox("您是第一次使用本征收评估系统，因此需要将您电脑当前的配置信息发送给我们。以便我们更好的改进！" + vbLf + vbLf + "仅首次创建项目时运行一次。" + vbLf + vbLf + "点[确定]继续", MsgBoxStyle.Information)
                Dim Wyhnew = New 用户信息
                Wyhnew.Show()

                ' Assigning False hands the status bar back to Excel's default text.
                Appexcel.Application.StatusBar = False
            Else
                Appexcel.Application.StatusBar = "江城征收项目表正在创建......"
                ' Workbooks.Open on an .xltx without an Editable argument creates a new unsaved
                ' workbook from the template and leaves the template file unchanged. The new
                ' workbook becomes active, which is why the unqualified Worksheets calls below
                ' reach it.
                Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\zcfh.xltx")
                Appexcel.Visible = True
                ' The summary sheet is protected with Contents:=True, so the E6 write would fail
                ' without unprotecting first. It is then re-protected with the options used across
                ' this class, which keep cell formatting allowed.
                Appexcel.Worksheets("评估结果汇总表").Unprotect("qwertyu123456789")
                ' The text written to E6 marks this as an asset project. Button5_Click compares
                ' against this exact text before reopening 资产基本参数, while Button2_Click writes "房产"
                ' instead.
                Appexcel.Worksheets("评估结果汇总表").Range("e6").value = "资产"
                Appexcel.Worksheets("评估结果汇总表").Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True _
       , AllowFormattingCells:=True, Password:="qwertyu123456789")

                Dim asset_Para_view As New 资产基本参数
                asset_Para_view.Show()

                Appexcel.Application.StatusBar = False
            End If
        Catch ex As Exception
            ' Failures such as a missing template file or sheet show the full exception text,
            ' including type and stack, not just the message.
            MsgBox(ex.ToString())
        End Try
    End Sub
    ''房产建立项目
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button2.Click
        Try
            If My.Settings.Wyhxx = -1 Then
                Appexcel.Application.StatusBar = "正在为您第一次使用江城征收系统做准备......"
                MsgBox("您是第一次使用本征收评估系统，因此需要将您电脑当前的配置信息发送给我们。以便我们更好的改进！" + vbLf + vbLf + "仅首次创建项目时运行一次。" + vbLf + vbLf + "点[确定]继续", MsgBoxStyle.Information)
                Dim Wyhnew = New 用户信息
                Wyhnew.Show()

                Appexcel.Application.StatusBar = False
            Else
                Appexcel.Application.StatusBar = "江城征收项目表正在创建......"
                Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\zcfh.xltx")
                Appexcel.Visible = True
                Appexcel.Worksheets("评估结果汇总表").Unprotect("qwertyu123456789")
                ' This property marker is what Button12_Click requires, so a workbook stamped by
                ' Button1_Click fails that check.
                Appexcel.Worksheets("评估结果汇总表").Range("e6").value = "房产"
                Appexcel.Worksheets("评估结果汇总表").Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True _
                       , AllowFormattingCells:=True, Password:="qwertyu123456789")

                Dim Proj_Build_Prot_View As New 房产项目基本参数
                Proj_Build_Prot_View.Show()

                Appexcel.Application.StatusBar = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub
    ''打开表格P3
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button3.Click
        Try
            ' Shows Excel's built-in Open dialog; Excel opens the chosen file itself, and the
            ' return value of Show is discarded.
            Appexcel.Application.Dialogs(Microsoft.Office.Interop.Excel.XlBuiltInDialog.xlDialogOpen).Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''资产分户表插入P4
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button4.Click

        ' No project-workbook check is made in this handler before the call.
        Call Charuzichanfenhubiao()
    End Sub
    ''资产基本参数view P5
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button5.Click
        Dim asset_Para_view As 资产基本参数
        ' Under Resume Next, an error inside the If condition continues into the Then block. For
        ' example, if the active workbook has no sheet named 参数, the message is shown and the
        ' handler exits without reaching the form.
        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有的项目表然后再点击该功能按钮！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' A project workbook whose E6 does not read "资产", such as a property project, exits here
        ' without a message.
        If Appexcel.Worksheets("评估结果汇总表").Range("e6").value <> "资产" Then
            Exit Sub
        End If
        asset_Para_view = New 资产基本参数
        asset_Para_view.Show()
    End Sub
    ''构筑物现场勘察表P6
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button6.Click
        Try
            Appexcel.Application.StatusBar = "构筑物现场勘察表创建中......"
            ' Each reference button uses this pattern: open a new workbook from a template in the
            ' add-in folder, make Excel visible, and clear the status bar. On failure, the error
            ' message is left in the status bar instead of a dialog.
            Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\构筑物现场勘察表.xltx")
            Appexcel.Visible = True
            Appexcel.Application.StatusBar = False
        Catch ex As Exception
            Appexcel.Application.StatusBar = ex.Message
        End Try
    End Sub
    ''各类资产价格参考P7
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button7.Click
        Try
            Appexcel.Application.StatusBar = "附属设施补偿评估参考价格创建中......"
            Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\房屋建筑附属设施补偿评估参考价格.xltx")
            Appexcel.Visible = True
            Appexcel.Application.StatusBar = False
        Catch ex As Exception
            Appexcel.Application.StatusBar = ex.Message
        End Try
    End Sub
    ''附属设施、交通、温室、鱼池参考价格P8
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button8.Click
        Try
            Appexcel.Application.StatusBar = "交通-温室-鱼池征收补偿标准创建中......"
            Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\交通-温室-鱼池征收补偿标准.xltx")
            Appexcel.Visible = True
            Appexcel.Application.StatusBar = False
        Catch ex As Exception
            Appexcel.Application.StatusBar = ex.Message
        End Try
    End Sub
    ''棚室、农作物价格参考P9
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button9.Click
        Try
            Appexcel.Application.StatusBar = "棚室种植农作物补偿参考创建中......"
            Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\棚室种植农作物补偿参考.xltx")
            Appexcel.Visible = True
            Appexcel.Application.StatusBar = False
        Catch ex As Exception
            Appexcel.Application.StatusBar = ex.Message
        End Try
    End Sub
    '房产分户表插入P11
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button11.Click
        ' Property counterpart of Button4_Click; again no workbook check happens here.
        Call Charufangchanfenhubiao()
    End Sub
    ''房产基本参数view P12
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button12.Click
        Dim Proj_Build_Prot_View As 房产项目基本参数
        ' Same gate as Button5_Click, but it requires the "房产" marker written by Button2_Click.
        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有的项目表然后再点击该功能按钮！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If Appexcel.Worksheets("评估结果汇总表").Range("e6").value <> "房产" Then
            Exit Sub
        End If
        Proj_Build_Prot_View = New 房产项目基本参数
        Proj_Build_Prot_View.Show()
    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button13.Click
        Try
            Appexcel.Application.StatusBar = "房屋征收补偿估价调查登记表创建中......"
            ' Same open-template pattern as Button6_Click.
            Appexcel.Workbooks.Open(AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "\房屋征收补偿估价调查登记表.xltx")
            Appexcel.Visible = True
            Appexcel.Application.StatusBar = False
        Catch ex As Exception
            Appexcel.Application.StatusBar = ex.Message
        End Try
    End Sub
    ''插入行
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button17.Click
        ' The warning in Button15_Click directs users to these row commands instead of Excel's own
        ' insert and delete on unprotected sheets.
        Call Charows()
    End Sub
    ''删除行
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button16.Click
        Shanrows()
    End Sub
    ''撤销保护
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button15.Click
        Dim rs As MsgBoxResult
        ' A non-project workbook, or an error during the check, ends the handler silently without
        ' showing the dialog.
        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            Exit Sub
        End If
        rs = MsgBox("是否对当前评估表进行撤销保护？" + vbLf + vbLf + "点[是]将撤销当前项目表的保护" + vbLf & vbLf & _
                    "点[否]取消撤销保护并对当前表进行保护。 ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "撤销保护向导")
        ' Choosing No re-protects the active sheet instead.
        If rs = MsgBoxResult.Yes Then
            ' Only the active sheet is unprotected; the other sheets keep their protection.
            Appexcel.ActiveSheet.Unprotect(Password:="qwertyu123456789")
            MsgBox("警告： " + vbLf & vbLf + "当前工作表已撤销保护。但绝对不可以在撤销保护后评估表中利用Excel自带功能插入行或删除行；" + vbLf & vbLf & _
                   "*提示：如需要插入行，请利用本系统提供的[追加行数]等相关功能来实现。 ", MsgBoxStyle.Information, "警告")
        Else
            ' Uses the same protection options as the create handlers, so formatting cells stays
            ' permitted.
            Appexcel.ActiveSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True _
               , AllowFormattingCells:=True, Password:="qwertyu123456789")
        End If
    End Sub
    ''导入与合并
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button19.Click
        Dim i As Integer
        Dim impandmer_view As 导入与合并
        On Error Resume Next

        ' Same project check as Button5_Click; either project type passes.
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有的项目表然后再点击该功能按钮！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' The loop only acts once i reaches 3, so it amounts to requiring Workbooks.Count to be at
        ' most 2. With two open workbooks the loop finishes and the form opens; with three it
        ' stops at i = 3 and shows the message.
        For i = 1 To Appexcel.Workbooks.Count
            If i > 2 Then
                MsgBox("拟合并数据的工作薄（打开的状态）不能超过2个，请关闭一个工作薄后在使用本功能！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        Next
        impandmer_view = New 导入与合并
        impandmer_view.Show()
    End Sub
    ''生成Word分户单
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button18.Click
        Dim pagecreate As 生成分户单
        On Error Resume Next
        ' Only the project-workbook check applies here, so both asset and property projects reach
        ' 生成分户单.
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有的征收项目表然后再点击该功能按钮！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        pagecreate = New 生成分户单
        pagecreate.Show()
    End Sub
    ''关于
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button20.Click
        ' Shows a static information box and reads or changes no state.
        MsgBox("江城征收系统2019" + vbLf + vbLf + "这是一款免费的专项面对征收资产评估推出的一款软件：" + vbCrLf + _
                      "1、无限次添加分户报告单，评估结果、分户信息、分户数量自动汇总；" + vbCrLf + _
                            "   将众多分户报告单进行了统一，分户信息、数量、评估结果一路了然，避免了混乱。避免了不断的重复修改数据的混乱；同时也为评估机构及项目负责人归档底稿提供规范，规避项目风险提供便利条件。" + vbCrLf + _
                      "2、允许用户将无限的Excel分户报告单批量的转换为Word分户报告单；" + vbCrLf + _
                      "3、允许用户在Excel资产分户单或者Word分户单文档中插入二维码，防伪并防恶意篡改。" + vbCrLf + vbLf + vbLf + _
                      "全部权利：黑龙江华天金宇资产评估有限公司" + vbLf + vbLf + "官网：www.zhengshou-pinggu.example", MsgBoxStyle.OkOnly)
    End Sub
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button14.Click
    End Sub
    ''在Excel或者Word中插入二维码P36
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button10.Click
        ' No workbook check is made, so this form opens even when no project workbook is active.
        Dim Ewmcreater As 生成二维码
        Ewmcreater = New 生成二维码
        Ewmcreater.Show()
    End Sub
    ''如何使用
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button21.Click
        On Error Resume Next
        ' Resume Next sends an error in this check into the message branch.
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("抱歉，请打开标准江城征收项目表才能查看帮助信息！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Switches to the help sheet inside the active project workbook.
        Appexcel.Sheets("使用说明").Select()

    End Sub
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button22.Click
        On Error Resume Next
        ' Unlike most other checks, a failed check here ends the handler without any message.
        If Appexcel.Worksheets("参数").Range("a1").value.ToString <> "江城资产" Then Exit Sub
        ' Activates the summary sheet that holds the E6 project-type marker.
        Appexcel.Sheets("评估结果汇总表").Select()
    End Sub
End Class
