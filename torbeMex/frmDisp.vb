' Shows the order lines held in the DJUCHU table in a grid and prints them through the arMain
' report. On load, InitApp builds the 23 columns with InitGridForm, disables the print button,
' shows the form, then calls Dispdata. Dispdata filters, sorts and copies the rows into the grid,
' and it enables printing only when at least one row survives the filter. The F11 key and the F11
' button both go through btnF11_Click, which asks for confirmation, calls ChangePrint, then runs
' and prints the report. The COL_ constants index the grid columns and must follow the order of
' the AddGridCol calls.
Option Explicit On

Imports GrapeCity.ActiveReports
Imports System.Drawing.Printing

Public Class frmDisp
    Inherits Brivevik.Control.USForm
    'グリッド項目列番号（０ベース）
    Private Const COL_KBN As Integer = 0
    ''' <summary>
    ''' Each index is the previous one plus one, so the chain runs from COL_KBN = 0 up to COL_BIKO3
    ''' = 22. Inserting a column here shifts every later index by one.
    ''' </summary>
    Private Const COL_JUCHUNO As Integer = COL_KBN + 1
    Private Const COL_JUCHUD As Integer = COL_JUCHUNO + 1
    Private Const COL_CHIKU As Integer = COL_JUCHUD + 1
    Private Const COL_TANTOCD As Integer = COL_CHIKU + 1
    Private Const COL_TANTONM As Integer = COL_TANTOCD + 1
    Private Const COL_JUCHUCD As Integer = COL_TANTONM + 1
    Private Const COL_JUCHUNM As Integer = COL_JUCHUCD + 1
    Private Const COL_KENMEI As Integer = COL_JUCHUNM + 1
    Private Const COL_LINENO As Integer = COL_KENMEI + 1
    Private Const COL_SYOHINCD As Integer = COL_LINENO + 1
    Private Const COL_HINMEI As Integer = COL_SYOHINCD + 1
    Private Const COL_SURYO As Integer = COL_HINMEI + 1
    Private Const COL_TANNI As Integer = COL_SURYO + 1
    Private Const COL_TANKA As Integer = COL_TANNI + 1
    Private Const COL_KINGAKU As Integer = COL_TANKA + 1
    Private Const COL_SUMSURYO As Integer = COL_KINGAKU + 1
    Private Const COL_SUMKINGAKU As Integer = COL_SUMSURYO + 1
    Private Const COL_DONICHIFLG As Integer = COL_SUMKINGAKU + 1
    Private Const COL_NOKI As Integer = COL_DONICHIFLG + 1
    Private Const COL_BIKO1 As Integer = COL_NOKI + 1
    Private Const COL_BIKO2 As Integer = COL_BIKO1 + 1
    Private Const COL_BIKO3 As Integer = COL_BIKO2 + 1

    '************************************************************
    '　処理概要：フォームロード
    '　関 数 名：Private Sub frmDisp_Load
    '　戻 り 値：
    '　機能概要：初期表示処理
    '　備    考：
    '************************************************************
    Private Sub frmDisp_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call InitApp()

    End Sub

    Private Sub frmDisp_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyData must equal F11 exactly, so Shift+F11 or Ctrl+F11 does not match. This call skips
        ' the button's Enabled check, which is why btnF11_Click checks Enabled itself.
        If e.KeyData = Keys.F11 Then Call btnF11_Click(btnF11, System.EventArgs.Empty)
    End Sub

    '************************************************************
    '　処理概要：フォームクリエイター
    '　関 数 名：　CreateParams
    '　戻 り 値：
    '　機能概要：閉じるボタンを無効にする
    '　備    考：
    '************************************************************
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams
            cp = MyBase.CreateParams

            ' ORing in &H200 keeps the class styles already set by the base form and adds the flag
            ' that removes the close command.
            cp.ClassStyle = cp.ClassStyle Or &H200

            Return cp
        End Get
    End Property

    '************************************************************
    '　処理概要：アプリ起動時初期表示処理
    '　関 数 名：Private Sub InitApp
    '　戻 り 値：
    '　機能概要：初期表示処理
    '　備    考：
    '************************************************************
    Private Sub InitApp()
        ' The grid is built before any data is loaded. The print button stays off until Dispdata
        ' has counted the rows. Show and Refresh paint the form before the rows are filled in.
        Me.Activate()
        Call InitGridForm()
        btnF11.Enabled = False
        Me.Show()
        Me.Refresh()
        Call Dispdata()
    End Sub
    '************************************************************
    '　処理概要：セル描画イベント処理
    '　関 数 名：Private Sub Grid_CellPainting
    '　戻 り 値：
    '　機能概要：行数表示
    '　備    考：
    '************************************************************
    Private Sub Grid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Grid.CellPainting
        ' A column index below zero means the row header. A row index of zero or more means a data
        ' row, so the header of the first row (index 0) shows "1".
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            'セルに表示する行番号を描く
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRect As Rectangle = e.CellBounds
            ' Shrinking the rectangle by 2 pixels on every side keeps the right-aligned text off
            ' the cell border.
            indexRect.Inflate(-2, -2)
            'EメソッドではTextRenderer.DrawText
            TextRenderer.DrawText(e.Graphics,
                (e.RowIndex + 1).ToString(),
                e.CellStyle.Font,
                indexRect,
                e.CellStyle.ForeColor,
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            ' Marking the event handled stops the grid's default painting from drawing over the
            ' number.
            e.Handled = True
        ElseIf e.ColumnIndex < 0 And e.RowIndex < 0 Then
            'セルに"No."を描く
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)
            'EメソッドではTextRenderer.DrawText
            Using noFont As New Font("ＭＳ 明朝", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
                TextRenderer.DrawText(e.Graphics,
                    "No.",
                    noFont,
                    indexRect,
                    e.CellStyle.ForeColor,
                    TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            End Using

            e.Handled = True
        End If
    End Sub

    '************************************************************
    '　処理概要：アプリ起動時フォーム初期表示処理
    '　関 数 名：Private Sub InitGridForm
    '　戻 り 値：
    '　機能概要：グリッドの初期表
    '　備    考：
    '************************************************************
    Private Sub InitGridForm()
        With Grid
            .Font = Me.Font
            ' Rows and columns are cleared first, so calling this again does not add a second set
            ' of columns.
            .Rows.Clear()
            .Columns.Clear()
            .RowTemplate.Height = 20
            ' The order of these calls sets each column's index. The trailing numbers must stay in
            ' step with the COL_ constants used for widths and in Dispdata.
            Call AddGridCol(Grid, "区分", "X04", True)            '0
            Call AddGridCol(Grid, "受注No", "N05", True)           '1
            Call AddGridCol(Grid, "受注日", "D10", True)        '2
            Call AddGridCol(Grid, "地区", "X04", True)  '3
            Call AddGridCol(Grid, "担当者ｺｰﾄﾞ", "N05", True)   '4
            Call AddGridCol(Grid, "担当者名", "X20", True)   '5
            Call AddGridCol(Grid, "受注先ｺｰﾄﾞ", "N05", True)    '6
            Call AddGridCol(Grid, "受注先名", "X60", True)              '7
            Call AddGridCol(Grid, "件名", "X70", True)            '8
            Call AddGridCol(Grid, "行No", "N03", True)           '9
            Call AddGridCol(Grid, "商品コード", "X10", True)   '10
            Call AddGridCol(Grid, "商品名", "X40", True)         '11
            Call AddGridCol(Grid, "数量", "N05", True)              '12
            Call AddGridCol(Grid, "単位", "X06", True)      '13
            Call AddGridCol(Grid, "単価", "\06", True) '14
            Call AddGridCol(Grid, "金額", "\09", True)   '15
            Call AddGridCol(Grid, "合計数量", "\10", True)        '16
            Call AddGridCol(Grid, "合計金額", "\10", True)            '17
            Call AddGridCol(Grid, "土日納品", "X05", True)        '18
            Call AddGridCol(Grid, "納期", "D10", True)        '19
            Call AddGridCol(Grid, "備考１", "X70", True)        '20
            Call AddGridCol(Grid, "備考２", "X70", True)        '21
            Call AddGridCol(Grid, "備考３", "X70", True)        '22


            '列ごと
            For i As Integer = 0 To .ColumnCount - 1
                ' Turning off wrapping keeps long text such as the remarks on one line within the
                ' 20-pixel row height.
                .Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.False
            Next i

            '列幅設定
            .RowHeadersWidth = 50
            ' Widths are set through the COL_ constants, so they follow the columns if the order
            ' changes.
            .Columns(COL_KBN).Width = 50
            .Columns(COL_JUCHUNO).Width = 70
            .Columns(COL_JUCHUD).Width = 100
            .Columns(COL_CHIKU).Width = 70
            .Columns(COL_TANTOCD).Width = 95
            .Columns(COL_TANTONM).Width = 110
            .Columns(COL_JUCHUCD).Width = 95
            .Columns(COL_JUCHUNM).Width = 110
            .Columns(COL_KENMEI).Width = 70
            .Columns(COL_LINENO).Width = 60
            .Columns(COL_SYOHINCD).Width = 95
            .Columns(COL_HINMEI).Width = 70
            .Columns(COL_SURYO).Width = 70
            .Columns(COL_TANNI).Width = 65
            .Columns(COL_TANKA).Width = 70
            .Columns(COL_KINGAKU).Width = 65
            .Columns(COL_SUMSURYO).Width = 100
            .Columns(COL_SUMKINGAKU).Width = 120
            .Columns(COL_DONICHIFLG).Width = 80
            .Columns(COL_NOKI).Width = 100
            .Columns(COL_BIKO1).Width = 90
            .Columns(COL_BIKO2).Width = 90
            .Columns(COL_BIKO3).Width = 90

            .RowHeadersVisible = True

        End With
    End Sub


    '************************************************************
    '　処理概要：印刷ボタンクリック処理
    '　関 数 名：Private Sub btnF11_Click
    '　戻 り 値：
    '　機能概要：
    '　備    考：
    '************************************************************
    Private Sub btnF11_Click(sender As Object, e As System.EventArgs) Handles btnF11.Click
        ' This guard blocks printing from the F11 key while the grid is empty, because the key
        ' path calls this handler directly.
        If btnF11.Enabled = False Then Exit Sub

        Try

            MSG = "表示されている内容を印刷します。よろしいですか？"
            ' Cancel leaves before anything is printed.
            If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' A False result from ChangePrint stops printing with no further message from this
            ' method.
            If ChangePrint() = False Then Exit Sub

            Dim Rpt As GrapeCity.ActiveReports.SectionReport
            ' The report is run to build its document before that document's printer settings are
            ' set and it is printed.
            Rpt = New arMain
            Rpt.Run(False)
            ' All pages of the generated document are printed, not a page range.
            Rpt.Document.Printer.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
            GrapeCity.ActiveReports.PrintExtension.Print(Rpt.Document, False, False, False)


        Catch ex As Exception
            ' Any exception raised while building or printing the report is shown in a message
            ' box, and the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    Public Sub Dispdata()

        Grid.Rows.Clear()
        ' Orders numbered below 9001 are always shown. Orders numbered 9001 or above are shown
        ' only when KBN is not '新規'. For example, 120 is shown, 9005 with KBN '新規' is hidden, and
        ' 9005 with any other KBN is shown.
        DJUCHU.DefaultView.RowFilter = "(JUCHUNO < 9001) or (JUCHUNO >= 9001 and KBN<>'新規' )"
        ' Sorting by order number and then line number keeps each order's lines together and in
        ' line order.
        DJUCHU.DefaultView.Sort = "JUCHUNO,LINENO"
        ' ToTable copies the filtered, sorted view into a new table, so the loop's index i follows
        ' the sorted order.
        Dim dtView As DataTable = DJUCHU.DefaultView.ToTable
        ' The print button is enabled only when at least one row passes the filter.
        If dtView.Rows.Count > 0 Then
            btnF11.Enabled = True
        Else
            btnF11.Enabled = False
        End If

        ' The loop writes cells by row index after Rows.Clear, so the grid's row count is set to
        ' the table's count first.
        Grid.MaxRows = dtView.Rows.Count
        For i As Integer = 0 To dtView.Rows.Count - 1
            Dim dataRow As DataRow = dtView.Rows(i)
            ' Text columns go through CStrX, quantities and unit price through CIntX, amounts and
            ' totals through CDecX, and the two code columns through FormatIntX.
            Grid(COL_KBN, i).Value = CStrX(dataRow("KBN"))
            Grid(COL_JUCHUNO, i).Value = CIntX(dataRow("JUCHUNO"))
            Grid(COL_JUCHUD, i).Value = CStrX(dataRow("JUCHUD"))
            Grid(COL_CHIKU, i).Value = CStrX(dataRow("CHIKU"))
            Grid(COL_TANTOCD, i).Value = FormatIntX(dataRow("TANTOCD"))
            Grid(COL_TANTONM, i).Value = CStrX(dataRow("TANTONM"))
            Grid(COL_JUCHUCD, i).Value = FormatIntX(dataRow("JUCHUCD"))
            Grid(COL_JUCHUNM, i).Value = CStrX(dataRow("JUCHUNM"))
            Grid(COL_KENMEI, i).Value = CStrX(dataRow("KENMEI"))
            Grid(COL_LINENO, i).Value = CIntX(dataRow("LINENO"))
            Grid(COL_SYOHINCD, i).Value = CStrX(dataRow("SYOHINCD"))
            Grid(COL_HINMEI, i).Value = CStrX(dataRow("HINMEI"))
            Grid(COL_SURYO, i).Value = CIntX(dataRow("SURYO"))
            Grid(COL_TANNI, i).Value = CStrX(dataRow("TANNI"))
            Grid(COL_TANKA, i).Value = CIntX(dataRow("TANKA"))
            ' The amount, total quantity and total amount are converted with CDecX, while the unit
            ' price above uses CIntX.
            Grid(COL_KINGAKU, i).Value = CDecX(dataRow("KINGAKU"))
            Grid(COL_SUMSURYO, i).Value = CDecX(dataRow("SUMSURYO"))
            Grid(COL_SUMKINGAKU, i).Value = CDecX(dataRow("SUMKINGAKU"))
            Grid(COL_DONICHIFLG, i).Value = CStrX(dataRow("DONICHIFLG"))
            Grid(COL_NOKI, i).Value = CStrX(dataRow("NOKI"))
            Grid(COL_BIKO1, i).Value = CStrX(dataRow("BIKO1"))
            Grid(COL_BIKO2, i).Value = CStrX(dataRow("BIKO2"))
            Grid(COL_BIKO3, i).Value = CStrX(dataRow("BIKO3"))
            dataRow = Nothing
        Next
    End Sub

End Class
