Imports ClosedXML.Excel
Imports Xunit

Public Class StartTests
    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub TheRibbonShowsItsTabWithTheOpenButtonRelabelled()
        ' Single() also asserts that the ribbon has exactly one tab. The group labels are compared
        ' in order.
        Dim tab = Ribbon.Tabs.Single()
        Assert.Equal("征收", tab.Label)
        Assert.Equal({"征收项目", "资产", "房产", "通用", "关于"}, tab.Groups.Select(Function(g) g.Label))
        ' The Open button's label ends with a carriage return.
        Assert.Equal("打开" & vbCr, Ribbon.Button3.Label)
        Assert.False(Ribbon.Menu2.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsItsMessage()
        Click(Ribbon.Button20, "OK")
        ' Messages.Single() requires the About click to show exactly one message.
        Assert.Contains("江城征收系统2019", Messages.Single())
    End Sub

    <Fact>
    Public Sub OpenOpensTheChosenWorkbook()
        ' ClosedXML builds the test workbook in the temp folder, and its path is then passed to
        ' the Open click as the chosen file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "打开测试.xlsx")
        Using book As New XLWorkbook()
            book.AddWorksheet("表一").Cell("B2").Value = 42
            book.SaveAs(path)
        End Using
        Click(Ribbon.Button3, path)
        Assert.Equal("打开测试.xlsx", App.ActiveWorkbook.Name)
        ' Excel returns numeric cell values as Double, so 42 is compared as 42.0.
        Assert.Equal(42.0, App.ActiveSheet.Range("B2").Value)
    End Sub
End Class
