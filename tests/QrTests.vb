Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports DocumentFormat.OpenXml.Packaging
Imports QRCoder
Imports Xunit

' 在Excel或Word中插入二维码: the form 生成二维码.
Public Class QrTests
    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' The expected PNG is made with error correction level Q and 4 pixels per module. It is
    ''' compared byte for byte with what the add-in stored.
    ''' </summary>
    Private Shared Function Code(ByVal text As String) As Byte()
        Using generator As New QRCodeGenerator()
            Return New PngByteQRCode(generator.CreateQrCode(text, QRCodeGenerator.ECCLevel.Q)).GetGraphic(4)
        End Using
    End Function

    Private Shared Function OpenForm(ByVal text As String) As pelralia.生成二维码
        Click(Ribbon.Button10)
        Dim form = Application.OpenForms.OfType(Of pelralia.生成二维码)().Single()
        form.TextBox1.Text = text
        Return form
    End Function

    <Fact>
    Public Sub ExcelGetsTheCodeAtTheActiveCellAndKeepsItWhenSaved()
        ProjectTests.NewProject(True, "张三")
        App.ActiveSheet.Range("f2").Select()
        OpenForm("张三 编号-张三").Button1.PerformClick()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "二维码测试.xlsx")
        ' Saving and reading the file back with ClosedXML checks the picture's anchor cell and
        ' bytes as they were stored.
        App.ActiveWorkbook.SaveAs(path)
        Using book As New XLWorkbook(path)
            Dim picture = book.Worksheet("张三").Pictures.Single()
            Assert.Equal("F2", picture.TopLeftCell.Address.ToStringRelative())
            Assert.Equal(Code("张三 编号-张三"), picture.ImageStream.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub WordGetsTheCodeAtTheStartOfThePickedDocument()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "二维码测试.docx")
        ' A copy of the template is turned into a .docx in the temp folder, overwritten on each
        ' run, so its path can answer the form's Open dialog.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "房产分户报告2019.dotx"), path, True)
        Using document = WordprocessingDocument.Open(path, True)
            document.ChangeDocumentType(DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
        End Using
        Dim form = OpenForm("王五")
        ' RadioButton2 sends the code to Word instead of Excel.
        form.RadioButton2.Checked = True
        Answering(AddressOf form.Button1.PerformClick, path)
        Using document = WordprocessingDocument.Open(path, False)
            Dim main = document.MainDocumentPart
            ' The picture must be in the document's first paragraph.
            Dim first = main.Document.Body.Elements(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph)().First()
            Dim blip = first.Descendants(Of DocumentFormat.OpenXml.Drawing.Blip)().Single()
            Using stream As New IO.MemoryStream()
                main.GetPartById(blip.Embed).GetStream().CopyTo(stream)
                Assert.Equal(Code("王五"), stream.ToArray())
            End Using
        End Using
        ' The form closes once the picture is inserted.
        Assert.Empty(Application.OpenForms.OfType(Of pelralia.生成二维码)())
    End Sub
End Class
