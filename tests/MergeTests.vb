Imports System.Windows.Forms
Imports Xunit

' 合并项目分户表格数据: 导入与合并 copies the other open workbook's households into the active one.
Public Class MergeTests
    Public Sub New()
        Reset()
    End Sub

    ' Ticks as asked (all by default), picks the path and presses 确定.
    Private Shared Sub Merge(ByVal building As Boolean, ByVal oldVersion As Boolean, ByVal ParamArray answers() As String)
        Click(Ribbon.Button19)
        Dim form = Application.OpenForms.OfType(Of pelralia.导入与合并)().Single()
        ' RadioButton2 chooses building households and CheckBox1 chooses the old-version merge. 确定
        ' is Button1, and its dialogs take the queued answers.
        form.RadioButton2.Checked = building
        form.CheckBox1.Checked = oldVersion
        Answering(AddressOf form.Button1.PerformClick, answers)
    End Sub

    ' A source project whose first household has seven item rows, then an active one with these.
    Private Shared Function TwoProjects(ByVal asset As Boolean, ByVal ParamArray active() As String) As Object
        ProjectTests.NewProject(asset, "张三", "李四")
        ' The source workbook is kept before the second project becomes the active one.
        Dim source = App.ActiveWorkbook
        App.Worksheets("张三").Select()
        ' A new household's total row is 12 for assets and 23 for buildings. Appending 2 or 1 rows
        ' moves it to 14 or 24 and leaves item rows 7 to 13 or 17 to 23.
        Click(Ribbon.Button17, If(asset, "2", "1"))
        ' Each of the seven rows gets its row number in column A and 100 in the amount column, so
        ' the household totals 700.
        For r = If(asset, 7, 17) To If(asset, 13, 23)
            App.ActiveSheet.Range("a" & r).Value = r
            App.ActiveSheet.Range(If(asset, "g", "f") & r).Value = 100
        Next
        ProjectTests.NewProject(asset, active)
        Return source
    End Function

    <Fact>
    Public Sub AssetHouseholdsAreRebuiltFromTheTemplateWithTheirItemRows()
        Dim source = TwoProjects(True, "赵六")
        source.Worksheets("张三").Range("c5").Value = "张三"
        Merge(False, False, "OK")
        ' Messages holds exactly one entry, the success message box.
        Assert.Contains("所有项目成功的进行了合并", Messages.Single())
        Dim copy = App.Worksheets("张三")
        Assert.Equal({"张三", "编号-张三", 14.0, 13.0, 700.0}, {copy.Range("c5").Value, copy.Range("g4").Value, copy.Range("b1").Value, copy.Range("a13").Value, copy.Range("g14").Value})
        Dim summary = App.Worksheets("评估结果汇总表")
        ' 赵六 already fills summary row 8, so the merged 张三 takes row 9 with number 2, and 李四
        ' follows in row 10.
        Assert.Equal({2.0, "编号-张三", "张三", 700.0, "资产"}, {"a", "b", "c", "d", "e"}.Select(Function(c) summary.Range(c & "9").Value))
        Assert.Equal("=张三!R14C7", summary.Range("d9").FormulaR1C1)
        Assert.Equal("李四", summary.Range("c10").Value)
    End Sub

    <Fact>
    Public Sub BuildingHouseholdsAreRebuiltFromTheTemplate()
        Dim source = TwoProjects(False, "赵六")
        source.Worksheets("张三").Range("b11").Value = "征收补偿"
        Merge(True, False, "OK")
        Dim copy = App.Worksheets("张三")
        ' Building sheets hold the name in B12 and the total in column B, here in row 24.
        Assert.Equal({"张三", "征收补偿", 24.0, 23.0, 700.0}, {copy.Range("b12").Value, copy.Range("b11").Value, copy.Range("b1").Value, copy.Range("a23").Value, copy.Range("b24").Value})
        Assert.Equal("=张三!R24C2", App.Worksheets("评估结果汇总表").Range("d9").FormulaR1C1)
        Assert.Equal("房产", App.Worksheets("评估结果汇总表").Range("e10").Value)
    End Sub

    <Fact>
    Public Sub TheOldVersionCopiesSheetsWholeAndLinksTheirTotalRow()
        TwoProjects(True)
        Merge(False, True, "OK")
        ' The old version copies each sheet as it is, placing 张三 second, and links the summary to
        ' its existing total row 14.
        Assert.Equal("张三", App.Sheets(2).Name)
        Dim summary = App.Worksheets("评估结果汇总表")
        Assert.Equal("=张三!R14C7", summary.Range("d8").FormulaR1C1)
        ' With no households in the active project, the merged ones are numbered from row 8.
        Assert.Equal({1.0, "张三", 700.0, 2.0, "李四"}, {"a8", "c8", "d8", "a9", "c9"}.Select(Function(c) summary.Range(c).Value))
    End Sub

    <Fact>
    Public Sub AThirdWorkbookTheWrongTypeATakenNameOrNothingTickedMergeNothing()
        ProjectTests.NewProject(True)
        Click(Ribbon.Button19)
        Application.OpenForms.OfType(Of pelralia.导入与合并)().Single().Button2.PerformClick()
        Reset()
        TwoProjects(True, "李四")
        For Each oldVersion In {False, True}
            Click(Ribbon.Button19)
            Dim taken = Application.OpenForms.OfType(Of pelralia.导入与合并)().Single()
            ' Unticking the first item leaves 李四, a name the active project already has, so both
            ' merge kinds report it and add nothing.
            taken.CheckedListBox1.SetItemChecked(0, False)
            taken.CheckBox1.Checked = oldVersion
            Answering(AddressOf taken.Button1.PerformClick, "OK", "OK")
            Assert.Contains("[李四]", Messages(Messages.Count - 2))
        Next
        ' Six sheets are the template's five plus the one 李四 sheet.
        Assert.Equal(6, App.Sheets.Count)
        Assert.Null(App.Worksheets("评估结果汇总表").Range("c9").Value)
        Merge(True, False, "OK")
        ' Choosing building households for an asset source is refused, and the form stays open.
        Assert.Contains("不是房产征收分户表格", Messages.Last())
        Application.OpenForms.OfType(Of pelralia.导入与合并)().Single().Close()
        Click(Ribbon.Button19)
        Dim form = Application.OpenForms.OfType(Of pelralia.导入与合并)().Single()
        ' Button2 is pressed before 确定, which then shows one message box and merges nothing.
        form.Button2.PerformClick()
        Answering(AddressOf form.Button1.PerformClick, "OK")
        Assert.Null(App.Worksheets("评估结果汇总表").Range("c9").Value)
        ProjectTests.NewProject(True)
        ' With a third workbook open, the button shows a message instead of the form.
        Click(Ribbon.Button19, "OK")
        Assert.Contains("不能超过2个", Messages.Last())
        Assert.Empty(Application.OpenForms.OfType(Of pelralia.导入与合并)())
    End Sub
End Class
