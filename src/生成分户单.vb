''' <summary>
''' Lets the user pick rows of the 评估结果汇总表 sheet in the active Excel workbook and turns each picked
''' row into a Word report built from a template. Loading fills the checked list from column C,
''' starting at row 8, and the buttons toggle, filter and then commit the picks as ticks in column
''' G. The two generators then walk column G rather than the list, open the sheet named in column C
''' of each ticked row, and fill a new Word document from it. The Word instance lives in the shared
''' field wdApp, and a generator quits Word only if it started it.
''' </summary>
Public Class 生成分户单
    ''' <summary>
    ''' Late-bound Word Application object shared by both generators. It is set at the start of a
    ''' run and set to Nothing after a successful one.
    ''' </summary>
    Dim wdApp
    Private Sub 生成分户单_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i%, rowNum%
        ' With Resume Next, any failing step here, such as a missing sheet, is silently skipped,
        ' which can leave the list partly filled or empty.
        On Error Resume Next
        ' The last non-empty cell in column A, searching up from the bottom of the sheet.
        rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
        ' The loop stops at the first blank C cell, so list index i always matches sheet row i +
        ' 8. Button1_Click relies on this mapping when it writes back.
        For i = 8 To rowNum
            If Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("C" & i).value = Nothing Then
                Exit For
            Else
                Me.CheckedListBox1.Items.Add(Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("C" & i).value)
                ' A blank C cell has already ended the loop, so every item added here starts
                ' checked.
                If Appexcel.Sheets("评估结果汇总表").Range("C" & i).value = Nothing Then
                    Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.Items.Count - 1, False)
                Else
                    Me.CheckedListBox1.SetItemChecked(Me.CheckedListBox1.Items.Count - 1, True)
                End If
            End If
        Next i
        ' E8 preselects the report type. Any value other than 房产 or 资产 leaves the radio buttons as
        ' designed.
        If Appexcel.Worksheets("评估结果汇总表").Range("e8").value = "房产" Then
            Me.RadioButton2.Checked = True
        ElseIf Appexcel.Worksheets("评估结果汇总表").Range("e8").value = "资产" Then
            Me.RadioButton1.Checked = True
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim i As Int16
        ' All items follow the first item's state. If item 0 is unchecked, everything becomes
        ' checked. If item 0 is checked, everything becomes unchecked, even when other items were
        ' unchecked.
        If Me.CheckedListBox1.GetItemChecked(0) = False Then
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                Me.CheckedListBox1.SetItemChecked(i, True)
            Next
        ElseIf CheckedListBox1.GetItemChecked(0) Then
            For i = 0 To Me.CheckedListBox1.Items.Count - 1
                Me.CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i%
        On Error Resume Next
        ' The workbook must carry the expected marker in 参数!A1, or nothing is written.
        If Appexcel.Worksheets("参数").Range("a1").value <> "江城资产" Then
            MsgBox("当前表不是征收资产的标准分户表，无法继续！", MsgBoxStyle.Information, "提示")
        Else
            ' The sheet is protected, so it must be unprotected before G, F and the C font can
            ' change. It is protected again once the G1 formula is in place, with cell formatting
            ' still allowed.
            Appexcel.Sheets("评估结果汇总表").Unprotect("qwertyu123456789")
            For i = 0 To Me.CheckedListBox1.Items.Count - 1 Step 1
                ' List item i maps to row i + 8. For example, item 0 writes G8 and item 3 writes
                ' G11: a tick when checked, an empty string when not.
                Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("g" & i + 8).value = IIf(Me.CheckedListBox1.GetItemChecked(i), "√", "")
                ' F takes G's value only when F is blank, so an F value from an earlier run is
                ' kept.
                If Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("f" & i + 8).value = "" Then
                    Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("f" & i + 8).value = Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("g" & i + 8).value
                End If
                ' Picked names are shown in ColorIndex 3 (red) and the others in ColorIndex 1.
                Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("C" & i + 8).Font.ColorIndex = IIf(Me.CheckedListBox1.GetItemChecked(i), 3, 1)
            Next i
            ' G1 becomes a count of the ticks in G, rows 8 to 9000. A count of zero means there is
            ' nothing to generate.
            Appexcel.Sheets("评估结果汇总表").Range("g1").value = "= COUNTA(g8:g9000)"
            Appexcel.Sheets("评估结果汇总表").Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
            ' G1 is read after the COUNTA formula has been written. Zero ticks stops here, before
            ' any type check or Word work.
            If Appexcel.Worksheets("评估结果汇总表").Range("G1").value = 0 Then
                MsgBox("没有选择任何生成的对象！请重新选择或关闭。", MsgBoxStyle.Information, "提示")
            Else
                ' If E8 contradicts the chosen type, the method returns before the form closes, so
                ' the user can pick again.
                If Me.RadioButton1.Checked = True Then
                    If Appexcel.Worksheets("评估结果汇总表").Range("e8").value = "房产" Then
                        MsgBox("当前表不是资产产征收分户表格，请重新选择生成的类型或打开资产征收表格然后再使用本功能！", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If
                    ' The form closes before generation starts. The generator reads the ticks now
                    ' on the sheet, not the list.
                    Me.Close()
                    生成资产word估价分户单1()
                End If
                If Me.RadioButton2.Checked = True Then
                    If Appexcel.Worksheets("评估结果汇总表").Range("e8").value = "资产" Then
                        MsgBox("当前表不是房产征收分户表格，请重新选择生成的类型或打开房产征收表格然后再使用本功能！", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If
                    Me.Close()
                    生成房产word估价分户单1()
                End If
            End If
        End If

    End Sub
    Public Sub 生成资产word估价分户单1()
        ' The status bar shows progress during the run. Setting it to False at the end hands it
        ' back to Excel.
        Appexcel.Application.StatusBar = "分户报告正在生成中......"
        Dim i%, j%, p%, address$, resultNum%, rowNum%
        Dim startedWord As Boolean
        ' rowNum comes from the last filled cell in column A, while ticks are read from column G.
        ' A ticked row below the last A entry is never visited.
        rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row

        ' If no WINWORD process exists, a new Word is created and flagged so that only that
        ' instance is quit at the end. Otherwise the running Word is reused.
        If Diagnostics.Process.GetProcessesByName("WINWORD").Length = 0 Then
            wdApp = CreateObject("Word.Application")
            startedWord = True
        Else
            wdApp = GetObject(, "Word.Application")
        End If

        Try
            Dim resultbeifen As Integer

            With Appexcel
                For i = 8 To rowNum
                    If Appexcel.Sheets("评估结果汇总表").Range("g" & i).value = "√" Then
                        address = Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("c" & i).value
                        .Application.StatusBar = "正在生成【" & address & "】" & "分户报告文档......."
                        ' B1 of the row's own sheet gives the row of the total. Detail rows sit at
                        ' 7 to resultNum − 1, and the later fields are read at fixed offsets below
                        ' that row.
                        resultNum = Appexcel.Sheets(address).Cells(1, 2).value
                        '创建新的Word文档
                        wdApp.Documents.Add(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\" & "资产分户报告2019.dotx")

                        ' The document just added from 资产分户报告2019.dotx becomes ActiveDocument,
                        ' which every later Tables and SaveAs call targets.
                        wdApp.Visible = True
                        wdApp.Activate()
                        ' Each GoTo moves the selection to the named bookmark, and TypeText writes
                        ' there. Prefixing "" turns an empty or Nothing cell into an empty string.
                        wdApp.Selection.GoTo(What:=-1, Name:="项目名称")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(2, 1).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估机构")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets("参数").Cells(1, 2).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="委托人")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(4, 1).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="分户报告编号")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(4, 7).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="被征收人")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(5, 3).value)
                        Dim addRows As Integer
                        ' The template table has one detail row at table row 2. With resultNum =
                        ' 12, addRows = 4, so rows 3 to 6 are added below it. With resultNum ≤ 8,
                        ' nothing is inserted.
                        addRows = resultNum - 8
                        If addRows > 0 Then
                            wdApp.ActiveDocument.Tables(1).Cell(2, 1).Select()
                            wdApp.Selection.InsertRowsBelow(addRows)
                        End If


                        ' Sheet row j goes to table row j − 5. With resultNum = 12, sheet rows 7
                        ' to 11 fill table rows 2 to 6, matching the one template row plus the 4
                        ' inserted.
                        For j = 7 To resultNum - 1
                            For p = 1 To 4
                                wdApp.ActiveDocument.Tables(1).Cell(j - 5, p).Select()
                                wdApp.ActiveDocument.Tables(1).Cell(j - 5, p).Range = Appexcel.Sheets(address).Cells(j, p).value
                                ' Sheet columns 1 to 4 fill table columns 1 to 4, and sheet
                                ' columns 6 to 9 fill table columns 5 to 8. Sheet column 5 is not
                                ' copied.
                                wdApp.ActiveDocument.Tables(1).Cell(j - 5, p + 4).Select()
                                wdApp.ActiveDocument.Tables(1).Cell(j - 5, p + 4).Range = Appexcel.Sheets(address).Cells(j, p + 5).value

                            Next p
                        Next j
                        wdApp.Selection.GoTo(What:=-1, Name:="合计")
                        ' The total in column 7 of the total row is formatted with thousands
                        ' separators. For example, 12345.6 gives "12,345.60元整".
                        wdApp.Selection.TypeText(Format(Appexcel.Sheets(address).Cells(resultNum, 7).value, "##,##0.00") & "元整")
                        wdApp.Selection.GoTo(What:=-1, Name:="大写")
                        ' The fields from here to 特别事项说明 are read from column 3 at offsets 1 to 4
                        ' and 6 to 15 below the total row. Offset 5 is not read.
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 1, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估目的")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 2, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估基准日")
                        ' A date cell formats as, for example, 2020年03月05日. A text cell comes
                        ' through largely unchanged.
                        wdApp.Selection.TypeText(Format(Appexcel.Sheets(address).Cells(resultNum + 3, 3).value, "yyyy年MM月dd日") & "")
                        wdApp.Selection.GoTo(What:=-1, Name:="价值定义")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 4, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 6, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据1")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 7, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据2")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 8, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据3")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 9, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据4")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 10, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据5")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 11, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据6")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 12, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="评估依据7")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 13, 3).value)

                        wdApp.Selection.GoTo(What:=-1, Name:="评估原则")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 14, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="特别事项说明")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 15, 3).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="其他说明")
                        ' The 其他说明 fields come from column 2, at offsets 16 to 19.
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 16, 2).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="其他说明1")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 17, 2).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="其他说明2")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 18, 2).value)
                        wdApp.Selection.GoTo(What:=-1, Name:="其他说明3")
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 19, 2).value)

                        ' The output folder sits under the application's base directory and is
                        ' created on the first run that needs it.
                        If My.Computer.FileSystem.DirectoryExists(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\资产分户报告汇总") = True Then

                        Else
                            MkDir(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\资产分户报告汇总")
                        End If
                        ' Each file is named after the row's C value, so two ticked rows with the
                        ' same name write to the same path.
                        wdApp.ActiveDocument.SaveAs(FileName:=System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\资产分户报告汇总\" & address & ".docx")
                        wdApp.ActiveDocument.Close(SaveChanges:=-2, OriginalFormat:=2)


                    End If
                Next i

                ' The number reported as generated is the COUNTA of G8:G9000, recounted here under
                ' a brief unprotect. It is not a count of documents actually saved.
                Appexcel.Sheets("评估结果汇总表").Unprotect("qwertyu123456789")
                Appexcel.Sheets("评估结果汇总表").Range("g1").value = "=COUNTA(g8:g9000)"
                resultbeifen = Appexcel.Sheets("评估结果汇总表").Range("g1").value
                Appexcel.Sheets("评估结果汇总表").Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
            End With

            ' Only a Word that was started here is closed; the user's own stays open.
            If startedWord Then wdApp.Quit()
            ' The reference is released on success, whether Word was quit or left running.
            wdApp = Nothing
            MsgBox("本次资产分户报告共计[" & resultbeifen & "]份已经全部生成完毕。已经自动保存在系统更目录下名称[资产分户报告汇总]的文件夹中！ ", MsgBoxStyle.Information, "提示")


            Appexcel.Application.StatusBar = False

        Catch ex As Exception
            ' The status bar is handed back to Excel even when generation fails, and a Word started
            ' here is closed without saving the report it was writing.
            If startedWord Then wdApp.Quit(SaveChanges:=0)
            Appexcel.Application.StatusBar = False
            ' The full exception text, including the stack trace, is shown.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This is the property version. A failing step ends the whole batch at Fail below, with the
    ''' error shown instead of the completion message.
    ''' </summary>
    Public Sub 生成房产word估价分户单1()

        Dim i%, j%, p%, address$, resultNum%, rowNum%
        Dim startedWord As Boolean




        ' Any runtime error from here jumps to Fail, which quits a Word started by this run and
        ' restores the status bar.
        On Error GoTo Fail
        Appexcel.Application.StatusBar = "分户报告文档正在为生成做准备..."


        rowNum = Appexcel.Sheets("评估结果汇总表").Cells(Appexcel.Rows.Count, 1).End(Excel.XlDirection.xlUp).Row
        ' Word is detected the same way as in the asset version: a new instance is flagged, and a
        ' running one is reused.
        If Diagnostics.Process.GetProcessesByName("WINWORD").Length = 0 Then
            wdApp = CreateObject("Word.Application")
            startedWord = True
        Else
            wdApp = GetObject(, "Word.Application")
        End If


        Dim resultbeifen As Integer

        With Appexcel
            For i = 8 To rowNum

                If Appexcel.Sheets("评估结果汇总表").Range("g" & i).value = "√" Then
                    address = Appexcel.ActiveWorkbook.Sheets("评估结果汇总表").Range("c" & i).value
                    .Application.StatusBar = "正在生成【" & address & "】分户报告文档......."
                    ' As in the asset version, B1 gives the total row. Here the detail rows run
                    ' from 17 to resultNum − 1.
                    resultNum = Appexcel.Sheets(address).Cells(1, 2).value
                    wdApp.Documents.Add(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\房产分户报告2019.dotx")
                    wdApp.Visible = True
                    wdApp.Activate()
                    Dim addRows As Integer
                    ' With resultNum = 21, addRows = 3, so the one template row at table row 2
                    ' grows to rows 2 to 5. With resultNum ≤ 18, nothing is inserted.
                    addRows = resultNum - 18
                    If addRows > 0 Then
                        wdApp.ActiveDocument.Tables(1).Cell(2, 1).Select()
                        wdApp.Selection.InsertRowsBelow(addRows)
                    End If
                    ' Sheet row j goes to table row j − 15, using six sheet columns straight
                    ' across. With resultNum = 21, rows 17 to 20 fill table rows 2 to 5.
                    For j = 17 To resultNum - 1
                        For p = 1 To 6
                            wdApp.ActiveDocument.Tables(1).cell(j - 15, p).Select()
                            ' Only columns 5 and 6 are number-formatted. For example, 1234.5
                            ' becomes "1,234.50". Columns 1 to 4 are copied as they are.
                            If p > 4 Then
                                wdApp.ActiveDocument.Tables(1).cell(j - 15, p).Range = Format(Appexcel.Sheets(address).Cells(j, p).value, "##,##0.00")
                            Else
                                wdApp.ActiveDocument.Tables(1).cell(j - 15, p).Range = Appexcel.Sheets(address).Cells(j, p).value
                            End If

                        Next p
                    Next j

                    ' The header fields come from fixed cells in rows 2 to 14 of the row's sheet.
                    ' Unlike the asset version, 评估机构 is read from this sheet and not from 参数.
                    wdApp.Selection.GoTo(What:=-1, Name:="评估机构")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(2, 1).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="分户报告编号")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(4, 1).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="征收人")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(5, 2).value)

                    wdApp.Selection.GoTo(What:=-1, Name:="征收范围")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(6, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="征收编号")
                    ' A blank 征收编号 cell prints "---" so that the bookmark is not left empty.
                    If "" & Appexcel.Sheets(address).Cells(7, 2).value = "" Then
                        wdApp.Selection.TypeText("---")
                    Else
                        wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(7, 2).value)
                    End If

                    wdApp.Selection.GoTo(What:=-1, Name:="估价依据")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(8, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="估价师声明")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(9, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="估价假设和限制条件")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(10, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="估价目的")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(11, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="被征收人")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(12, 2).value)

                    wdApp.Selection.GoTo(What:=-1, Name:="价值时点")
                    ' 价值时点 is read from F12, beside the 被征收人 cell, and formatted as a
                    ' Chinese-style date.
                    wdApp.Selection.TypeText(Format(Appexcel.Sheets(address).Cells(12, 6).value, "yyyy年MM月dd日") & "")
                    wdApp.Selection.GoTo(What:=-1, Name:="价值类型")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(13, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="估价原则")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(14, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="合计")
                    ' The total here is in column 2 of the total row, not column 7 as in the asset
                    ' report.
                    wdApp.Selection.TypeText("" & Format(Appexcel.Sheets(address).Cells(resultNum, 2).value, "##,##0.00") & "元整")
                    wdApp.Selection.GoTo(What:=-1, Name:="其他事项")
                    wdApp.Selection.TypeText("" & Appexcel.Sheets(address).Cells(resultNum + 1, 2).value)
                    wdApp.Selection.GoTo(What:=-1, Name:="报告日期")
                    ' The report date sits three rows below the total, in column 5.
                    wdApp.Selection.TypeText(Format(Appexcel.Sheets(address).Cells(resultNum + 3, 5).value, "yyyy年MM月dd日") & "")
                    If My.Computer.FileSystem.DirectoryExists(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\" & "房产分户报告汇总") = True Then

                    Else
                        MkDir(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\" & "房产分户报告汇总")
                    End If


                    ' As in the asset version, the file takes the row's C value as its name,
                    ' inside 房产分户报告汇总.
                    wdApp.ActiveDocument.SaveAs(FileName:=System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\房产分户报告汇总\" & address & ".docx")
                    wdApp.ActiveDocument.Close(SaveChanges:=-2, OriginalFormat:=2)
                End If
            Next i

            ' The completion count is the COUNTA of G8:G9000, not a count of the files written in
            ' the loop.
            Appexcel.Sheets("评估结果汇总表").Unprotect("qwertyu123456789")
            Appexcel.Sheets("评估结果汇总表").Range("g1").value = "=COUNTA(g8:g9000)"
            resultbeifen = Appexcel.Sheets("评估结果汇总表").Range("g1").value
            Appexcel.Sheets("评估结果汇总表").Protect("qwertyu123456789", DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowFormattingCells:=True)
        End With
        If startedWord Then wdApp.Quit()
        wdApp = Nothing

        MsgBox("本次房产分户报告共计[" & resultbeifen & "]份已经全部生成完毕。已经自动保存在系统更目录下名称[房产分户报告汇总]的文件夹中！ ", MsgBoxStyle.Information, "提示")
        Appexcel.Application.StatusBar = False
        ' Exit Sub keeps the success path from falling through into the Fail handler.
        Exit Sub
Fail:
        ' Only a Word started by this run is quit without saving. A reused Word and its open
        ' documents are left as they are.
        If startedWord Then wdApp.Quit(SaveChanges:=0)
        Appexcel.Application.StatusBar = False
        MsgBox(Err.GetException().ToString)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '先取消所有的选项
        For Each index In Me.CheckedListBox1.CheckedIndices.Cast(Of Integer)().ToList()
            ' CheckedIndices is copied to a list first, because unchecking items changes that
            ' collection while the loop is reading it.
            Me.CheckedListBox1.SetItemCheckState(index, CheckState.Unchecked)
        Next
        Dim filter As String = Me.TextBox1.Text
        For i As Integer = 0 To Me.CheckedListBox1.Items.Count - 1
            ' An empty filter checks nothing, so the button then just clears all picks. The match
            ' is a case-sensitive substring test on each item's text.
            If Not String.IsNullOrEmpty(filter) AndAlso Me.CheckedListBox1.Items(i).ToString().Contains(filter) Then
                Me.CheckedListBox1.SetItemChecked(i, True)
            End If
        Next
        ' Update only repaints the list. The picks reach the sheet only when Button1 is clicked.
        Me.CheckedListBox1.Update()
    End Sub
End Class
