' Adds household sheets to an appraisal workbook, inserts and deletes rows in them, and moves
' project parameters between form controls and the 参数 sheet, all through the shared Appexcel
' object and so on whichever workbook is active. Each worksheet command first requires 参数!A1 to
' equal APP_NAME. Adding a household copies a hidden template sheet (资产 or 房产), renames the copy,
' writes its name and report number into it, and appends a row to 评估结果汇总表 whose column D formula
' points at the copy's total cell. Row commands read the total row's number from B1 of the active
' sheet. Every edited sheet is unprotected with MyPassword first and protected again afterwards.
Option Explicit

Imports Excel = Microsoft.Office.Interop.Excel

Module Module1
    Public Const ErrorFlag As Boolean = False
    Public Const MyPassword = "<SHEET_PASSWORD>"
    Public WorkBookName
    Public Const RowsPerPage As Integer = 25
    Public Const MyBookPassword As String = "<BOOK_PASSWORD>"
    Public Const APP_NAME As String = "江城资产"
    Public Const ZSB_NAME As String = "黑龙江华天金宇资产评估有限公司"
    Public Const ASB_NAME As String = "priletec有限公司哈尔滨分公司"
    ''' <summary>
    ''' Taken from the add-in when the module is first used, so every Worksheets("...") lookup below
    ''' resolves against the workbook active at call time.
    ''' </summary>
    Public Appexcel As Excel.Application = Globals.ThisAddIn.Application

    ''' <summary>
    ''' Appends an asset household. Under On Error Resume Next a failing step is skipped and the
    ''' following steps still run.
    ''' </summary>
    Public Sub Charuzichanfenhubiao()
        Dim XMMC As String, FHBGKH As String, RowsCount As Integer
        Dim CurrentRow As Integer
        Dim CurrName

        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> APP_NAME Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表然后再点击该功能按钮！", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If


        '*********故意！防止出现房产类分户单时增加资产分户表*********
        If Appexcel.Worksheets("评估结果汇总表").Range("e6").value = "房产" Then
            MsgBox("当前表隶属于房产征收分户表，无法增加资产分户表功能！请打开资产项目表在执行本功能。", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If

        ' Finds the last filled cell in column A by going up from the sheet's bottom row.
        ' Household rows start at row 8, so a result below 8 means only headers are present.
        RowsCount = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
        ' Cancel returns an empty string. That empty name matches any blank C cell below and shows
        ' the duplicate message; otherwise it reaches the length check and the procedure ends
        ' without a change.
        XMMC = InputBox("请输入拟增加的分户表被征收人的名称(命名请避免加减乘除等非法字符)：", "增加分户表", "")

        ' The comparison is case-sensitive, while Excel sheet names are not. A case-only duplicate
        ' passes here and is caught by the rename check below.
        For CurrentRow = 8 To RowsCount Step 1
            CurrName = Appexcel.Worksheets("评估结果汇总表").Range("c" & CurrentRow).value
            If XMMC = CurrName Then
                MsgBox("录入的被征收人已经存在，请重新录入新的被征收人名称！", vbOKOnly + vbExclamation, "名称重复提示")
                Exit Sub
            End If
        Next

        ' Asked only after the name passes, and may be left empty; it is stored as typed.
        FHBGKH = InputBox("请输入拟增加的分户表分户报告编号。如：黑华天评报字(2013)第121-001号或者按征收编号自定义", "分户报告编号", "")
        If Len(XMMC) <> 0 Then
            Appexcel.Application.ScreenUpdating = False

            Appexcel.Sheets("资产").Visible = True
            ' The template is protected after the first household, and a copy of it would be too.
            Appexcel.Worksheets("资产").Unprotect(MyPassword)
            ' Placed before the last sheet. Excel makes the new copy the active sheet, and
            ' everything below up to the final Protect relies on that.
            Appexcel.Sheets("资产").Copy(before:=Appexcel.Sheets(Appexcel.Sheets.Count))
            Appexcel.ActiveSheet.Name = XMMC
            ' A name that Excel refuses (too long, a forbidden character, or another sheet's name in
            ' any case) leaves the copy under its own name: it is removed and nothing is written.
            If Appexcel.ActiveSheet.Name <> XMMC Then
                Shanchufuben()
                Appexcel.Sheets("资产").Visible = False
                Appexcel.Application.ScreenUpdating = True
                MsgBox("录入的被征收人名称不能作为工作表名称，请重新录入新的被征收人名称！", vbOKOnly + vbExclamation, "名称无效提示")
                Exit Sub
            End If
            ' The name goes in C5 and the report number in G4 of the copy; wrapping it in empty
            ' strings makes it a string even when empty.
            Appexcel.Worksheets(XMMC).Range("c5") = XMMC
            Appexcel.Worksheets(XMMC).Range("g4") = "" & FHBGKH & ""
            Appexcel.Sheets("资产").Visible = False
            Appexcel.Worksheets("资产").Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)

            Appexcel.Worksheets("评估结果汇总表").Unprotect(MyPassword)

            ' Example: headers end at row 7 in column A, so the first household lands on row 8
            ' with serial 1.
            If RowsCount < 8 Then
                Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount + 1).value = 1
                Appexcel.Worksheets("评估结果汇总表").Range("b" & RowsCount + 1).value = FHBGKH
                Appexcel.Worksheets("评估结果汇总表").Range("c" & RowsCount + 1).value = XMMC
                '*************20141205更改，从“资产”sheet中计算结果************************************
                Appexcel.Worksheets("评估结果汇总表").Range("d" & RowsCount + 1).FormulaR1C1 = "=" & XMMC & "!R12C7"
                Appexcel.Worksheets("评估结果汇总表").Range("e" & RowsCount + 1).value = "资产"
            Else
                ' The serial continues from the row above. If A10 holds 3, the new row 11 gets 4.
                Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount + 1).value = Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount).value + 1
                Appexcel.Worksheets("评估结果汇总表").Range("b" & RowsCount + 1).value = FHBGKH
                Appexcel.Worksheets("评估结果汇总表").Range("c" & RowsCount + 1).value = XMMC
                '*************20141205更改，从“资产”sheet中计算结果************************************
                Appexcel.Worksheets("评估结果汇总表").Range("d" & RowsCount + 1).FormulaR1C1 = "=" & XMMC & "!R12C7"
                Appexcel.Worksheets("评估结果汇总表").Range("e" & RowsCount + 1).value = "资产"
            End If

            Appexcel.Worksheets("评估结果汇总表").Protect(MyPassword)

            ' Only cells were written since the copy, so the active sheet is still the new
            ' household sheet.
            Appexcel.ActiveSheet.Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
            Appexcel.Application.ScreenUpdating = True

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Does the same as the asset version, with a different template and cells. The name goes in
    ''' B12, the report number in A4 after a label, and the summary formula reads B23 (R23C2) of the
    ''' new sheet.
    ''' </summary>
    Public Sub Charufangchanfenhubiao()
        Dim XMMC As String, FHBGKH As String, RowsCount As Integer
        Dim CurrentRow As Integer
        Dim CurrName

        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> APP_NAME Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表然后再点击该功能按钮！", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If


        '*********故意！防止出现资产类项目表时增加房产分户表*********
        If Appexcel.Worksheets("评估结果汇总表").Range("e6").value = "资产" Then
            MsgBox("当前表隶属于资产征收项目表，无法增加房产分户表功能！请打开房产项目表在执行本功能。", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If

        RowsCount = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
        XMMC = InputBox("请输入拟增加的分户表被征收人的名称(注意：命名请避免加减乘除等非法字符)：", "增加分户表", "")

        For CurrentRow = 8 To RowsCount Step 1
            CurrName = Appexcel.Worksheets("评估结果汇总表").Range("c" & CurrentRow).value
            If XMMC = CurrName Then
                MsgBox("录入的被征收人已经存在，请重新录入新的被征收人名称！", vbOKOnly + vbExclamation, "名称重复提示")
                Exit Sub
            End If
        Next

        FHBGKH = InputBox("请输入拟增加的分户表分户报告编号。如：黑华天评报字(2013)第121-001号或者按征收编号进行编制或其他自定义方式", "分户报告编号", "")
        If Len(XMMC) <> 0 Then
            Appexcel.Application.ScreenUpdating = False

            Appexcel.Sheets("房产").Visible = True
            ' The template is unlocked before copying, for the same reason as in the asset
            ' version.
            Appexcel.Worksheets("房产").Unprotect(MyPassword)
            Appexcel.Sheets("房产").Copy(before:=Appexcel.Sheets(Appexcel.Sheets.Count))

            Appexcel.ActiveSheet.Name = XMMC
            If Appexcel.ActiveSheet.Name <> XMMC Then
                Shanchufuben()
                Appexcel.Sheets("房产").Visible = False
                Appexcel.Application.ScreenUpdating = True
                MsgBox("录入的被征收人名称不能作为工作表名称，请重新录入新的被征收人名称！", vbOKOnly + vbExclamation, "名称无效提示")
                Exit Sub
            End If
            Appexcel.Worksheets(XMMC).Range("b12").value = XMMC
            Appexcel.Worksheets(XMMC).Range("a4").value = "分户报告编号：" & FHBGKH & ""
            Appexcel.Sheets("房产").Visible = False
            Appexcel.Worksheets("房产").Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
            Appexcel.Worksheets("评估结果汇总表").Unprotect(MyPassword)
            If RowsCount < 8 Then
                Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount + 1).value = 1
                Appexcel.Worksheets("评估结果汇总表").Range("b" & RowsCount + 1).value = FHBGKH
                Appexcel.Worksheets("评估结果汇总表").Range("c" & RowsCount + 1).value = XMMC
                '*************20141205更改，从“房产”sheet中计算结果************************************
                Appexcel.Worksheets("评估结果汇总表").Range("d" & RowsCount + 1).FormulaR1C1 = "=" & XMMC & "!R23C2"
                Appexcel.Worksheets("评估结果汇总表").Range("e" & RowsCount + 1).value = "房产"
            Else
                Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount + 1).value = Appexcel.Worksheets("评估结果汇总表").Range("a" & RowsCount).value + 1

                Appexcel.Worksheets("评估结果汇总表").Range("b" & RowsCount + 1).value = FHBGKH
                Appexcel.Worksheets("评估结果汇总表").Range("c" & RowsCount + 1).value = XMMC
                '*************20141205更改，从“房产”sheet中计算结果************************************
                Appexcel.Worksheets("评估结果汇总表").Range("d" & RowsCount + 1).FormulaR1C1 = "=" & XMMC & "!R23C2"
                Appexcel.Worksheets("评估结果汇总表").Range("e" & RowsCount + 1).value = "房产"
            End If
            Appexcel.Worksheets("评估结果汇总表").Protect(MyPassword)
            Appexcel.ActiveSheet.Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
            Appexcel.Application.ScreenUpdating = True
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Inserts blank rows just above the row before the total row, whose number is read from B1 of
    ''' the active sheet.
    ''' </summary>
    Public Sub Charows()
        Dim 插入行数 As String, 合计行 As Integer, TempRows As Integer

        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> APP_NAME Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有分户项目表然后再点击该功能按钮！", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If

        If ((Appexcel.ActiveSheet.Name = "评估结果汇总表") Or
            (Appexcel.ActiveSheet.Name = "使用说明")) Then
            MsgBox("当前表无法执行此功能！只能在分户单中进行插入行！", vbOKOnly + vbCritical, "提示")
            Exit Sub
        End If


        合计行 = Appexcel.ActiveSheet.Cells(1, 2).value
        插入行数 = Val(InputBox("请输入拟插入行数，默认为1：", "增加行", "1"))

        ' Val turns a cancelled or non-numeric entry into 0, so the loop body never runs. Example:
        ' B1 = 20 with 2 rows requested selects A19 twice and inserts each time, so both new rows
        ' go above the old row 19.
        For TempRows = 1 To 插入行数 Step 1
            Appexcel.Application.ScreenUpdating = False
            ' Protection is lifted and restored on each pass, so the sheet stays protected between
            ' inserts.
            Appexcel.ActiveSheet.Unprotect(MyPassword)
            Appexcel.ActiveSheet.Range("a" & 合计行 - 1).Select()
            Appexcel.Selection.EntireRow.Insert()
            Appexcel.ActiveSheet.Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)

            Appexcel.Application.ScreenUpdating = True
        Next

    End Sub
    Public Sub Shanrows()
        Dim 单元格地址 As Object, 当前行 As Object, 合计行 As Object
        Dim 单元格 As Object
        Dim MsgString

        On Error Resume Next
        If Appexcel.Worksheets("参数").Range("a1").value <> APP_NAME Then
            MsgBox("当前表无法执行本功能，请新建一个分户项目表或打开现有分户项目表然后再点击该功能按钮！", vbOKOnly + vbInformation, "提示")
            Exit Sub
        End If

        If ((Appexcel.ActiveSheet.Name = "评估结果汇总表") Or
            (Appexcel.ActiveSheet.Name = "使用说明")) Then
            MsgBox("当前表无法执行此功能！只能在分户单中进行插入行！", vbOKOnly + vbCritical, "提示")
            Exit Sub
        End If

        当前行 = Appexcel.ActiveCell.Row
        合计行 = Appexcel.Cells(1, 2).value

        ' Only the active cell's row is tested, so the total row and the row just under it are
        ' refused only when the cursor sits there. A wider selection is covered by the warning
        ' below.
        If ((当前行 = 合计行) Or (当前行 = (合计行 + 1))) Then
            MsgBox("对不起！当前光标所在的行系统不允许删除行。请重新选择删除点！", vbOKOnly + vbExclamation, "提示")
            Exit Sub
        End If

        单元格地址 = Appexcel.Selection.Address
        ' Blank and zero cells compare equal to 0 and pass silently. The first other value asks
        ' once: Cancel aborts, and OK ends the scan so no further prompt appears.
        For Each 单元格 In Appexcel.Range(单元格地址)
            If 单元格.value <> 0 Then
                If MsgBox(" 拟删除选中行的范围内存在数据，继续删除吗？" & Chr(10) & " 如何删除行中包含合计行，将直接破坏汇总表的数据。请谨慎！ ", vbOKCancel + vbQuestion, "提示") = vbCancel Then
                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next

        MsgString = "是否对当前光标选定的行进行删除？"
        If MsgBox(MsgString, vbYesNo + vbQuestion, "删除行") = vbYes Then
            ' Nothing is deleted when the active sheet's B1 is empty.
            If Appexcel.Cells(1, 2).value <> "" Then
                Appexcel.Application.ScreenUpdating = False
                Appexcel.ActiveSheet.Unprotect(MyPassword)
                ' Removes every row that the selection touches, in full.
                Appexcel.Selection.EntireRow.Delete()
                Appexcel.ActiveSheet.Protect(MyPassword, DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
                Appexcel.Application.ScreenUpdating = True
            End If
        End If

    End Sub

    ' Deletes the active sheet, a template copy that could not take a household's name, without
    ' Excel asking first.
    Public Sub Shanchufuben()
        Appexcel.DisplayAlerts = False
        Appexcel.ActiveSheet.Delete()
        ' Turned back on at once, so later Excel prompts in the session appear as usual.
        Appexcel.DisplayAlerts = True
    End Sub

    ' The 参数 sheet holds 评估机构 in B1 and a project's five parameters in column B from row
    ' firstRow down (2 for an asset project, 8 for a building project), the fourth a date.
    Public Sub Duqucanshu(ByVal JiGou As ComboBox, ByVal CanShu() As Control, ByVal firstRow As Integer)
        Dim i As Integer, v
        ' The two names are appended on every call, so loading the same ComboBox twice lists them
        ' twice.
        JiGou.Items.AddRange(New Object() {ZSB_NAME, ASB_NAME})
        ' Prefixing "" turns an empty cell into an empty string rather than Nothing.
        JiGou.Text = "" & Appexcel.Worksheets("参数").Range("b1").value
        ' CanShu needs at least five controls; control i maps to row firstRow + i, so firstRow 8
        ' covers B8 to B12.
        For i = 0 To 4
            v = Appexcel.Worksheets("参数").Range("b" & firstRow + i).value
            If TypeOf CanShu(i) Is DateTimePicker Then
                ' A cell that is not a date leaves the picker showing its current value.
                If IsDate(v) Then CType(CanShu(i), DateTimePicker).Value = v
            Else
                CanShu(i).Text = "" & v
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the values back to the cells that Duqucanshu reads, B1 and then the same five rows.
    ''' Date pickers store only the date part, and every other control stores its Text.
    ''' </summary>
    Public Sub Xiehuicanshu(ByVal JiGou As ComboBox, ByVal CanShu() As Control, ByVal firstRow As Integer)
        Dim i As Integer
        Appexcel.Worksheets("参数").Range("b1").value = JiGou.Text
        For i = 0 To 4
            If TypeOf CanShu(i) Is DateTimePicker Then
                Appexcel.Worksheets("参数").Range("b" & firstRow + i).value = CType(CanShu(i), DateTimePicker).Value.Date
            Else
                Appexcel.Worksheets("参数").Range("b" & firstRow + i).value = CanShu(i).Text
            End If
        Next
    End Sub

End Module
