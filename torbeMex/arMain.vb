' Prints order line items from the DJUCHU table as an ActiveReports section report. DataInitialize
' registers unbound field names and builds a sorted, filtered copy of the data. FetchData then
' fills those fields from one row per call, stepping a counter until every row has been emitted.
' ReportStart sets the printer, margins, paper size and orientation before rendering begins.
Imports GrapeCity.ActiveReports

Public Class arMain
    Inherits SectionReport
    ''' <summary>
    ''' Index of the next PrintSortDt row that FetchData emits; it starts at 0 and only increases.
    ''' </summary>
    Dim aCnt As Integer = 0
    ''' <summary>
    ''' Captured once when the report object is created, so every row shows the same timestamp.
    ''' </summary>
    Dim aSYSTIME As String = Format(Now, "yyyy/MM/dd HH:mm:ss")
    ''' <summary>
    ''' Top and left margins, applied in InitPrint.
    ''' </summary>
    Private DEF_TOPMARGIN As Single = 0.2F

    Private DEF_LEFTMARGIN As Single = 0.2F


    'Q-1.23.ソートが不要な画面で並びが変わるのはNG
    'Q-1.25.ソート子テーブルは不可なので、一時テーブル作ってても、初回のコードのように引き当てる必要がある
    Private PrintSortDt As System.Data.DataTable

    ''' <summary>
    ''' The field names added here must exist before FetchData assigns their values.
    ''' </summary>
    Private Sub arMain_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        Me.Fields.Add("SYSTIME")
        Me.Fields.Add("KBN")
        Me.Fields.Add("JUCHUNO")
        Me.Fields.Add("JUCHUD")
        Me.Fields.Add("CHIKU")
        Me.Fields.Add("TANTOCD")
        Me.Fields.Add("TANTONM")
        Me.Fields.Add("JUCHUCD")
        Me.Fields.Add("JUCHUNM")
        Me.Fields.Add("KENMEI")
        Me.Fields.Add("LINENO")
        Me.Fields.Add("SYOHINCD")
        Me.Fields.Add("HINMEI")
        Me.Fields.Add("SURYO")
        Me.Fields.Add("TANNI")
        Me.Fields.Add("TANKA")
        Me.Fields.Add("KINGAKU")
        Me.Fields.Add("SUMSURYO")
        Me.Fields.Add("SUMKINGAKU")
        Me.Fields.Add("DONICHIFLG")
        Me.Fields.Add("NOKI")
        Me.Fields.Add("BIKO1")
        Me.Fields.Add("BIKO2")
        Me.Fields.Add("BIKO3")
        Me.Fields.Add("p1")

        '関数呼出でのVIEWテーブル作成変更を踏まえ、変更
        DJUCHU.DefaultView.Sort = "JUCHUNO,LINENO"
        ' ToTable builds a new table in view order, sorted by order number and then line number.
        PrintSortDt = DJUCHU.DefaultView.ToTable()
        ' A row with JUCHUNO 8999 is kept whatever its KBN. A row with 9001 and KBN '新規' is
        ' dropped. A row with 9002 and any other KBN is kept.
        PrintSortDt.DefaultView.RowFilter = "(JUCHUNO < 9001) or (JUCHUNO >= 9001 and KBN<>'新規' )"
        ' Materializing the filter keeps the sorted order, so Rows(aCnt) indexes only the rows
        ' that remain.
        PrintSortDt = PrintSortDt.DefaultView.ToTable()

    End Sub

    Private Sub arMain_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles MyBase.FetchData
        ' With 3 rows, the calls at aCnt 0, 1 and 2 emit rows, and the fourth call sets EOF. An
        ' empty table ends the report on the first call.
        If aCnt = PrintSortDt.Rows.Count Then
            eArgs.EOF = True
        Else
            eArgs.EOF = False
            Me.Fields("SYSTIME").Value = aSYSTIME
            Me.Fields("KBN").Value = CStrX(PrintSortDt.Rows(aCnt)("KBN"))
            Me.Fields("JUCHUNO").Value = CStrX(PrintSortDt.Rows(aCnt)("JUCHUNO"))
            Me.Fields("JUCHUD").Value = CStrX(PrintSortDt.Rows(aCnt)("JUCHUD"))
            Me.Fields("CHIKU").Value = CStrX(PrintSortDt.Rows(aCnt)("CHIKU"))
            ' Staff and customer codes go through FormatIntX, while the other columns use CStrX.
            Me.Fields("TANTOCD").Value = FormatIntX(PrintSortDt.Rows(aCnt)("TANTOCD"))
            Me.Fields("TANTONM").Value = CStrX(PrintSortDt.Rows(aCnt)("TANTONM"))
            Me.Fields("JUCHUCD").Value = FormatIntX(PrintSortDt.Rows(aCnt)("JUCHUCD"))
            Me.Fields("JUCHUNM").Value = CStrX(PrintSortDt.Rows(aCnt)("JUCHUNM"))
            Me.Fields("KENMEI").Value = CStrX(PrintSortDt.Rows(aCnt)("KENMEI"))

            Me.Fields("LINENO").Value = CStrX(PrintSortDt.Rows(aCnt)("LINENO"))
            Me.Fields("SYOHINCD").Value = CStrX(PrintSortDt.Rows(aCnt)("SYOHINCD"))
            Me.Fields("HINMEI").Value = CStrX(PrintSortDt.Rows(aCnt)("HINMEI"))
            Me.Fields("SURYO").Value = CStrX(PrintSortDt.Rows(aCnt)("SURYO"))
            Me.Fields("TANNI").Value = CStrX(PrintSortDt.Rows(aCnt)("TANNI"))
            Me.Fields("TANKA").Value = CStrX(PrintSortDt.Rows(aCnt)("TANKA"))
            Me.Fields("KINGAKU").Value = CStrX(PrintSortDt.Rows(aCnt)("KINGAKU"))
            Me.Fields("SUMSURYO").Value = CStrX(PrintSortDt.Rows(aCnt)("SUMSURYO"))
            Me.Fields("SUMKINGAKU").Value = CStrX(PrintSortDt.Rows(aCnt)("SUMKINGAKU"))
            ' Only the exact text "FALSE", after trimming, prints 不可. Any other value, including
            ' an empty one, prints 可.
            If Trim(CStrX(PrintSortDt.Rows(aCnt)("DONICHIFLG"))) = "FALSE" Then
                Me.Fields("DONICHIFLG").Value = "不可"
            Else
                Me.Fields("DONICHIFLG").Value = "可"
            End If
            Me.Fields("NOKI").Value = CStrX(PrintSortDt.Rows(aCnt)("NOKI"))
            Me.Fields("BIKO1").Value = CStrX(PrintSortDt.Rows(aCnt)("BIKO1"))
            Me.Fields("BIKO2").Value = CStrX(PrintSortDt.Rows(aCnt)("BIKO2"))
            Me.Fields("BIKO3").Value = CStrX(PrintSortDt.Rows(aCnt)("BIKO3"))

            '.20151128.Mod.Start VERNO=UC03-02 　障害要望QA16期案件(明細印刷)
            Me.Fields("p1").Value = CStrX(PrintSortDt.Rows(aCnt)("JUCHUNO"))
            '.20151128.Mod.End VERNO=UC03-02 　障害要望QA16期案件(明細印刷)

            aCnt += 1
        End If
    End Sub
    '''<summary>レポートのプリンタ設定関数</summary>
    Private Sub InitPrint()
        '▽----------------------------------------------------------レポートのプレビュー画面
        '   印刷先設定
        'ｸﾞﾛｰﾊﾞﾙに置き換えのため 2015/01/08
        Me.Document.Printer.PrinterName = strPrtNm
        'プレビュー画面とプリンタ設定変更 2009/09/08

        '   用紙設定
        Me.PageSettings.Margins.Top = DEF_TOPMARGIN
        ' Only the top and left margins are set here; the others keep the report's settings.
        Me.PageSettings.Margins.Left = DEF_LEFTMARGIN

        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ' Pages are A4 landscape.
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape

        '▲----------------------------------------------------------レポートのプレビュー画面

    End Sub

    '''<summary>
    '''レポート実行時に何かの処理を入れる
    ''' </summary>
    Private Sub arMain_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        'レポートのプリンタ設定関数
        InitPrint()
    End Sub
End Class
