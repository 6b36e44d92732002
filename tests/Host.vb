Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports Workbook = Microsoft.Office.Interop.Excel.Workbook
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the add-in once, as the host example does, and clicks its ribbon the way a user would,
' answering the dialogs that the code opens.
Friend Module Host
    Friend ReadOnly App As New Microsoft.Office.Interop.Excel.Application()
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private ReadOnly answerer As New Timer With {.Interval = 50}
    Friend ReadOnly Ribbon As pelralia.Ribbon1 = StartAddIn()

    Private Function StartAddIn() As pelralia.Ribbon1
        Dim started = New pelralia.ThisAddIn().Startup(App).GetRibbon(Of pelralia.Ribbon1)()
        started.PerformLoad()
        AddHandler answerer.Tick, AddressOf AnswerDialog
        Return started
    End Function

    ' Closes what an earlier test left open and sets the first-use setting as asked.
    Friend Sub Reset(Optional ByVal firstUse As Boolean = False)
        App.Workbooks.Cast(Of Workbook)().ToList().ForEach(Sub(b) b.Close())
        Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(f) f.Close())
        pelralia.My.MySettings.Default.Wyhxx = If(firstUse, "-1", "0")
        Messages.Clear()
        answers.Clear()
    End Sub

    ' Runs an action while the dialogs it opens get, in turn, these answers: a button's text
    ' for a message box, the text to type for an input box (Nothing cancels it), or a path for an
    ' Open dialog. Each message's caption and text land in Messages.
    Friend Sub Answering(ByVal action As System.Action, ByVal ParamArray replies() As String)
        For Each r In replies
            answers.Enqueue(r)
        Next
        answerer.Start()
        Try
            action()
        Finally
            answerer.Stop()
        End Try
        Assert.Empty(answers)
    End Sub

    Friend Sub Click(ByVal button As Microsoft.Office.Tools.Ribbon.RibbonButton, ByVal ParamArray replies() As String)
        Answering(AddressOf button.PerformClick, replies)
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
        If dialog Is Nothing Then Return
        Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If text IsNot Nothing Then Messages.Add(dialog.Text & ": " & CStr(text.GetValue(dialog)))
        If answers.Count = 0 Then
            Messages.Add("unanswered")
            dialog.Close()
            Return
        End If
        Dim reply = answers.Dequeue()
        Dim typing = dialog.Controls.Cast(Of Control)().LastOrDefault(Function(c) TypeOf c Is TextBox OrElse c.GetType() Is GetType(ComboBox))
        If typing IsNot Nothing Then
            typing.Text = reply
            reply = If(reply Is Nothing, "Cancel", If(TypeOf typing Is ComboBox, "Open", "OK"))
        End If
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = reply).PerformClick()
    End Sub

    ' A workbook's values, read back from its file.
    Friend Function Saved(ByVal path As String) As XLWorkbook
        Return New XLWorkbook(path)
    End Function
End Module
