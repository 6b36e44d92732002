' The host example: an "Excel" window that does Excel's part and no more. It makes the Application,
' loads the add-in's ThisAddIn as Excel would and starts it, shows the ribbon's tab, the open
' workbooks, the visible sheets of the active one and a grid of its values, a status line, and
' Save / Save As.
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon

Public Class ExcelWindow
    Inherits Form
    ''' <summary>
    ''' Only these first 60 rows and 12 columns, A to L, are shown, unlike Excel, which scrolls over
    ''' the whole sheet.
    ''' </summary>
    Private Const ShownRows As Integer = 60
    Private Const ShownColumns As Integer = 12
    Private ReadOnly app As New Microsoft.Office.Interop.Excel.Application()
    Private ReadOnly books As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
    Private ReadOnly sheets As New TabControl With {.Dock = DockStyle.Top, .Height = 24}
    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
        .ColumnCount = ShownColumns, .RowCount = ShownRows, .RowHeadersWidth = 60}
    Private ReadOnly status As New Label With {.Dock = DockStyle.Bottom, .Height = 22}
    ''' <summary>
    ''' Changes made through the object model show only on the next tick, up to half a second later,
    ''' where Excel redraws as they happen.
    ''' </summary>
    Private ReadOnly refresher As New Timer With {.Interval = 500}
    Private showing As String = ""
    Private rebuilding As Boolean

    <STAThread>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New ExcelWindow())
    End Sub

    Public Sub New()
        Text = "Excel"
        Size = New Size(1260, 800)
        Dim addInType = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pelralia.dll")).GetType("pelralia.ThisAddIn")
        Dim addIn As Object = Activator.CreateInstance(addInType)
        Dim ribbons As RibbonCollectionBase = addIn.Startup(app)

        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 132}
        For Each ribbon In ribbons.Ribbons
            For Each ribbonTab In ribbon.Tabs.Where(Function(t) t.Visible)
                bar.Controls.Add(New Label With {.Text = ribbonTab.Label, .Font = New System.Drawing.Font(Font, FontStyle.Bold), .AutoSize = True})
                For Each group In ribbonTab.Groups.Where(Function(g) g.Visible)
                    Dim box As New GroupBox With {.Text = group.Label}
                    Dim x = 6, y = 16, widest = 0
                    For Each item In group.Items.Where(Function(c) c.Visible AndAlso Not TypeOf c Is RibbonSeparator)
                        If y > 90 Then
                            x += widest + 4
                            y = 16
                            widest = 0
                        End If
                        Dim b = MakeButton(item)
                        b.Location = New Point(x, y)
                        box.Controls.Add(b)
                        widest = Math.Max(widest, b.PreferredSize.Width)
                        y += 34
                    Next
                    box.Size = New Size(x + widest + 8, 124)
                    bar.Controls.Add(box)
                Next
            Next
        Next

        Dim tools As New ToolStrip()
        tools.Items.Add("保存", Nothing, Sub() Save(False))
        tools.Items.Add("另存为", Nothing, Sub() Save(True))
        tools.Items.Add(New ToolStripControlHost(books))
        For c = 0 To ShownColumns - 1
            grid.Columns(c).HeaderText = ChrW(AscW("A"c) + c)
            grid.Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For r = 0 To ShownRows - 1
            grid.Rows(r).HeaderCell.Value = CStr(r + 1)
        Next
        Controls.Add(grid)
        Controls.Add(sheets)
        Controls.Add(tools)
        Controls.Add(bar)
        Controls.Add(status)
        AddHandler books.SelectionChangeCommitted, Sub() CType(app.Workbooks(books.SelectedIndex + 1), Workbook).Activate()
        AddHandler sheets.Selecting, Sub(s, e) If Not rebuilding AndAlso e.TabPage IsNot Nothing Then CType(app.Sheets(e.TabPage.Text), Worksheet).Select()
        AddHandler grid.SelectionChanged, AddressOf SelectCells
        AddHandler grid.CellEndEdit, AddressOf TypeValue
        AddHandler refresher.Tick, Sub() ShowBook()
        refresher.Start()
        ribbons.Ribbons.ToList().ForEach(Sub(r) r.PerformLoad())
    End Sub

    ' A ribbon button, or a menu button that drops down its buttons.
    Private Function MakeButton(ByVal item As RibbonControl) As Control
        Dim b As New Button With {.Text = item.Label, .AutoSize = True, .Enabled = item.Enabled}
        If TypeOf item Is RibbonButton Then
            AddHandler b.Click, Sub() CType(item, RibbonButton).PerformClick()
        ElseIf TypeOf item Is RibbonMenu Then
            Dim menu As New ContextMenuStrip()
            For Each entry In CType(item, RibbonMenu).Items.Where(Function(x) x.Visible)
                Dim pressed = TryCast(entry, RibbonButton)
                If pressed Is Nothing Then
                    menu.Items.Add(New ToolStripSeparator())
                Else
                    menu.Items.Add(entry.Label, Nothing, Sub() pressed.PerformClick()).Enabled = entry.Enabled
                End If
            Next
            b.Text &= " ▾"
            AddHandler b.Click, Sub() menu.Show(b, 0, b.Height)
        End If
        Return b
    End Function

    ' Follows whatever the add-in did: workbooks, sheets, values and the status line.
    Private Sub ShowBook()
        Dim names = app.Workbooks.Cast(Of Workbook)().Select(Function(b) b.Name).ToList()
        If Not names.SequenceEqual(books.Items.Cast(Of String)()) Then
            books.Items.Clear()
            books.Items.AddRange(names.ToArray())
        End If
        Dim status_ = If(TypeOf app.StatusBar Is String, CStr(app.StatusBar), "就绪")
        If app.ActiveWorkbook Is Nothing Then
            status.Text = status_
            Return
        End If
        books.SelectedItem = app.ActiveWorkbook.Name
        Dim visible = app.Sheets.Cast(Of Worksheet)().Where(Function(s) s.Visible).Select(Function(s) s.Name).ToList()
        Dim active = app.ActiveSheet
        Dim shown = app.ActiveWorkbook.Name & "|" & String.Join("|", visible)
        ' The tab changes made here only follow Excel: they must not select a sheet.
        rebuilding = True
        If shown <> showing Then
            showing = shown
            sheets.TabPages.Clear()
            visible.ForEach(Sub(n) sheets.TabPages.Add(n, n))
        End If
        If sheets.SelectedTab Is Nothing OrElse sheets.SelectedTab.Text <> active.Name Then sheets.SelectedIndex = visible.IndexOf(active.Name)
        rebuilding = False
        status.Text = status_ & "    " & active.Name & If(active.ProtectContents, "：受保护", "：未保护")
        If grid.IsCurrentCellInEditMode Then Return
        For r = 1 To ShownRows
            For c = 1 To ShownColumns
                Dim v = active.Cells(r, c).Value
                ' Dates show as yyyy-MM-dd and other values through CStr, whatever the cell's
                ' number format, unlike Excel, which displays each cell by its format.
                Dim text = If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd"), CStr(v))
                If CStr(grid(c - 1, r - 1).Value) <> text Then grid(c - 1, r - 1).Value = text
            Next
        Next
    End Sub

    ' The cells the user selects become Excel's Selection and ActiveCell.
    Private Sub SelectCells(ByVal sender As Object, ByVal e As EventArgs)
        If app.ActiveWorkbook Is Nothing OrElse grid.SelectedCells.Count = 0 Then Return
        Dim cells = grid.SelectedCells.Cast(Of DataGridViewCell)()
        Dim corner = Function(r As Integer, c As Integer) ChrW(AscW("A"c) + c) & (r + 1)
        Dim first = corner(cells.Min(Function(x) x.RowIndex), cells.Min(Function(x) x.ColumnIndex))
        Dim last = corner(cells.Max(Function(x) x.RowIndex), cells.Max(Function(x) x.ColumnIndex))
        app.ActiveSheet.Range(first & ":" & last).Select()
    End Sub

    ' Typed text: a leading = makes a formula, a number a number.
    Private Sub TypeValue(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim typed = CStr(grid(e.ColumnIndex, e.RowIndex).Value)
        Dim number As Double
        ' Only text that parses as a Double becomes a number; Excel also reads typed dates,
        ' percentages and the like, which stay text here.
        Dim value As Object = If(Double.TryParse(typed, number), CObj(number), If(typed = "", Nothing, typed))
        app.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Value = value
        ShowBook()
    End Sub

    Private Sub Save(ByVal asNew As Boolean)
        Dim book = app.ActiveWorkbook
        If book Is Nothing Then Return
        If asNew OrElse book.FullName = "" Then
            ' Only .xlsx is offered, unlike Excel's Save As, which lists many file types.
            Using d As New SaveFileDialog With {.Filter = "Excel (*.xlsx)|*.xlsx", .FileName = book.Name}
                If d.ShowDialog() = DialogResult.OK Then book.SaveAs(d.FileName)
            End Using
        Else
            book.Save()
        End If
        ShowBook()
    End Sub
End Class
