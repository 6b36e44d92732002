' Stand-in for Word's automation object, which CreateObject("Word.Application") makes here by its
' ProgId: only the members the add-in calls, with the documents handed on to DocumentFormat.OpenXml,
' so that a .dotx goes in and a real .docx comes out.
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports Pic = DocumentFormat.OpenXml.Drawing.Pictures

Namespace Microsoft.Office.Interop.Word
    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As New Documents(Me)
        Public ReadOnly Property Selection As Selection

        Public Sub New()
            Selection = New Selection(Me)
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Open_.LastOrDefault()
            End Get
        End Property

        Public Sub Activate()
        End Sub

        ' Open documents are closed unsaved.
        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
            ' SaveChanges is ignored here, while Word saves, discards or prompts according to it.
            Documents.Open_.ToList().ForEach(Sub(d) d.Close())
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly app As Application
        Friend ReadOnly Open_ As New List(Of Document)

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ' A new document made from a template.
        Public Function Add(ByVal Template As String) As Document
            Dim made = Open(Template)
            made.Package.ChangeDocumentType(WordprocessingDocumentType.Document)
            made.Path = ""
            Return made
        End Function

        ' The selection starts at the document's beginning.
        Public Function Open(ByVal FileName As String) As Document
            ' The file is copied into memory. Unlike Word, this leaves the file unlocked and
            ' unchanged until Save writes the whole package back to Path.
            Dim stream As New IO.MemoryStream()
            Using file = IO.File.OpenRead(FileName)
                file.CopyTo(stream)
            End Using
            Dim made As New Document(app, WordprocessingDocument.Open(stream, True), FileName)
            Open_.Add(made)
            app.Selection.Place(made.Body.Elements(Of W.Paragraph)().First(), True)
            Return made
        End Function
    End Class

    Public Class Document
        Private ReadOnly app As Application
        Friend ReadOnly Package As WordprocessingDocument
        Friend Path As String

        Friend Sub New(ByVal app As Application, ByVal package As WordprocessingDocument, ByVal path As String)
            Me.app = app
            Me.Package = package
            Me.Path = path
        End Sub

        Friend ReadOnly Property Body As W.Body
            Get
                Return Package.MainDocumentPart.Document.Body
            End Get
        End Property

        Public ReadOnly Property Tables(ByVal index As Integer) As Table
            Get
                Return New Table(app, Body.Elements(Of W.Table)().ElementAt(index - 1))
            End Get
        End Property

        Public Sub SaveAs(ByVal FileName As String)
            Path = FileName
            Save()
        End Sub

        Public Sub Save()
            Package.Clone(Path).Dispose()
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing)
            Package.Dispose()
            app.Documents.Open_.Remove(Me)
        End Sub
    End Class

    Public Class Table
        Private ReadOnly app As Application
        Private ReadOnly element As W.Table

        Friend Sub New(ByVal app As Application, ByVal element As W.Table)
            Me.app = app
            Me.element = element
        End Sub

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return New Cell(app, element.Elements(Of W.TableRow)().ElementAt(Row - 1).Elements(Of W.TableCell)().ElementAt(Column - 1))
        End Function
    End Class

    Public Class Cell
        Private ReadOnly app As Application
        Private ReadOnly element As W.TableCell

        Friend Sub New(ByVal app As Application, ByVal element As W.TableCell)
            Me.app = app
            Me.element = element
        End Sub

        Public Sub [Select]()
            app.Selection.Place(element.Elements(Of W.Paragraph)().First(), True)
        End Sub

        ' Cell(r, c).Range = value replaces the cell's text.
        Public WriteOnly Property Range As Object
            Set(ByVal value As Object)
                ' Every paragraph of the cell is replaced by one plain run, so its paragraph and
                ' run formatting is lost. Word keeps the cell's formatting when its text is set.
                element.RemoveAllChildren(Of W.Paragraph)()
                element.Append(New W.Paragraph(New W.Run(New W.Text(CStr(value)))))
            End Set
        End Property
    End Class

    ' Where typing goes: after a bookmark's start, or at the start of a paragraph.
    Public Class Selection
        Friend ReadOnly App As Application
        Private at As OpenXmlElement
        Private atStart As Boolean

        Friend Sub New(ByVal app As Application)
            Me.App = app
        End Sub

        Friend Sub Place(ByVal element As OpenXmlElement, ByVal start As Boolean)
            at = element
            atStart = start
        End Sub

        Public ReadOnly Property InlineShapes As New InlineShapes(Me)

        ' What is -1, Word's wdGoToBookmark.
        Public Sub [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing)
            ' What, Which and Count are ignored here. Only a bookmark called Name is found, and
            ' First throws if none matches, whereas Word's GoTo handles every kind of target.
            Place(App.ActiveDocument.Body.Descendants(Of W.BookmarkStart)().First(Function(b) b.Name.Value = CStr(Name)), False)
        End Sub

        Public Sub TypeText(ByVal Text As String)
            Insert(New W.Run(New W.Text(Text) With {.Space = SpaceProcessingModeValues.Preserve}))
        End Sub

        Friend Sub Insert(ByVal run As W.Run)
            If atStart Then at.PrependChild(run) Else at.InsertAfterSelf(run)
            Place(run, False)
        End Sub

        ' New empty rows like the selected one, below it.
        Public Sub InsertRowsBelow(ByVal NumRows As Integer)
            Dim row = at.Ancestors(Of W.TableRow)().First()
            For i = 1 To NumRows
                Dim copy = CType(row.CloneNode(True), W.TableRow)
                copy.Descendants(Of W.Text)().ToList().ForEach(Sub(t) t.Text = "")
                row.InsertAfterSelf(copy)
            Next
        End Sub
    End Class

    Public Class InlineShapes
        Private ReadOnly selection As Selection

        Friend Sub New(ByVal selection As Selection)
            Me.selection = selection
        End Sub

        ' A PNG picture, at its own size, where the selection is.
        Public Sub AddPicture(ByVal FileName As String)
            Dim bytes = IO.File.ReadAllBytes(FileName)
            Dim main = selection.App.ActiveDocument.Package.MainDocumentPart
            Dim part = main.AddImagePart(ImagePartType.Png)
            Using stream As New IO.MemoryStream(bytes)
                part.FeedData(stream)
            End Using
            ' Only PNG is read here. The width and height are the big-endian numbers at bytes 16
            ' and 20, at 9525 EMUs a pixel, so a 100-pixel-wide image is 952,500 EMUs wide. Word
            ' takes other formats and uses the file's stored resolution.
            Dim size As New Drawing.Extents With {.Cx = Pixels(bytes, 16), .Cy = Pixels(bytes, 20)}
            Dim picture As New Pic.Picture(
                New Pic.NonVisualPictureProperties(New Pic.NonVisualDrawingProperties With {.Id = 0UI, .Name = IO.Path.GetFileName(FileName)}, New Pic.NonVisualPictureDrawingProperties()),
                New Pic.BlipFill(New Drawing.Blip With {.Embed = main.GetIdOfPart(part)}, New Drawing.Stretch(New Drawing.FillRectangle())),
                New Pic.ShapeProperties(New Drawing.Transform2D(New Drawing.Offset With {.X = 0, .Y = 0}, size.CloneNode(True)),
                                        New Drawing.PresetGeometry With {.Preset = Drawing.ShapeTypeValues.Rectangle}))
            Dim inline As New DW.Inline(New DW.Extent With {.Cx = size.Cx, .Cy = size.Cy},
                New DW.DocProperties With {.Id = 1UI, .Name = "二维码"},
                New Drawing.Graphic(New Drawing.GraphicData(picture) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"}))
            selection.Insert(New W.Run(New W.Drawing(inline)))
        End Sub

        ' A PNG's width or height, read from its header, in EMUs (9525 a pixel).
        Private Shared Function Pixels(ByVal png() As Byte, ByVal offset As Integer) As Long
            Return ((CLng(png(offset)) << 24) Or (CLng(png(offset + 1)) << 16) Or (CLng(png(offset + 2)) << 8) Or png(offset + 3)) * 9525
        End Function
    End Class
End Namespace
