Imports System.Windows.Forms
Imports Xunit

' The forms 用户信息, 资产基本参数 and 房产项目基本参数.
Public Class FormTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so Reset runs before every test and clears the
    ''' workbooks, forms and first-use setting that the test before left behind.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' Single throws unless exactly one form of that type is open, so each call also checks that
    ''' the form was shown once.
    ''' </summary>
    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub UserInformationRecordsFirstUseSoTheNextCreateMakesTheProject()
        Dim settings = pelralia.My.MySettings.Default
        Reset(firstUse:=True)
        ' On first use the create button needs one OK for a message box and shows the user
        ' information form instead of a project.
        Click(Ribbon.Button2, "OK")
        Dim info = Shown(Of pelralia.用户信息)()
        Assert.Contains(Environment.MachineName, info.TextBox1.Text)
        Assert.True(info.TextBox1.ReadOnly)
        info.Button1.PerformClick()
        ' Reload rereads the stored settings and drops in-memory values, so "0" here means the
        ' form saved the setting.
        settings.Reload()
        Assert.Equal("0", settings.Wyhxx)
        ' No replies are queued, so this second click must raise no dialog, and it now opens the
        ' project workbook.
        Click(Ribbon.Button2)
        Assert.Equal(1, App.Workbooks.Count)
    End Sub

    <Fact>
    Public Sub AssetParametersAreShownAndWrittenToTheParameterSheet()
        ProjectTests.NewProject(True, "张三")
        Dim form = Shown(Of pelralia.资产基本参数)()
        Assert.Equal("黑龙江华天金宇资产评估有限公司", form.ComboBox1.Text)
        Assert.Equal(2, form.ComboBox1.Items.Count)
        form.TextBox1.Text = "江北新区征收项目"
        form.TextBox2.Text = "江北新区管委会"
        form.DateTimePicker1.Value = New Date(2019, 3, 15)
        form.Button1.PerformClick()
        Dim household = App.Worksheets("张三")
        Assert.Equal({"江北新区征收项目", "江北新区管委会"}, {household.Range("a2").Value, household.Range("a4").Value})
        Assert.Equal(New Date(2019, 3, 15), App.Worksheets("参数").Range("b5").Value)
        Assert.Equal(New Date(2019, 3, 15), household.Range("c15").Value)
        Click(Ribbon.Button5)
        form = Shown(Of pelralia.资产基本参数)()
        Assert.Equal("江北新区征收项目", form.TextBox1.Text)
        ' Only the date part of the picker's value is compared.
        Assert.Equal(New Date(2019, 3, 15), form.DateTimePicker1.Value.Date)
        form.TextBox1.Text = "改了又取消"
        ' Button2 closes the form without writing, so the sheet keeps the earlier title.
        form.Button2.PerformClick()
        Assert.Equal("江北新区征收项目", household.Range("a2").Value)
    End Sub

    <Fact>
    Public Sub BuildingParametersAreShownAndWrittenToTheParameterSheet()
        ProjectTests.NewProject(False, "王五")
        Shown(Of pelralia.房产项目基本参数)().Close()
        ' In a building project the asset parameters button opens no form.
        Click(Ribbon.Button5)
        Assert.Empty(Application.OpenForms.OfType(Of pelralia.资产基本参数)())
        Click(Ribbon.Button12)
        Dim form = Shown(Of pelralia.房产项目基本参数)()
        form.ComboBox1.Text = "priletec有限公司哈尔滨分公司"
        form.TextBox1.Text = "江城区人民政府"
        form.TextBox2.Text = "江北一期"
        form.TextBox3.Text = "为征收补偿提供参考"
        form.DateTimePicker1.Value = New Date(2020, 6, 1)
        form.TextBox4.Text = "市场价值"
        form.Button1.PerformClick()
        Dim household = App.Worksheets("王五")
        Assert.Equal({"priletec有限公司哈尔滨分公司", "江城区人民政府", "江北一期", "为征收补偿提供参考", "市场价值"},
                     {household.Range("a2").Value, household.Range("b5").Value, household.Range("b6").Value, household.Range("b11").Value, household.Range("b13").Value})
        Assert.Equal(New Date(2020, 6, 1), household.Range("f12").Value)
    End Sub
End Class
