Imports System.Windows.Forms
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports Xunit

' 分户表生成Word文档: the form 生成分户单 writes one report per ticked household.
Public Class ReportTests
    Public Sub New()
        Reset()
        ' Both output folders are deleted before each test. This keeps the file-exists and
        ' folder-exists checks limited to what the current test produced.
        For Each folder In {"资产分户报告汇总", "房产分户报告汇总"}
            Dim path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder)
            If IO.Directory.Exists(path) Then IO.Directory.Delete(path, True)
        Next
    End Sub

    Private Shared Function OpenForm() As pelralia.生成分户单
        ' Single() fails unless exactly one such form is open. The second OpenForm call in the
        ' building test therefore depends on the first form no longer being open.
        Click(Ribbon.Button18)
        Return Application.OpenForms.OfType(Of pelralia.生成分户单)().Single()
    End Function

    Private Shared Sub Fill(ByVal sheet As Object, ByVal ParamArray cells() As Object)
        ' The cells alternate between address and value, stepping by 2. For example, Fill(s, "b2",
        ' "x") sets B2 to "x". An odd count would index past the end of the array.
        For i = 0 To cells.Length - 1 Step 2
            sheet.Range(cells(i)).Value = cells(i + 1)
        Next
    End Sub

    ' Each bookmark's paragraph as label：text, and the first table's rows.
    Private Shared Sub ReadReport(ByVal folder As String, ByVal name As String, ByRef fields As Dictionary(Of String, String), ByRef rows As List(Of String()))
        Using report = WordprocessingDocument.Open(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder, name & ".docx"), False)
            Dim body = report.MainDocumentPart.Document.Body
            ' The paragraph text is cut after the bookmark name plus one separator character. For
            ' example, "合计：12,345.60元整" yields "12,345.60元整". A repeated bookmark name would make
            ' ToDictionary throw.
            fields = body.Descendants(Of BookmarkStart)().ToDictionary(Function(b) b.Name.Value, Function(b) b.Parent.InnerText.Substring(b.Name.Value.Length + 1))
            ' Only the first top-level table is read, and its header row counts as rows(0).
            rows = body.Elements(Of Table)().First().Elements(Of TableRow)().Select(Function(r) r.Elements(Of TableCell)().Select(Function(c) c.InnerText).ToArray()).ToList()
        End Using
    End Sub

    <Fact>
    Public Sub AssetReportsHoldTheHouseholdsValuesAndAGrownTable()
        ProjectTests.NewProject(True, "张三", "李四")
        Fill(App.Worksheets("参数"), "b2", "江北项目", "b3", "江北管委会", "b4", "征收补偿", "b5", New Date(2019, 3, 15), "b6", "市场价值")
        App.Worksheets("张三").Select()
        Click(Ribbon.Button17, "2")
        For r = 7 To 13
            ' The seven item rows hold six values of 1000 and one of 6345.6, totalling 12345.6.
            ' That sum is the "12,345.60元整" expected under 合计, and with the header it gives the 8
            ' table rows checked below.
            Fill(App.ActiveSheet, "a" & r, r - 6, "b" & r, "物品" & (r - 6), "e" & r, "不打印", "f" & r, 1, "g" & r, If(r = 13, 6345.6, 1000))
        Next
        Fill(App.ActiveSheet, "c15", "壹万贰仟叁佰肆拾伍元陆角", "c20", "依据一", "b30", "说明一")
        Dim form = OpenForm()
        ' Every household is ticked when the form opens.
        Assert.Equal({True, True}, {form.CheckedListBox1.GetItemChecked(0), form.CheckedListBox1.GetItemChecked(1)})
        Answering(AddressOf form.Button1.PerformClick, "OK")
        Assert.Contains("共计[2]份", Messages.Single())
        Dim fields As Dictionary(Of String, String) = Nothing, rows As List(Of String()) = Nothing
        ReadReport("资产分户报告汇总", "张三", fields, rows)
        ' Expected values and bookmark names are matched by position. The base date 2019-03-15 is
        ' expected as "2019年03月15日".
        Assert.Equal({"江北项目", "黑龙江华天金宇资产评估有限公司", "江北管委会", "编号-张三", "张三", "12,345.60元整", "壹万贰仟叁佰肆拾伍元陆角", "征收补偿", "2019年03月15日", "市场价值", "依据一", "说明一"},
                     {"项目名称", "评估机构", "委托人", "分户报告编号", "被征收人", "合计", "大写", "评估目的", "评估基准日", "价值定义", "评估依据", "其他说明"}.Select(Function(k) fields(k)))
        Assert.Equal(8, rows.Count)
        Assert.Equal({"7", "物品7", "", "", "1", "6345.6", "", ""}, rows(7))
        Assert.True(IO.File.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "资产分户报告汇总", "李四.docx")))
    End Sub

    <Fact>
    Public Sub BuildingReportsFormatAmountsAndDatesMarkABlankNumberAndReportAFailure()
        ProjectTests.NewProject(False, "王五")
        Fill(App.Worksheets("参数"), "b8", "江城区政府", "b9", "江北一期", "b10", "征收补偿", "b11", New Date(2020, 6, 1), "b12", "市场价值")
        ' No 征收编号 value is filled in, so that bookmark is expected to read "---". The area 5000
        ' and amount 450000 are expected with two decimals and thousands separators.
        Fill(App.Worksheets("王五"), "a17", 1, "b17", "江北路1号", "e17", 5000, "f17", 450000, "e26", New Date(2020, 7, 1), "b24", "无")
        Dim form = OpenForm()
        Assert.True(form.RadioButton2.Checked)
        Answering(AddressOf form.Button1.PerformClick, "OK")
        Dim fields As Dictionary(Of String, String) = Nothing, rows As List(Of String()) = Nothing
        ReadReport("房产分户报告汇总", "王五", fields, rows)
        Assert.Equal({"编号-王五", "江城区政府", "江北一期", "---", "征收补偿", "王五", "2020年06月01日", "市场价值", "450,000.00元整", "无", "2020年07月01日"},
                     {"分户报告编号", "征收人", "征收范围", "征收编号", "估价目的", "被征收人", "价值时点", "价值类型", "合计", "其他事项", "报告日期"}.Select(Function(k) fields(k)))
        ' The table has the header row plus six further rows. rows(1) is the single filled item.
        Assert.Equal(7, rows.Count)
        Assert.Equal({"1", "江北路1号", "", "", "5,000.00", "450,000.00"}, rows(1))
        ' After the sheet is renamed, a second run must end with a message other than the
        ' completion text.
        App.Worksheets("王五").Name = "王六"
        Answering(AddressOf OpenForm().Button1.PerformClick, "OK")
        Assert.DoesNotContain("已经全部生成完毕", Messages.Last())
    End Sub

    <Fact>
    Public Sub TheFormFindsTogglesAndRefusesNothingTickedOrTheWrongType()
        ProjectTests.NewProject(True, "张三", "李四")
        Dim form = OpenForm()
        form.TextBox1.Text = "李"
        ' Button3 ticks only the entries that match the search text "李", which here is just the
        ' second household.
        form.Button3.PerformClick()
        Assert.Equal({False, True}, {form.CheckedListBox1.GetItemChecked(0), form.CheckedListBox1.GetItemChecked(1)})
        ' The first press of Button2 ticks every entry and the second press unticks them all. That
        ' leaves nothing ticked for the refusal check below.
        form.Button2.PerformClick()
        Assert.Equal({True, True}, {form.CheckedListBox1.GetItemChecked(0), form.CheckedListBox1.GetItemChecked(1)})
        form.Button2.PerformClick()
        Answering(AddressOf form.Button1.PerformClick, "OK")
        Assert.Contains("没有选择任何生成的对象", Messages.Last())
        form.CheckedListBox1.SetItemChecked(0, True)
        ' Choosing the building type while an asset project is open is refused, and no building
        ' output folder is created.
        form.RadioButton2.Checked = True
        Answering(AddressOf form.Button1.PerformClick, "OK")
        Assert.Contains("当前表不是房产征收分户表格", Messages.Last())
        Assert.False(IO.Directory.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "房产分户报告汇总")))
    End Sub
End Class
