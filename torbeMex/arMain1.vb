' An ActiveReports section report that prints order detail lines from the shared PrintDt table.
' DataInitialize registers the bound field names. Each FetchData call then copies the row at the
' aCnt cursor into those fields and advances the cursor. ReportStart applies the printer name,
' margins and A4 landscape paper before any rows are fetched. The print time is captured once,
' when the report object is created, so every row carries the same timestamp.
Imports GrapeCity.ActiveReports.SectionReportModel

Public Class arMain1
    ''' <summary>
    ''' Row index into PrintDt, advanced only at the end of FetchData after a row has been copied.
    ''' </summary>
    Dim aCnt As Integer = 0
    ''' <summary>
    ''' Evaluated at construction, not per page, so all rows show one identical print time.
    ''' </summary>
    Dim aSYSTIME As String = Format(Now, "yyyy/MM/dd HH:mm:ss")

    '標準設定値
    Private DEF_TOPMARGIN As Single = 0.2
    Private DEF_LEFTMARGIN As Single = 0.2

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub arMain1_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize
        ' These names are the keys FetchData writes into, so adding a printed column means adding
        ' it both here and in FetchData.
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
    End Sub

    Private Sub arMain1_FetchData(sender As Object, eArgs As FetchEventArgs) Handles MyBase.FetchData
        ' The cursor reaching the row count ends the report, so an empty PrintDt produces no
        ' detail rows.
        If aCnt = PrintDt.Rows.Count Then
            eArgs.EOF = True
        Else
            eArgs.EOF = False
            MyBase.Fields("SYSTIME").Value = aSYSTIME
            MyBase.Fields("KBN").Value = CStrX(PrintDt.Rows(aCnt)("KBN"))
            ' "修正" keeps its KBN and labels the number as an order number. "参照" is shown as "参照作成"
            ' and the number is labeled as the source order. Any other KBN blanks both the label
            ' and the number.
            If CStrX(PrintDt.Rows(aCnt)("KBN")) = "修正" Then
                Label4.Text = "受注No."
                MyBase.Fields("JUCHUNO").Value = CStrX(PrintDt.Rows(aCnt)("JUCHUNO"))
            ElseIf CStrX(PrintDt.Rows(aCnt)("KBN")) = "参照" Then
                MyBase.Fields("KBN").Value = "参照作成"
                Label4.Text = "参照元受注No."
                MyBase.Fields("JUCHUNO").Value = CStrX(PrintDt.Rows(aCnt)("JUCHUNO"))
            Else
                Label4.Text = ""
                MyBase.Fields("JUCHUNO").Value = ""
            End If

            MyBase.Fields("JUCHUD").Value = CStrX(PrintDt.Rows(aCnt)("JUCHUD"))
            MyBase.Fields("CHIKU").Value = CStrX(PrintDt.Rows(aCnt)("CHIKU"))
            MyBase.Fields("TANTOCD").Value = FormatIntX(PrintDt.Rows(aCnt)("TANTOCD"))
            MyBase.Fields("TANTONM").Value = CStrX(PrintDt.Rows(aCnt)("TANTONM"))
            MyBase.Fields("JUCHUCD").Value = FormatIntX(PrintDt.Rows(aCnt)("JUCHUCD"))
            MyBase.Fields("JUCHUNM").Value = CStrX(PrintDt.Rows(aCnt)("JUCHUNM"))
            MyBase.Fields("KENMEI").Value = CStrX(PrintDt.Rows(aCnt)("KENMEI"))

            MyBase.Fields("LINENO").Value = CStrX(PrintDt.Rows(aCnt)("LINENO"))
            MyBase.Fields("SYOHINCD").Value = CStrX(PrintDt.Rows(aCnt)("SYOHINCD"))
            MyBase.Fields("HINMEI").Value = CStrX(PrintDt.Rows(aCnt)("HINMEI"))
            MyBase.Fields("SURYO").Value = CStrX(PrintDt.Rows(aCnt)("SURYO"))
            MyBase.Fields("TANNI").Value = CStrX(PrintDt.Rows(aCnt)("TANNI"))
            MyBase.Fields("TANKA").Value = CStrX(PrintDt.Rows(aCnt)("TANKA"))
            MyBase.Fields("KINGAKU").Value = CStrX(PrintDt.Rows(aCnt)("KINGAKU"))
            MyBase.Fields("SUMSURYO").Value = CStrX(PrintDt.Rows(aCnt)("SUMSURYO"))
            MyBase.Fields("SUMKINGAKU").Value = CStrX(PrintDt.Rows(aCnt)("SUMKINGAKU"))
            ' Only text that equals "FALSE" after trimming prints 不可; any other text, including an
            ' empty string, prints 可.
            If Trim(CStrX(PrintDt.Rows(aCnt)("DONICHIFLG"))) = "FALSE" Then
                MyBase.Fields("DONICHIFLG").Value = "不可"
            Else
                MyBase.Fields("DONICHIFLG").Value = "可"
            End If
            MyBase.Fields("NOKI").Value = CStrX(PrintDt.Rows(aCnt)("NOKI"))
            MyBase.Fields("BIKO1").Value = CStrX(PrintDt.Rows(aCnt)("BIKO1"))
            MyBase.Fields("BIKO2").Value = CStrX(PrintDt.Rows(aCnt)("BIKO2"))
            MyBase.Fields("BIKO3").Value = CStrX(PrintDt.Rows(aCnt)("BIKO3"))

            ' Incremented last so every field above reads the same row.
            aCnt += 1
        End If
    End Sub

    ''' <summary>
    ''' 初期設定
    ''' </summary>
    Private Sub InitPrint()
        '印刷するプリンター
        Me.Document.Printer.PrinterName = MyModule.strPrtNm

        '余白
        Me.PageSettings.Margins.Top = DEF_TOPMARGIN          '上
        Me.PageSettings.Margins.Left = DEF_LEFTMARGIN         '左
        '用紙
        Me.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4   '用紙の種類
        ' Landscape A4 is set together with the margins, before layout begins.
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape

    End Sub
    ''' <summary>
    ''' ReportStart fires before the first FetchData, so the printer and page settings are in place
    ''' before any section is formatted.
    ''' </summary>
    Private Sub arMain1_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        InitPrint()
    End Sub

End Class
