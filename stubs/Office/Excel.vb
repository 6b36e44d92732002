' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel), which there is none of off
' Windows: only the members the add-in calls, with the workbooks themselves handed on to ClosedXML,
' which loads and saves the files, evaluates the formulas and shifts them when rows move.
Imports System.Windows.Forms
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel
    ''' <summary>
    ''' Only xlUp is defined; Excel's XlDirection also has xlDown, xlToLeft and xlToRight.
    ''' </summary>
    Public Enum XlDirection
        xlUp = -4162
    End Enum

    Public Enum XlBuiltInDialog
        xlDialogOpen = 1
    End Enum

    Public Class Application
        Private statusText As Object = False
        Public ReadOnly Property Workbooks As Workbooks
        Public Property ActiveWorkbook As Workbook
        Public Property Visible As Boolean
        Public Property ScreenUpdating As Boolean = True
        ' This stand-in asks nothing before it deletes a sheet.
        Public Property DisplayAlerts As Boolean = True

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ' Text on the bar, or False when Excel shows its own.
        Public Property StatusBar As Object
            Get
                Return statusText
            End Get
            Set(ByVal value As Object)
                statusText = If(TypeOf value Is Boolean, CObj(False), value)
            End Set
        End Property

        ''' <summary>
        ''' With no workbook open this throws, where Excel's ActiveSheet returns Nothing.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return ActiveSheet.Selection
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return ActiveSheet.ActiveCell
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return ActiveSheet.Rows
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return ActiveSheet.Cells(row, column)
            End Get
        End Property

        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                Return ActiveSheet.Range(address)
            End Get
        End Property

        Public ReadOnly Property Dialogs(ByVal dialog As XlBuiltInDialog) As Dialog
            Get
                ' The dialog argument is ignored and an Open dialog always comes back, where Excel
                ' returns the built-in dialog asked for.
                Return New Dialog(Me)
            End Get
        End Property
    End Class

    Public Class Dialog
        Private ReadOnly app As Application

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ' Excel's Open dialog: the chosen file opens.
        Public Function Show() As Boolean
            Using d As New OpenFileDialog With {.Filter = "Excel (*.xlsx;*.xltx)|*.xlsx;*.xltx"}
                If d.ShowDialog() <> DialogResult.OK Then Return False
                app.Workbooks.Open(d.FileName)
                Return True
            End Using
        End Function
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly app As Application
        Private ReadOnly books As New List(Of Workbook)
        Private ReadOnly madeFrom As New Dictionary(Of String, Integer)

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ' A template (.xltx) gives a new unsaved workbook named after it with a number, as Excel does.
        Public Function Open(ByVal Filename As String) As Workbook
            Dim name = IO.Path.GetFileName(Filename.Replace("\"c, "/"c))
            Dim book As New Workbook(app, New XLWorkbook(Filename))
            If IO.Path.GetExtension(name).ToLower() = ".xltx" Then
                name = IO.Path.GetFileNameWithoutExtension(name)
                Dim made As Integer
                madeFrom.TryGetValue(name, made)
                madeFrom(name) = made + 1
                book.Name = name & (made + 1)
            Else
                book.Name = name
                book.FullName = Filename
            End If
            books.Add(book)
            app.ActiveWorkbook = book
            Return book
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return books.Count
            End Get
        End Property

        ' By 1-based number or by name.
        Default Public ReadOnly Property Item(ByVal index As Object) As Workbook
            Get
                If TypeOf index Is String Then Return books.First(Function(b) String.Equals(b.Name, index, StringComparison.OrdinalIgnoreCase))
                Return books(CInt(index) - 1)
            End Get
        End Property

        Friend Sub Remove(ByVal book As Workbook)
            books.Remove(book)
            If app.ActiveWorkbook Is book Then app.ActiveWorkbook = books.LastOrDefault()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return books.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Book As XLWorkbook
        Public Property Name As String
        ' The file it was saved to; empty while it was never saved.
        Public Property FullName As String = ""

        Friend Sub New(ByVal app As Application, ByVal book As XLWorkbook)
            Me.App = app
            Me.Book = book
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Dim active = Book.Worksheets.FirstOrDefault(Function(s) s.TabActive)
                Return New Worksheet(Me, If(active, Book.Worksheets.OrderBy(Function(s) s.Position).First(Function(s) s.Visibility = XLWorksheetVisibility.Visible)))
            End Get
        End Property

        Public Sub Activate()
            App.ActiveWorkbook = Me
        End Sub

        Public Sub Save()
            Book.SaveAs(FullName)
        End Sub

        Public Sub SaveAs(ByVal Filename As String)
            Book.SaveAs(Filename)
            FullName = Filename
            Name = IO.Path.GetFileName(Filename)
        End Sub

        Public Sub Close()
            ' Nothing asks about unsaved changes; Excel asks before it closes a changed workbook.
            App.Workbooks.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly book As Workbook

        Friend Sub New(ByVal book As Workbook)
            Me.book = book
        End Sub

        ' By 1-based position or by name.
        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return New Worksheet(book, book.Book.Worksheet(CStr(index)))
                Return New Worksheet(book, book.Book.Worksheet(CInt(index)))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return book.Book.Worksheets.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return book.Book.Worksheets.OrderBy(Function(s) s.Position).Select(Function(s) New Worksheet(book, s)).GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(ByVal book As Workbook, ByVal sheet As IXLWorksheet)
            Me.Book = book
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(ByVal value As String)
                Sheet.Name = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Sheet.Visibility = XLWorksheetVisibility.Visible
            End Get
            Set(ByVal value As Boolean)
                Sheet.Visibility = If(value, XLWorksheetVisibility.Visible, XLWorksheetVisibility.Hidden)
            End Set
        End Property

        ' Range("c5") = value sets the value, as in Excel.
        Public Property Range(ByVal address As String) As Object
            Get
                Return New Range(Me, Sheet.Range(address.Replace(" ", "")))
            End Get
            Set(ByVal value As Object)
                Range(address).Value = value
            End Set
        End Property

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return New Range(Me, Sheet.Cell(row, column).AsRange())
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, Sheet.Range(1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber), True)
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Dim selected = Sheet.SelectedRanges.FirstOrDefault()
                Return If(selected Is Nothing, ActiveCell, New Range(Me, selected))
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return New Range(Me, If(Sheet.ActiveCell, Sheet.Cell(1, 1)).AsRange())
            End Get
        End Property

        Public ReadOnly Property Shapes As New Shapes(Me)

        Public ReadOnly Property ProtectContents As Boolean
            Get
                Return Sheet.IsProtected
            End Get
        End Property

        ' Makes this the active sheet of its workbook, and its workbook the active one.
        Public Sub [Select]()
            For Each s In Sheet.Workbook.Worksheets
                s.TabActive = s Is Sheet
                s.TabSelected = s Is Sheet
            Next
            Book.Activate()
        End Sub

        ' The copy, named as Excel names it until it is renamed, becomes the active sheet.
        Public Sub Copy(Optional ByVal Before As Worksheet = Nothing, Optional ByVal After As Worksheet = Nothing)
            ' With neither Before nor After given, target is Nothing and this throws, where Excel
            ' puts the copy in a new workbook.
            Dim target = If(Before, After)
            Dim copyName = Sheet.Name
            Dim n = 2
            Do While target.Book.Book.Worksheets.Contains(copyName)
                copyName = Sheet.Name & " (" & n & ")"
                n += 1
            Loop
            Dim made = If(target.Book Is Book, Sheet.CopyTo(copyName), Sheet.CopyTo(target.Book.Book, copyName))
            made.Position = target.Sheet.Position + If(Before Is Nothing, 1, 0)
            made.Visibility = XLWorksheetVisibility.Visible
            Call New Worksheet(target.Book, made).Select()
        End Sub

        ' The workbook's first visible sheet becomes the active one.
        Public Sub Delete()
            Sheet.Delete()
        End Sub

        ' Protecting a protected sheet again needs its password, as in Excel.
        Public Sub Protect(Optional ByVal Password As String = Nothing, Optional ByVal DrawingObjects As Boolean = True, Optional ByVal Contents As Boolean = True,
                           Optional ByVal Scenarios As Boolean = True, Optional ByVal AllowFormattingCells As Boolean = False)
            ' DrawingObjects, Contents and Scenarios are ignored, unlike Excel, which protects
            ' each part only when its argument is True.
            Unprotect(Password)
            Dim protection = If(String.IsNullOrEmpty(Password), Sheet.Protect(), Sheet.Protect(Password))
            If AllowFormattingCells Then protection.AllowElement(XLSheetProtectionElements.FormatCells)
        End Sub

        ' A wrong password raises; an unprotected sheet is left as it is.
        Public Sub Unprotect(Optional ByVal Password As String = Nothing)
            If Sheet.IsProtected Then Sheet.Unprotect(If(Password, ""))
        End Sub
    End Class

    Public Class Range
        Implements IEnumerable
        Friend ReadOnly Owner As Worksheet
        Friend ReadOnly Area As IXLRange
        Private ReadOnly byRows As Boolean

        Friend Sub New(ByVal owner As Worksheet, ByVal area As IXLRange, Optional ByVal byRows As Boolean = False)
            Me.Owner = owner
            Me.Area = area
            Me.byRows = byRows
        End Sub

        ' The first cell's value, evaluated; Nothing when it is empty, a Date where the cell shows a
        ' date. Setting it sets every cell, and text beginning with = becomes a formula.
        Public Property Value As Object
            Get
                ' For a range of more than one cell Excel returns a two-dimensional array of
                ' values; here only the first cell is read.
                Dim c = Area.FirstCell()
                Dim v = c.Value
                Dim format = c.Style.NumberFormat
                Select Case v.Type
                    Case XLDataType.Blank : Return Nothing
                    Case XLDataType.Boolean : Return v.GetBoolean()
                    Case XLDataType.Number
                        If (format.NumberFormatId >= 14 AndAlso format.NumberFormatId <= 22) OrElse New ExcelNumberFormat.NumberFormat(format.Format).IsDateTimeFormat Then Return Date.FromOADate(v.GetNumber())
                        Return v.GetNumber()
                    Case XLDataType.DateTime : Return v.GetDateTime()
                    ' An error cell gives its text here, such as #DIV/0!, where Excel gives an
                    ' Integer error code.
                    Case Else : Return v.ToString()
                End Select
            End Get
            Set(ByVal value As Object)
                For Each c In Area.Cells()
                    If TypeOf value Is String AndAlso CStr(value).StartsWith("=") Then
                        c.FormulaA1 = CStr(value)
                    ElseIf "".Equals(value) Then
                        c.Clear(XLClearOptions.Contents)
                    Else
                        c.Value = XLCellValue.FromObject(value)
                    End If
                Next
            End Set
        End Property

        Public Property FormulaR1C1 As Object
            Get
                Dim c = Area.FirstCell()
                ' A cell without a formula gives its Value here, a Double or Date, where Excel
                ' gives its constant as a String.
                Return If(c.HasFormula, "=" & c.FormulaR1C1, Value)
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String AndAlso CStr(value).StartsWith("=") Then
                    For Each c In Area.Cells()
                        c.FormulaR1C1 = CStr(value)
                    Next
                Else
                    Me.Value = value
                End If
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Area.RangeAddress.FirstAddress.RowNumber
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Area.RangeAddress.FirstAddress.ColumnNumber
            End Get
        End Property

        ' Rows.Count counts rows, any other range its cells.
        Public ReadOnly Property Count As Integer
            Get
                ' EntireRow also counts rows here, where Excel's EntireRow.Count counts its cells.
                Return If(byRows, Area.RowCount(), Area.RowCount() * Area.ColumnCount())
            End Get
        End Property

        Public ReadOnly Property Address As String
            Get
                If Area.RowCount() = 1 AndAlso Area.ColumnCount() = 1 Then Return Area.FirstCell().Address.ToStringFixed()
                Return Area.RangeAddress.ToStringFixed()
            End Get
        End Property

        ' From here upwards: the last filled cell of a filled block, or the next filled cell above
        ' an empty stretch, or row 1.
        Public Function [End](ByVal direction As XlDirection) As Range
            ' The direction is ignored: every call looks upwards, as Excel does only for xlUp.
            Dim filled = New HashSet(Of Integer)(Owner.Sheet.Column(Column).CellsUsed(XLCellsUsedOptions.Contents).Select(Function(c) c.Address.RowNumber))
            Dim r = Row
            If filled.Contains(r) AndAlso filled.Contains(r - 1) Then
                Do While filled.Contains(r - 1)
                    r -= 1
                Loop
            Else
                r = filled.Where(Function(x) x < Row).DefaultIfEmpty(1).Max()
            End If
            Return Owner.Cells(r, Column)
        End Function

        ' Distances from the sheet's top left corner, in points.
        Public ReadOnly Property Left As Single
            Get
                ' Column width converts to points as width × 5.25 + 3.75, so 8.43 gives 48 points;
                ' Excel measures from the workbook's font, so positions can differ.
                Return Enumerable.Range(1, Column - 1).Sum(Function(c) ColumnPoints(Owner.Sheet, c))
            End Get
        End Property

        Public ReadOnly Property Top As Single
            Get
                Return Enumerable.Range(1, Row - 1).Sum(Function(r) CSng(Owner.Sheet.Row(r).Height))
            End Get
        End Property

        Friend Shared Function ColumnPoints(ByVal sheet As IXLWorksheet, ByVal column As Integer) As Single
            Return CSng(sheet.Column(column).Width * 5.25 + 3.75)
        End Function

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Owner, Owner.Sheet.Range(Row, 1, Row + Area.RowCount() - 1, XLHelper.MaxColumnNumber), True)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Area)
            End Get
        End Property

        Public Sub [Select]()
            Owner.Sheet.SelectedRanges.RemoveAll()
            Owner.Sheet.SelectedRanges.Add(Area)
            Owner.Sheet.ActiveCell = Area.FirstCell()
        End Sub

        ' Inserts as many blank rows as this range spans, above it; formulas follow.
        Public Sub Insert()
            ' Whole rows are always inserted, even for a range narrower than the sheet; Excel's
            ' Insert on such a range shifts only cells, choosing the direction from its shape.
            Owner.Sheet.Row(Row).InsertRowsAbove(Area.RowCount())
        End Sub

        Public Sub Delete()
            Dim kept = Area.RangeAddress.ToStringRelative()
            ' Whole rows go here as well, where Excel's Delete on a partial range shifts only the
            ' cells beside or below it.
            Owner.Sheet.Rows(Row, Row + Area.RowCount() - 1).Delete()
            Call New Range(Owner, Owner.Sheet.Range(kept)).Select()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Area.Cells().Select(Function(c) New Range(Owner, c.AsRange())).GetEnumerator()
        End Function
    End Class

    Public Class Shapes
        Private ReadOnly sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            Me.sheet = sheet
        End Sub

        ' The picture goes into the workbook, at the cell that holds the point Left, Top.
        Public Sub AddPicture(ByVal Filename As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object,
                              ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)
            ' Each cell's far edge is the next cell's Left or Top, so a cell's own Left and Top fall in it.
            Dim column = 1, row = 1
            Do While Left >= sheet.Cells(1, column + 1).Left
                column += 1
            Loop
            Do While Top >= sheet.Cells(row + 1, 1).Top
                row += 1
            Loop
            ' LinkToFile and SaveWithDocument are ignored and the picture is always embedded;
            ' Excel links to the file when LinkToFile is True.
            sheet.Sheet.AddPicture(Filename).MoveTo(sheet.Sheet.Cell(row, column)).WithSize(CInt(Width * 4 / 3), CInt(Height * 4 / 3))
        End Sub
    End Class

    Public Class Font
        Private ReadOnly area As IXLRange

        Friend Sub New(ByVal area As IXLRange)
            Me.area = area
        End Sub

        ' Excel's palette numbers: 1 black, 3 red, ...; the palette proper starts at 8.
        Public WriteOnly Property ColorIndex As Integer
            Set(ByVal value As Integer)
                area.Style.Font.FontColor = XLColor.FromIndex(value + 7)
            End Set
        End Property
    End Class
End Namespace
