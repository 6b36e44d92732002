Imports Xunit

' Buttons 6, 7, 8, 9 and 13 open the bundled reference and survey templates.
Public Class ReferenceTests
    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so Reset() runs before every test.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub EachButtonOpensANewWorkbookFromItsTemplate()
        ' The buttons and titles arrays are paired by index, so the two lists must be reordered
        ' together. Excel names a workbook made from a template after the template plus a number,
        ' which is why the name is checked with StartsWith while cell A1 must match exactly.
        Dim buttons = {Ribbon.Button6, Ribbon.Button7, Ribbon.Button8, Ribbon.Button9, Ribbon.Button13}
        Dim titles = {"构筑物现场勘察表", "房屋建筑附属设施补偿评估参考价格", "交通-温室-鱼池征收补偿标准", "棚室种植农作物补偿参考", "房屋征收补偿估价调查登记表"}
        For i = 0 To 4
            Click(buttons(i))
            Assert.StartsWith(titles(i), App.ActiveWorkbook.Name)
            Assert.Equal(titles(i), App.ActiveSheet.Range("a1").Value)
            ' Excel reports StatusBar as False when its default status text is showing.
            Assert.Equal(False, App.StatusBar)
        Next
    End Sub

    <Fact>
    Public Sub AMissingTemplateLeavesTheErrorOnTheStatusBar()
        Dim template = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "棚室种植农作物补偿参考.xltx")
        ' Renaming the template hides it from button 9. The Finally block restores it even if
        ' Click throws, so later tests still find it.
        IO.File.Move(template, template & ".away")
        Try
            Click(Ribbon.Button9)
        Finally
            IO.File.Move(template & ".away", template)
        End Try
        ' The failed click leaves no workbook open, and the status bar names the missing file.
        Assert.Equal(0, App.Workbooks.Count)
        Assert.Contains("棚室种植农作物补偿参考.xltx", CStr(App.StatusBar))
    End Sub
End Class
