Imports System.Windows.Forms
Imports Xunit

' The project workbook and its household sheets: 创建, 增加分户表格, 追加行数, 删除行数, 撤销保护,
' 如何使用 and 返回首页.
Public Class ProjectTests
    ''' <summary>
    ''' Reset leaves no workbook open and the first-use setting off before each test.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' Gives the summary sheet of whichever workbook is active, reached late-bound through Object.
    ''' </summary>
    Private Shared Function Summary() As Object
        Return App.Worksheets("评估结果汇总表")
    End Function

    ' 创建, then one household per name, each with its report number.
    Friend Shared Sub NewProject(ByVal asset As Boolean, ByVal ParamArray households() As String)
        ' Button1 and Button2 create asset and building projects. Button4 and Button11 add their
        ' households, answering the name input box and then the report-number input box.
        Click(If(asset, Ribbon.Button1, Ribbon.Button2))
        For Each name In households
            Click(If(asset, Ribbon.Button4, Ribbon.Button11), name, "编号-" & name)
        Next
    End Sub

    <Fact>
    Public Sub CreatingAProjectOpensANewWorkbookFromTheTemplate()
        NewProject(True)
        Assert.StartsWith("zcfh", App.ActiveWorkbook.Name)
        Assert.Equal("资产", Summary().Range("e6").Value)
        Assert.True(Summary().ProtectContents)
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is pelralia.资产基本参数)
        ' A second project in the same test becomes active, so Summary now reads its sheet.
        NewProject(False)
        Assert.Equal("房产", Summary().Range("e6").Value)
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is pelralia.房产项目基本参数)
    End Sub

    <Fact>
    Public Sub FirstUseShowsTheUserInformationInsteadOfAProject()
        Reset(firstUse:=True)
        ' On first use the one message box is answered and no workbook is created.
        Click(Ribbon.Button1, "OK")
        Assert.Equal(0, App.Workbooks.Count)
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is pelralia.用户信息)
    End Sub

    <Fact>
    Public Sub AssetHouseholdsGetASheetAndANumberedSummaryRowWithALiveTotal()
        NewProject(True, "张三", "李四")
        Assert.Equal("李四", App.ActiveSheet.Name)
        Assert.Equal("李四", App.ActiveSheet.Range("c5").Value)
        Assert.Equal("编号-李四", App.ActiveSheet.Range("g4").Value)
        ' Households sit between 房产 and 参数 in the order they were added.
        Assert.Equal({"评估结果汇总表", "使用说明", "资产", "房产", "张三", "李四", "参数"}, App.Sheets.Cast(Of Object)().Select(Function(s) CStr(s.Name)))
        Assert.Equal({1.0, 2.0}, {Summary().Range("a8").Value, Summary().Range("a9").Value})
        Assert.Equal({"编号-张三", "张三", "资产"}, {Summary().Range("b8").Value, Summary().Range("c8").Value, Summary().Range("e8").Value})
        ' R12C7 is G12, the asset household's total row before any rows are appended.
        Assert.Equal("=张三!R12C7", Summary().Range("d8").FormulaR1C1)
        App.Worksheets("张三").Range("g7").Value = 1200.5
        App.Worksheets("张三").Range("g8").Value = 300
        ' G7 and G8 add up to 1500.5, which the summary reads through that formula.
        Assert.Equal(1500.5, Summary().Range("d8").Value)
    End Sub

    <Fact>
    Public Sub BuildingHouseholdsLinkTheirTotalInColumnB()
        NewProject(False, "王五")
        Assert.Equal("王五", App.ActiveSheet.Range("b12").Value)
        Assert.Equal("分户报告编号：编号-王五", App.ActiveSheet.Range("a4").Value)
        ' Building totals are in B23, and an amount typed in F17 reaches the summary through it.
        Assert.Equal("=王五!R23C2", Summary().Range("d8").FormulaR1C1)
        Assert.Equal("房产", Summary().Range("e8").Value)
        App.ActiveSheet.Range("f17").Value = 88000
        Assert.Equal(88000.0, Summary().Range("d8").Value)
    End Sub

    <Fact>
    Public Sub AddingAHouseholdRefusesTakenEmptyOrInvalidNamesAndTheOtherProjectType()
        NewProject(True, "张三")
        ' A taken name gets a message box right after the name, without being asked for a number.
        Click(Ribbon.Button4, "张三", "OK")
        Assert.StartsWith("名称重复提示", Messages.Last())
        ' An empty name takes both replies, shows no message box and adds no sheet, as the count
        ' of six below confirms.
        Click(Ribbon.Button4, "", "编号")
        ' The name of an existing template sheet is refused as invalid after the number is given.
        Click(Ribbon.Button4, "参数", "编号", "OK")
        Assert.StartsWith("名称无效提示", Messages.Last())
        Click(Ribbon.Button11, "OK")
        Assert.Contains("无法增加房产分户表功能", Messages.Last())
        ' Six sheets are the five template sheets plus 张三.
        Assert.Equal(6, App.Sheets.Count)
        Assert.Null(Summary().Range("a9").Value)
        Assert.Null(App.Worksheets("参数").Range("c5").Value)
        NewProject(False)
        Click(Ribbon.Button4, "OK")
        Assert.Contains("无法增加资产分户表功能", Messages.Last())
        Click(Ribbon.Button11, "Abc", "编号")
        ' ABC is refused after Abc was accepted, since Excel sheet names ignore case.
        Click(Ribbon.Button11, "ABC", "编号", "OK")
        Assert.StartsWith("名称无效提示", Messages.Last())
        Assert.Equal({"Abc", Nothing}, {Summary().Range("c8").Value, Summary().Range("c9").Value})
    End Sub

    <Fact>
    Public Sub AppendingRowsInsertsThemAboveTheTotalRow()
        NewProject(True, "张三")
        App.ActiveSheet.Range("g11").Value = 10
        ' Three rows move the total from row 12 to row 15. Its sum then covers rows 7 to 14, and
        ' the 10 typed in G11 ends up in G14.
        Click(Ribbon.Button17, "3")
        Assert.Equal(15.0, App.ActiveSheet.Range("b1").Value)
        Assert.Equal("=SUM(R[-8]C:R[-1]C)", App.ActiveSheet.Range("g15").FormulaR1C1)
        Assert.Equal(10.0, App.ActiveSheet.Range("g14").Value)
        Assert.Equal("=张三!R15C7", Summary().Range("d8").FormulaR1C1)
        ' A cancelled input box and a non-numeric answer both leave the total row at 15.
        Click(Ribbon.Button17, New String() {Nothing})
        Click(Ribbon.Button17, "几行")
        Assert.Equal(15.0, App.ActiveSheet.Range("b1").Value)
        App.Sheets("评估结果汇总表").Select()
        ' On the summary sheet, appending is refused with a message.
        Click(Ribbon.Button17, "OK")
        Assert.Contains("只能在分户单中进行插入行", Messages.Last())
    End Sub

    <Fact>
    Public Sub DeletingRowsRemovesTheSelectedBlankRowsAfterConfirmation()
        NewProject(True, "张三")
        App.ActiveSheet.Range("a8:c9").Select()
        ' Deleting two blank rows after Yes brings the total row from 12 to 10.
        Click(Ribbon.Button16, "Yes")
        Assert.Equal(10.0, App.ActiveSheet.Range("b1").Value)
        Assert.Equal("=张三!R10C7", Summary().Range("d8").FormulaR1C1)
        App.ActiveSheet.Range("a10").Select()
        ' A10 is now the total row, which cannot be deleted.
        Click(Ribbon.Button16, "OK")
        Assert.Contains("系统不允许删除行", Messages.Last())
        App.ActiveSheet.Range("g7").Value = 5
        App.ActiveSheet.Range("g7").Select()
        ' A row with a value first gets a warning. Cancel stops there, while OK leads on to the
        ' Yes confirmation below.
        Click(Ribbon.Button16, "Cancel")
        Assert.Equal(10.0, App.ActiveSheet.Range("b1").Value)
        Click(Ribbon.Button16, "OK", "Yes")
        Assert.Equal(9.0, App.ActiveSheet.Range("b1").Value)
    End Sub

    <Fact>
    Public Sub LiftingProtectionUnprotectsAndNoProtectsAgain()
        NewProject(True)
        ' Yes lifts the protection and one more message follows. No on the next click protects the
        ' sheet again.
        Click(Ribbon.Button15, "Yes", "OK")
        Assert.False(Summary().ProtectContents)
        Click(Ribbon.Button15, "No")
        Assert.True(Summary().ProtectContents)
    End Sub

    <Fact>
    Public Sub HowToUseAndHomeSwitchSheets()
        NewProject(True, "张三")
        Click(Ribbon.Button21)
        Assert.Equal("使用说明", App.ActiveSheet.Name)
        Click(Ribbon.Button22)
        Assert.Equal("评估结果汇总表", App.ActiveSheet.Name)
        App.Workbooks.Open(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "构筑物现场勘察表.xltx"))
        ' In a workbook that is not a project, 如何使用 shows a message, while 返回首页 leaves that
        ' workbook's own sheet active.
        Click(Ribbon.Button21, "OK")
        Assert.Contains("请打开标准江城征收项目表", Messages.Last())
        Click(Ribbon.Button22)
        Assert.Equal("构筑物现场勘察表", App.ActiveSheet.Name)
    End Sub
End Class
