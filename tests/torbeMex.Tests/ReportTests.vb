Imports torbeMex
Imports GrapeCity.ActiveReports.Document

''' <summary>The order slip (arMain1) and the order list (arMain), previewed and printed.</summary>
Public Class ReportTests
    ''' <summary>
    ''' Gathers the text of every PageText item on every page, in page order, so assertions can look
    ''' for values without knowing the layout.
    ''' </summary>
    Private Shared Function Texts(ByVal doc As SectionDocument) As List(Of String)
        Return doc.Pages.SelectMany(Function(p) p.Items.OfType(Of PageText)().Select(Function(t) t.GetText(p))).ToList()
    End Function

    ''' <summary>Waits for cups-pdf to write a PDF newer than since.</summary>
    Private Shared Function NewPdf(ByVal since As Date) As String
        ' Output is looked for in the PDF folder under HOME. The folder is polled 100 times at 100
        ' ms, about ten seconds, and only a non-empty file written at or after since counts. On
        ' timeout the result is Nothing.
        Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i As Integer = 1 To 100
            If IO.Directory.Exists(dir) Then
                Dim f As String = IO.Directory.GetFiles(dir, "*.pdf").FirstOrDefault(Function(x) IO.File.GetLastWriteTime(x) >= since AndAlso New IO.FileInfo(x).Length > 0)
                If f IsNot Nothing Then Return f
            End If
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills in an order with staff code 2 and two lines: 3 × 1000 = 3,000 and 2 × 300 = 600, for a
    ''' slip total of 3,600.
    ''' </summary>
    Private Shared Function TypedOrder() As frmMain
        Dim frm As frmMain = Ui.StartMain()
        Ui.EnterText(frm, frm.txtTantoCD, "2")
        Ui.EnterCell(frm, 0, 0, "TSC002")
        Ui.EnterCell(frm, 2, 0, "3")
        Ui.EnterCell(frm, 4, 0, "1000")
        Ui.EnterCell(frm, 0, 1, "AMC001")
        Ui.EnterCell(frm, 2, 1, "2")
        Return frm
    End Function

    <Fact>
    Public Sub PreviewShowsTheSlipOfTheTypedOrder()
        Dim frm As frmMain = TypedOrder()
        Try
            Ui.Answering(Sub() frm.mnuPreview.PerformClick(), DialogResult.OK)
            ' Answering recorded the preview as a closed dialog, so its report document can still
            ' be read after the click returns.
            Dim preview As frmPreview = Ui.Dialogs.OfType(Of frmPreview)().Single()
            Dim doc As SectionDocument = preview.arPreview.Document
            Assert.Single(doc.Pages)
            Dim t As List(Of String) = Texts(doc)
            Assert.Contains("高橋　次郎", t)
            Assert.Contains("粉チーズ極上", t)
            Assert.Contains("まろやかスライスチーズ", t)
            Assert.Contains("3,000", t)
            Assert.Contains("600", t)
            Assert.Contains("3,600", t)
            Assert.Equal(1, preview.arPreview.CurrentPage)
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PrintWritesTheSlipToTheChosenPrinter()
        Dim frm As frmMain = TypedOrder()
        Try
            ' Starting one second early keeps a PDF written within the same second as the click
            ' from being missed.
            Dim since As Date = Now.AddSeconds(-1)
            Ui.Answering(Sub() frm.mnuPrint.PerformClick(), DialogResult.OK, DialogResult.OK)
            Assert.Equal("表示されている内容を印刷します。よろしいですか？", Ui.Messages(0))
            Assert.Equal(2, Ui.Messages.Count)
            Assert.NotNull(NewPdf(since))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ListReportGroupsTheListedOrdersAndNumbersItsPages()
        ' Reloads the built-in tables, then adds 30 one-line orders numbered 1 to 30 and one order
        ' marked 修正, each with its own subject.
        MyModule.CreateTempDt()
        For no As Integer = 1 To 30
            MyModule.DJUCHU.Rows.Add("新規", no, "2024/03/01", "東京", 1, "鈴木　一郎", 1, "ＵＳＫ商事　株式会社", "件名" & no, 1, "S1", "おいしいジュース（りんご）", no, "本", 100, no * 100, no, no * 100, "FALSE", "2024/03/04", "", "", "")
        Next
        MyModule.DJUCHU.Rows.Add("修正", 9002, "2019/02/04", "大阪", 1, "鈴木　一郎", 2, "株式会社　二番街", "修正済", 1, "TSC002", "粉チーズ極上", 10, "本", 1000, 10000, 10, 10000, "FALSE", "2019/02/08", "", "", "")
        Dim rpt As New arMain()
        rpt.Run(False)
        Dim t As List(Of String) = Texts(rpt.Document)
        For no As Integer = 1 To 30
            Assert.Contains("件名" & no, t)
        Next
        Assert.Single(t.Where(Function(x) x = "修正済"))
        Assert.DoesNotContain("チーズフェア（東京）", t)
        Dim pages As Integer = rpt.Document.Pages.Count
        Assert.True(pages > 1)
        For Each p As Page In rpt.Document.Pages
            ' Items with PageCountKind above 0 are the page counters. Sorted by that kind, they
            ' must read the current page number, then the page total.
            Dim counters As List(Of PageText) = p.Items.OfType(Of PageText)().Where(Function(x) x.PageCountKind > 0).ToList()
            Assert.Equal({CStr(p.Number), CStr(pages)}, counters.OrderBy(Function(x) x.PageCountKind).Select(Function(x) x.GetText(p)).ToArray())
        Next

        Dim disp As New frmDisp()
        Try
            disp.Show()
            ' The list window shows 31 rows, with the 修正 order's number in column 1 of the last
            ' row.
            Assert.Equal(31, disp.Grid.MaxRows)
            Assert.Equal(9002, disp.Grid(1, 30).Value)
            Dim since As Date = Now.AddSeconds(-1)
            ' F11 on the list window prints after two boxes and must produce a PDF.
            Ui.Answering(Sub() Ui.CallPrivate(disp, "frmDisp_KeyDown", disp, New KeyEventArgs(Keys.F11)), DialogResult.OK, DialogResult.OK)
            Assert.Equal(2, Ui.Messages.Count)
            Assert.NotNull(NewPdf(since))
        Finally
            disp.Dispose()
            MyModule.CreateTempDt()
        End Try
    End Sub
End Class
