' Merges household sheets from a second open workbook into the active workbook, and lists each
' merged sheet on the active workbook's 评估结果汇总表. On load, the form fills CheckedListBox1 with the
' names in column C of the other workbook's summary, reading from row 8 down to the first empty B
' cell. Button1 then takes one of three paths. CheckBox1 copies whole sheets; RadioButton1
' rebuilds each sheet from the hidden 资产 template; RadioButton2 rebuilds it from the hidden 房产
' template. Each path first checks cell E8 of the source summary for the matching type. Every
' merged sheet gets one summary row holding a running number, a name link, the sheet name, a total
' link and the type.
Imports Microsoft.Office.Interop
''' <summary>
''' All work goes through Appexcel. The form expects at most two open workbooks: the active one as
''' the target and one other as the source.
''' </summary>
Public Class 导入与合并
    ''' <summary>
    ''' 窗口初始化
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 导入与合并_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Reads the household list once, when the form opens. Button1 later looks up each checked
        ' item by its text as a sheet name in the source workbook, so the list text must match the
        ' sheet names there.
        Dim p As Integer
        Dim wbname As String
        Dim i As Integer
        On Error Resume Next   '如果遇到错误,忽略掉
        ' The count check fires only on reaching a third workbook. The first two have already been
        ' handled by then, so names from the other workbook may already be in the list when the
        ' message shows.
        For i = 1 To Appexcel.Workbooks.Count
            If i > 2 Then
                ' Button1 is not enabled again anywhere in this form, so the form has to be opened
                ' again after a workbook is closed.
                Button1.Enabled = False
                MsgBox("打开的工作薄不能超过2个，请关闭一个工作薄后在使用本功能！", MsgBoxStyle.Information, "提示")
                Exit Sub
            Else
                '如果工作薄名不等于激活的名 那么
                If Appexcel.Workbooks.Item(i).Name <> Appexcel.ActiveWorkbook.Name Then
                    '定义工作薄名成员 等于工作薄的名字
                    wbname = Appexcel.Workbooks.Item(i).Name
                    ' The last row with a value in column C of the other workbook's summary sheet. It
                    ' is only the loop's upper bound.
                    Dim k As Integer = (Appexcel.Workbooks.Item(wbname).Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 3).End(Excel.XlDirection.xlUp).Row)
                    ' Household rows start at 8. If the source has no readable 评估结果汇总表, errors are
                    ' skipped, k keeps its default of 0, and the loop reads no row.
                    For p = 8 To k
                        ' The first empty B cell ends the list, even when later rows in column C
                        ' still hold names.
                        If Appexcel.Workbooks.Item(wbname).Sheets("评估结果汇总表").Range("b" & p).value = Nothing Then
                            Exit For
                        End If
                        '添加工作表名到控件1中
                        Me.CheckedListBox1.Items.Add(Appexcel.Workbooks.Item(wbname).Sheets("评估结果汇总表").Range("C" & p).value)
                        If Appexcel.Workbooks.Item(wbname).Sheets("评估结果汇总表").Range("b" & p).value = Nothing Then
                            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.Items.Count - 1, False)
                        Else
                            ' Every listed household starts checked, so Button1 merges all of them
                            ' unless the user clears some.
                            Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.Items.Count - 1, True)
                        End If

                    Next

                End If
            End If
        Next
        ' RadioButton1, the 资产 template path, is the default mode each time the form opens.
        Me.RadioButton1.Checked = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' lastNo is left untyped because it takes whatever the summary's column A cell returns
        ' before 1 is added to it.
        Dim lastNo
        Dim rowNum As Integer
        Dim headerRow As Integer
        Dim totalRow As Integer
        Dim itemRows As Integer
        Dim addRows As Integer
        Dim copyTotalRow As Integer
        Dim n As Integer
        Dim im As Integer
        Dim resultNum As Integer
        Dim i As Integer
        ' h_wbname is the source workbook and act_wbname the target. sh_name holds the current
        ' list item, used both as the source sheet name and as the name of the new sheet.
        Dim h_wbname
        Dim sh_name
        Dim act_wbname
        ' Errors are skipped statement by statement. A household whose copy cannot take its name
        ' is removed again below, before any summary row is written for it.
        On Error Resume Next   '如果遇到错误,忽略掉
        '激活工作薄的名赋值
        act_wbname = Appexcel.ActiveWorkbook.Name

        Dim wbIndex As Integer
        ' With two workbooks open, this picks the one that is not active. With more, the
        ' non-active workbook with the highest index wins.
        For wbIndex = 1 To Appexcel.Workbooks.Count
            If Appexcel.Workbooks.Item(wbIndex).Name <> Appexcel.ActiveWorkbook.Name Then
                h_wbname = Appexcel.Workbooks.Item(wbIndex).Name
            End If
        Next


        ' CheckBox1 copies each checked source sheet whole, layout and contents, instead of
        ' rebuilding it from a template.
        If Me.CheckBox1.Checked = True Then

            ' E8 of the source summary is the type marker of its first household row; only 资产
            ' sources are accepted on this path.
            If Appexcel.Workbooks.Item(h_wbname).Sheets("评估结果汇总表").Range("e8").value <> "资产" Then
                MsgBox("不是资产征收分户表格,请打开资产分户项目表然后在使用本功能！", MsgBoxStyle.Information, "非资产征收表提示")
                Exit Sub
            End If
            '屏幕刷新 停止
            Appexcel.ScreenUpdating = False
            ' Clearing both radio buttons stops the two template paths below from running on the
            ' same selection after this one.
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = False
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                If Me.CheckedListBox1.GetItemChecked(i) = True Then
                    sh_name = Me.CheckedListBox1.Items(i)
                    ' Copy places the sheet before 使用说明 in the active workbook and makes the copy
                    ' the active sheet. The name check and the summary writes below rely on that.
                    Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Copy(Before:=Appexcel.ActiveWorkbook.Sheets("使用说明"))
                    ' Screen updating is turned back on right after each copy, so only the copy
                    ' itself runs without refresh.
                    Appexcel.ScreenUpdating = True
                    ' A name that the active workbook already holds gives the copy Excel's own name,
                    ' such as "张三 (2)": the copy is removed and the household is not merged.
                    If Appexcel.ActiveSheet.Name <> sh_name Then
                        Shanchufuben()
                        MsgBox("当前项目表中已经存在名称为[" & sh_name & "]的工作表，该分户表没有合并！", MsgBoxStyle.Information, "提示")
                        Continue For
                    End If
                    ' The new summary row goes at rowNum+1, under the last value in column A of the
                    ' active workbook's summary sheet.
                    rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
                    lastNo = Appexcel.Sheets("评估结果汇总表").Cells(rowNum, 1).value
                    ' Above row 8 is the header 序号: the summary has no household yet.
                    If rowNum < 8 Then lastNo = 0
                    ' The summary is unprotected once per household, but protected again only
                    ' once, after all paths finish.
                    Appexcel.Worksheets("评估结果汇总表").Unprotect("qwertyu123456789")
                    ' The number is the previous A value plus one, written as a constant formula.
                    ' For example, 5 above gives "=6", and an empty summary "=1".
                    Appexcel.Worksheets("评估结果汇总表").Range("a" & rowNum + 1).FormulaR1C1 = "=" & lastNo + 1
                    ' Column B links to cell G3 of the copied sheet by its name.
                    Appexcel.Worksheets("评估结果汇总表").Range("b" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R3C7"
                    ' Column C receives the sheet name as plain text through FormulaR1C1.
                    Appexcel.Worksheets("评估结果汇总表").Range("c" & rowNum + 1).FormulaR1C1 = Appexcel.ActiveSheet.Name

                    ' Unlike the template paths, which take the total row from B1, this path finds
                    ' it by text. Every cell of A1:F1000 in the source sheet is compared with 合
                    ' 计, including its three spaces.
                    Dim searchRange As Object = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a1: f1000")
                    Dim strFind As String = "合   计"
                    ' For Each walks an Excel range left to right and then down. When the text
                    ' appears more than once, the last matching row sets column D; when it never
                    ' appears, column D stays empty.
                    For Each cell As Object In searchRange
                        If CStr(cell.value) = strFind Then
                            ' Column D links to column G of the matching row. For example, a match
                            ' in row 20 gives =name!R20C7.
                            Appexcel.Worksheets("评估结果汇总表").Range("d" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R" & cell.Row & "C7"
                        End If
                    Next
                    ' Column E marks the household type, the same kind of marker the E8 check
                    ' reads in the source summary.
                    Appexcel.Worksheets("评估结果汇总表").Range("e" & rowNum + 1).value = "资产"
                End If
            Next

            '屏幕刷新 开始
            Appexcel.ScreenUpdating = True
        End If


        ' RadioButton1 rebuilds each household from the hidden 资产 template in the active workbook,
        ' copying only the header cells and the item rows.
        If Me.RadioButton1.Checked = True Then
            If Appexcel.Workbooks.Item(h_wbname).Sheets("评估结果汇总表").Range("e8").value <> "资产" Then
                MsgBox("不是资产征收分户表格,请打开资产分户项目表然后在使用本功能！", MsgBoxStyle.Information, "非资产征收表提示")
                Exit Sub
            End If
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                '循环遍历控件1 如果控件1的值是选中的 那么
                If Me.CheckedListBox1.GetItemChecked(i) = True Then
                    '定义表名赋值
                    sh_name = Me.CheckedListBox1.Items(i)
                    '源表A1是表头行，B1是合计行
                    headerRow = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a1").value
                    totalRow = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b1").value
                    '状态栏显示
                    Appexcel.Application.StatusBar = "正在导入：" & "[" & sh_name & "]"
                    '屏幕刷新 停止
                    Appexcel.Application.ScreenUpdating = False
                    '打开表单
                    Appexcel.Worksheets("资产").Unprotect("qwertyu123456789")
                    ' The template is made visible only for as long as the copy and the header
                    ' fill take; it is hidden and protected again before the summary is touched.
                    Appexcel.Sheets("资产").Visible = True
                    '把工作表拷贝到活动工作薄的最后一个工作表之前
                    Appexcel.Sheets("资产").Copy(Before:=Appexcel.Sheets(Appexcel.Sheets.Count))
                    '定义名字等于 工作表名
                    Appexcel.ActiveSheet.Name = sh_name
                    '复制内容
                    Appexcel.ActiveSheet.Range("a2").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a2").value
                    Appexcel.ActiveSheet.Range("a4").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a4").value
                    Appexcel.ActiveSheet.Range("g4").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("g4").value
                    Appexcel.ActiveSheet.Range("c5").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c5").value
                    ' C14 and C15 take the two source rows just below the total row. For example,
                    ' B1 = 15 copies C17 and C18.
                    Appexcel.ActiveSheet.Range("c14").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & totalRow + 2).value
                    Appexcel.ActiveSheet.Range("c15").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & totalRow + 3).value
                    Appexcel.Sheets("资产").Visible = False
                    Appexcel.Worksheets("资产").Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, _
                                     Scenarios:=True, AllowFormattingCells:=True)
                    ' A copy that could not take the name is removed, as in the old-version path.
                    If Appexcel.ActiveSheet.Name <> sh_name Then
                        ' On this skip path, screen updating and the status bar are restored here,
                        ' because Continue For jumps past the later resets.
                        Shanchufuben()
                        Appexcel.Application.ScreenUpdating = True
                        Appexcel.Application.StatusBar = False
                        MsgBox("当前项目表中已经存在名称为[" & sh_name & "]的工作表，该分户表没有合并！", MsgBoxStyle.Information, "提示")
                        Continue For
                    End If
                    '查找最后一行有值的行
                    rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
                    lastNo = Appexcel.Workbooks.Item(act_wbname).Sheets("评估结果汇总表").Cells(rowNum, 1).value
                    If rowNum < 8 Then lastNo = 0
                    '把工作薄锁定状态取消
                    Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Unprotect("qwertyu123456789")
                    ' As in the old-version path, the number follows the previous summary row.
                    Appexcel.Workbooks.Item(act_wbname).Sheets("评估结果汇总表").Range("a" & rowNum + 1).FormulaR1C1 = "=" & lastNo + 1

                    ' Unlike the other paths, column B gets a copied value from source G4 rather
                    ' than a formula, so later edits to G4 of the new sheet do not reach the
                    ' summary.
                    Appexcel.Worksheets("评估结果汇总表").Range("b" & rowNum + 1).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("g4").value
                    Appexcel.Worksheets("评估结果汇总表").Range("c" & rowNum + 1).FormulaR1C1 = Appexcel.ActiveSheet.Name
                    Appexcel.Worksheets("评估结果汇总表").Range("e" & rowNum + 1).value = "资产"
                    Appexcel.Application.ScreenUpdating = True
                    '把值复制到空行 比如 表a 表a1 表a2 表a3 前面表a1，表a2为空 表a3，表a4不为空 把表a3，表a4写入到空行
                    itemRows = totalRow - headerRow - 1
                    ' The template holds 5 item rows. For example, A1 = 6 and B1 = 15 gives itemRows = 8,
                    ' so 3 rows are inserted.
                    If itemRows > 5 Then
                        addRows = itemRows - 5
                        ' Rows are inserted above row copyTotalRow-1 of the new sheet, taken from its B1
                        ' before any insert.
                        copyTotalRow = Appexcel.ActiveSheet.Cells(1, 2).value
                        Appexcel.ScreenUpdating = False
                        ' Every insert goes at the same row, so each one pushes the earlier
                        ' inserts and the rows below it down. The sheet is unprotected around each
                        ' insert because Excel refuses to insert rows on a protected sheet.
                        For n = 1 To addRows
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Unprotect("qwertyu123456789")
                            ' Select works here because the new sheet is still the active sheet
                            ' after the copy.
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("a" & copyTotalRow - 1).Select()
                            Appexcel.Selection.EntireRow.Insert()
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, _
                            Scenarios:=True, AllowFormattingCells:=True)
                        Next
                        Appexcel.ScreenUpdating = True
                        ' B1 of the new sheet is read after the inserts rather than before, so any
                        ' change the inserts make to it is picked up as the total row.
                        resultNum = Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("b1").value
                        ' Column D links to column G of that total row on the new sheet.
                        Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Range("d" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R" & resultNum & "C7"

                        ' Rows 7 to resultNum-1 are copied. Column E is skipped, and nothing is
                        ' copied when resultNum is 7 or less.
                        For im = 7 To resultNum - 1
                            ' Each source row im goes to the same row im on the new sheet. The
                            ' upper bound comes from the new sheet's B1, not the source's.
                            Appexcel.ActiveSheet.Range("a" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a" & im).value
                            Appexcel.ActiveSheet.Range("b" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b" & im).value
                            Appexcel.ActiveSheet.Range("c" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & im).value
                            Appexcel.ActiveSheet.Range("d" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("d" & im).value
                            Appexcel.ActiveSheet.Range("f" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("f" & im).value
                            Appexcel.ActiveSheet.Range("g" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("g" & im).value
                            Appexcel.ActiveSheet.Range("h" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("h" & im).value
                            Appexcel.ActiveSheet.Range("i" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("i" & im).value
                        Next

                    Else
                        ' With five or fewer items no row is inserted, and the template's own B1
                        ' gives the total row.
                        resultNum = Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("b1").value
                        Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Range("d" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R" & resultNum & "C7"
                        For im = 7 To resultNum - 1
                            Appexcel.ActiveSheet.Range("a" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a" & im).value
                            Appexcel.ActiveSheet.Range("b" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b" & im).value
                            Appexcel.ActiveSheet.Range("c" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & im).value
                            Appexcel.ActiveSheet.Range("d" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("d" & im).value
                            Appexcel.ActiveSheet.Range("f" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("f" & im).value
                            Appexcel.ActiveSheet.Range("g" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("g" & im).value
                            Appexcel.ActiveSheet.Range("h" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("h" & im).value
                            Appexcel.ActiveSheet.Range("i" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("i" & im).value
                        Next

                    End If
                End If
                ' This runs for unchecked items too, so the status bar is reset after every list
                ' entry; only the skip path jumps past it.
                Appexcel.Application.StatusBar = False
            Next
        End If


        ' RadioButton2 runs the same rebuild from the hidden 房产 template, with its own header
        ' cells, a six-row item threshold, items from row 17 and the total in column B.
        If Me.RadioButton2.Checked = True Then
            If Appexcel.Workbooks.Item(h_wbname).Sheets("评估结果汇总表").Range("e8").value <> "房产" Then
                MsgBox("不是房产征收分户表格,请打开房产分户项目表然后在使用本功能！", MsgBoxStyle.Information, "非资产征收表提示")
                Exit Sub
            End If
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                '循环遍历控件1 如果控件1的值是选中的 那么
                If Me.CheckedListBox1.GetItemChecked(i) = True Then
                    '定义表名赋值
                    sh_name = Me.CheckedListBox1.Items(i)
                    '源表A1是表头行，B1是合计行
                    headerRow = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a1").value
                    totalRow = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b1").value
                    '标签显示
                    Me.Label1.Text = "[" & sh_name & "]"
                    '屏幕刷新 停止
                    Appexcel.Application.ScreenUpdating = False
                    '打开表单
                    Appexcel.Worksheets("房产").Unprotect("qwertyu123456789")
                    Appexcel.Sheets("房产").Visible = True
                    '把工作表拷贝到活动工作薄的最后一个工作表之前
                    Appexcel.Sheets("房产").Copy(Before:=Appexcel.Sheets(Appexcel.Sheets.Count))
                    '定义名字等于 工作表名
                    Appexcel.ActiveSheet.Name = sh_name
                    '复制内容
                    Appexcel.ActiveSheet.Range("b12").value = sh_name
                    Appexcel.ActiveSheet.Range("a4").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a4").value
                    Appexcel.ActiveSheet.Range("b5").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b5").value
                    Appexcel.ActiveSheet.Range("b6").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b6").value
                    Appexcel.ActiveSheet.Range("b7").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b7").value
                    Appexcel.ActiveSheet.Range("b11").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b11").value
                    Appexcel.ActiveSheet.Range("f12").value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("f12").value
                    Appexcel.Sheets("房产").Visible = False
                    Appexcel.Worksheets("房产").Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, _
                                     Scenarios:=True, AllowFormattingCells:=True)
                    If Appexcel.ActiveSheet.Name <> sh_name Then
                        Shanchufuben()
                        ' Only screen updating needs restoring here, since this path never sets
                        ' the status bar.
                        Appexcel.Application.ScreenUpdating = True
                        MsgBox("当前项目表中已经存在名称为[" & sh_name & "]的工作表，该分户表没有合并！", MsgBoxStyle.Information, "提示")
                        Continue For
                    End If
                    '查找最后一行有值的行
                    rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
                    lastNo = Appexcel.Workbooks.Item(act_wbname).Sheets("评估结果汇总表").Cells(rowNum, 1).value
                    If rowNum < 8 Then lastNo = 0
                    '把工作薄锁定状态取消
                    Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Unprotect("qwertyu123456789")
                    Appexcel.Workbooks.Item(act_wbname).Sheets("评估结果汇总表").Range("a" & rowNum + 1).FormulaR1C1 = "=" & lastNo + 1

                    ' Column B links to A4 of the new sheet, the cell just copied from the source.
                    Appexcel.Worksheets("评估结果汇总表").Range("b" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R4C1"
                    Appexcel.Worksheets("评估结果汇总表").Range("c" & rowNum + 1).FormulaR1C1 = Appexcel.ActiveSheet.Name
                    Appexcel.Worksheets("评估结果汇总表").Range("e" & rowNum + 1).value = "房产"
                    Appexcel.Application.ScreenUpdating = True
                    '把值复制到空行 比如 表a 表a1 表a2 表a3 前面表a1，表a2为空 表a3，表a4不为空 把表a3，表a4写入到空行
                    itemRows = totalRow - headerRow - 1
                    ' For example, A1 = 10 and B1 = 20 gives itemRows = 9, so 3 rows are inserted.
                    If itemRows > 6 Then
                        addRows = itemRows - 6
                        ' As in the 资产 path, rows are inserted above row copyTotalRow-1, taken
                        ' from the new sheet's B1 before any insert.
                        copyTotalRow = Appexcel.ActiveSheet.Cells(1, 2).value
                        '屏幕刷新 停止
                        Appexcel.ScreenUpdating = False
                        For n = 1 To addRows
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Unprotect("qwertyu123456789")
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("a" & copyTotalRow - 1).Select()
                            Appexcel.Selection.EntireRow.Insert()
                            Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, _
                            Scenarios:=True, AllowFormattingCells:=True)
                        Next
                        Appexcel.ScreenUpdating = True
                        resultNum = Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("b1").value
                        ' Here the total is linked from column B (C2) of the total row, not from
                        ' column G.
                        Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Range("d" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R" & resultNum & "C2"

                        ' Item rows start at 17 here instead of 7, and all columns A through F are
                        ' copied.
                        For im = 17 To resultNum - 1
                            Appexcel.ActiveSheet.Range("a" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a" & im).value
                            Appexcel.ActiveSheet.Range("b" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b" & im).value
                            Appexcel.ActiveSheet.Range("c" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & im).value
                            Appexcel.ActiveSheet.Range("d" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("d" & im).value
                            Appexcel.ActiveSheet.Range("e" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("e" & im).value
                            Appexcel.ActiveSheet.Range("f" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("f" & im).value
                        Next

                    Else
                        ' For example, A1 = 10 and B1 = 14 gives itemRows = 3, which is not over
                        ' 6, so no row is inserted and the template's B1 is used as it stands.
                        resultNum = Appexcel.Workbooks.Item(act_wbname).Sheets(sh_name).Range("b1").value
                        Appexcel.Workbooks.Item(act_wbname).Worksheets("评估结果汇总表").Range("d" & rowNum + 1).FormulaR1C1 = "=" & sh_name & "!R" & resultNum & "C2"
                        For im = 17 To resultNum - 1
                            Appexcel.ActiveSheet.Range("a" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("a" & im).value
                            Appexcel.ActiveSheet.Range("b" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("b" & im).value
                            Appexcel.ActiveSheet.Range("c" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("c" & im).value
                            Appexcel.ActiveSheet.Range("d" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("d" & im).value
                            Appexcel.ActiveSheet.Range("e" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("e" & im).value
                            Appexcel.ActiveSheet.Range("f" & im).value = Appexcel.Workbooks.Item(h_wbname).Sheets(sh_name).Range("f" & im).value
                        Next
                    End If
                End If
            Next
        End If

        ' The summary is protected once, after all paths, with no extra options. The household
        ' sheets keep the protection set while they were built.
        Appexcel.Worksheets("评估结果汇总表").Protect("qwertyu123456789")
        ' The form closes before the message shows. Any Exit Sub above skips both the close and
        ' the message.
        Me.Close()   '关闭窗口
        ' This message also shows when some households were skipped for duplicate names, since
        ' each skip only showed its own notice and moved on.
        MsgBox("恭喜！所有项目成功的进行了合并，但请务必检查汇总表公式链接是否正确，汇总表中缺少公式则需要手动进行改动。")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim i As Int16
        ' The first item's state decides the toggle: unchecked checks all, checked clears all. An
        ' empty list has nothing to toggle.
        If Me.CheckedListBox1.Items.Count = 0 Then Exit Sub
        ' The first item alone decides the toggle. For example, with item 0 checked and the rest
        ' unchecked, one click clears all of them and the next click checks all of them.
        If Me.CheckedListBox1.GetItemChecked(0) = False Then
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                Me.CheckedListBox1.SetItemChecked(i, True)
            Next
        ElseIf Me.CheckedListBox1.GetItemChecked(0) = True Then
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                Me.CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Closes without merging. Load only reads the workbooks, so nothing in them has been
        ' changed unless Button1 ran.
        Me.Close()
        MyBase.Dispose()  '释放窗口控件并将内存返回给系统。
    End Sub
End Class
