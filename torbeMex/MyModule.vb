''' <summary>
''' Holds the shared in-memory tables for order entry and the helpers that convert values and pick a
''' printer. CreateTempDt builds the empty schemas first, then fills every table from CSV files
''' under the startup folder's TempCsv directory, or from built-in sample rows when the INI option
''' is off or any CSV load fails. The master tables (area, staff, trading partner, product) and the
''' order table DJUCHU are public module fields, so other forms read and change the same instances.
''' The conversion helpers swallow exceptions and return empty string, zero or the default Date
''' instead.
''' </summary>
Module MyModule

    Public MSG As String                                                       'メッセージ文字列
    Public Const PRGNM As String = "受注入力"                                   'プログラム名
    Public Const MAXROWCOUNT As Integer = 5                                    '一画面あたりの最大表示行数

    Public JUCHUNO As Integer
    Public DJUCHU As DataTable
    Public MCHIKU As DataTable
    Public MTANTO As DataTable
    Public MTORIHIKI As DataTable
    Public MSYOHIN As DataTable
    Public PrintDt As DataTable                                                 '印刷用データソース

    Public strPrtNm As String                                                   '印刷用

    ''' <summary>
    ''' テスト事前準備用のデータテーブルを再作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateTempDt()

        'CSVファイル読み込み可否を設定ファイルより取得する
        Dim strINIFile As String = Application.StartupPath & "\STDPRG.INI"
        ' The empty default means a missing INI file or key is treated as "not TRUE", so the
        ' built-in sample data is used.
        Dim strCsvRead As String = Brivevik.Common.Util.GetIni(strINIFile, "Option", "CsvRead", "")

        ' The schemas must exist before either fill routine runs, because both only clear and add
        ' rows to the existing tables.
        CreateDJUCHU()                                  '受注データをメモリ上に構築
        CreateMSTDT()                                   'マスタデータをメモリ上に構築

        ' The value is compared after trimming and upper-casing, so " true " or "True" also
        ' selects CSV loading.
        If Trim(strCsvRead).ToUpper = "TRUE" Then       'ＣＳＶファイルを読込む

            ' A failure part-way through can leave some tables already loaded from CSV.
            ' SetNaizoDataTable clears and refills every table, so the result is always one
            ' consistent source.
            If SetCsvDataTable() = False Then
                SetNaizoDataTable()
            End If

        Else

            SetNaizoDataTable()

        End If

    End Sub

    ''' <summary>
    ''' 画面データソースデータテーブル作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateDJUCHU()

        ' A new instance replaces any earlier table, so rows and bindings held on the previous
        ' object are dropped. One row is one order line, and the header fields (date, area, staff,
        ' customer, totals) repeat on every line of the same order number.
        DJUCHU = New DataTable
        DJUCHU.Columns.Add("KBN", GetType(String))              '区分（新規／変更）
        DJUCHU.Columns.Add("JUCHUNO", GetType(Integer))         '受注番号
        DJUCHU.Columns.Add("JUCHUD", GetType(String))           '受注日
        DJUCHU.Columns.Add("CHIKU", GetType(String))            '地区
        DJUCHU.Columns.Add("TANTOCD", GetType(Integer))         '担当者コード
        DJUCHU.Columns.Add("TANTONM", GetType(String))          '担当者名
        DJUCHU.Columns.Add("JUCHUCD", GetType(Integer))         '受注者コード
        DJUCHU.Columns.Add("JUCHUNM", GetType(String))          '受注者名
        DJUCHU.Columns.Add("KENMEI", GetType(String))           '件名
        DJUCHU.Columns.Add("LINENO", GetType(Integer))          '行番号
        DJUCHU.Columns.Add("SYOHINCD", GetType(String))         '商品コード
        DJUCHU.Columns.Add("HINMEI", GetType(String))           '商品名
        DJUCHU.Columns.Add("SURYO", GetType(Integer))           '数量
        DJUCHU.Columns.Add("TANNI", GetType(String))            '単位
        DJUCHU.Columns.Add("TANKA", GetType(Double))            '単価
        DJUCHU.Columns.Add("KINGAKU", GetType(Double))          '金額
        DJUCHU.Columns.Add("SUMSURYO", GetType(Double))         '合計数量
        DJUCHU.Columns.Add("SUMKINGAKU", GetType(Double))       '合計金額
        DJUCHU.Columns.Add("DONICHIFLG", GetType(String))       '同一住所フラグ
        DJUCHU.Columns.Add("NOKI", GetType(String))             '納品期日
        DJUCHU.Columns.Add("BIKO1", GetType(String))            '備考１
        DJUCHU.Columns.Add("BIKO2", GetType(String))            '備考２
        DJUCHU.Columns.Add("BIKO3", GetType(String))            '備考３

    End Sub

    ''' <summary>
    ''' マスタデータテーブル作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateMSTDT()

        ' Codes are typed differently across masters: staff and partner codes are Integer, while
        ' product codes are String so that values such as "AJW005-HB1" fit.
        MCHIKU = New DataTable
        MCHIKU.Columns.Add("CHIKU", GetType(String))        '地区

        MTANTO = New DataTable
        MTANTO.Columns.Add("TANTOCD", GetType(Integer))     '担当者コード
        MTANTO.Columns.Add("TANTONM", GetType(String))      '担当者名

        MTORIHIKI = New DataTable
        MTORIHIKI.Columns.Add("JUCHUCD", GetType(Integer))  '取引先コード
        MTORIHIKI.Columns.Add("JUCHUNM", GetType(String))   '取引先名

        MSYOHIN = New DataTable
        MSYOHIN.Columns.Add("SYOHINCD", GetType(String))    '商品コード
        MSYOHIN.Columns.Add("HINMEI", GetType(String))      '商品名
        MSYOHIN.Columns.Add("TANNI", GetType(String))       '単位
        ' The list price is Integer here, but DJUCHU stores TANKA and KINGAKU as Double.
        MSYOHIN.Columns.Add("TANKA", GetType(Integer))      '定価

    End Sub

    ''' <summary>
    ''' データテーブルへサンプルデータを設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNaizoDataTable()

        MCHIKU.Rows.Clear()
        MCHIKU.Rows.Add("東京")
        MCHIKU.Rows.Add("大阪")
        MCHIKU.Rows.Add("名古屋")

        MTANTO.Rows.Clear()
        MTANTO.Rows.Add(1, "鈴木　一郎")
        MTANTO.Rows.Add(2, "高橋　次郎")
        MTANTO.Rows.Add(3, "田中　三郎")
        MTANTO.Rows.Add(111, "山田　太郎")
        MTANTO.Rows.Add(12345, "一二三　アルパ左衛門")

        MTORIHIKI.Rows.Clear()
        MTORIHIKI.Rows.Add(1, "ＵＳＫ商事　株式会社")
        MTORIHIKI.Rows.Add(2, "株式会社　二番街")
        MTORIHIKI.Rows.Add(3, "サンタマリア　協同組合")
        MTORIHIKI.Rows.Add(111, "株式会社　井伊一郎")
        MTORIHIKI.Rows.Add(12345, "株式会社　ロボティック・プロセス・オートメーション・システム")

        MSYOHIN.Rows.Clear()
        MSYOHIN.Rows.Add("AMC001", "まろやかスライスチーズ", "パック", 300)
        MSYOHIN.Rows.Add("TSC002", "粉チーズ極上", "本", 1000)
        MSYOHIN.Rows.Add("ABW001", "ザ・ミネラルウォーター", "本", 100)
        MSYOHIN.Rows.Add("ABW002", "大自然水", "本", 100)
        MSYOHIN.Rows.Add("AJW003", "からだがよろこぶ天然水", "本", 100)
        MSYOHIN.Rows.Add("AJW004", "ＴＯＫＹＯフレッシュウォーター", "本", 100)
        MSYOHIN.Rows.Add("AJW005-HB1", "ハーブの香りを楽しむ天然水　レモングラス", "本", 100)
        MSYOHIN.Rows.Add("1", "コーヒー豆　キリマンジャロ　２００ｇ", "袋", 1230)
        MSYOHIN.Rows.Add("2", "コーヒー豆　モカ　２００ｇ", "袋", 1000)
        MSYOHIN.Rows.Add("3", "コーヒー豆　ブラジル　２００ｇ", "袋", 965)
        MSYOHIN.Rows.Add("4", "コーヒー豆　ブルーマウンテン　２００ｇ", "袋", 2150)
        MSYOHIN.Rows.Add("5", "コーヒー豆　マンデリン　２００ｇ", "袋", 1500)
        MSYOHIN.Rows.Add("S1", "おいしいジュース（りんご）", "本", 100)
        MSYOHIN.Rows.Add("S2", "おいしいジュース（オレンジ）", "本", 100)
        MSYOHIN.Rows.Add("S3", "おいしいジュース（パイナップル）", "本", 100)
        MSYOHIN.Rows.Add("S4", "おいしいジュース（もも）", "本", 100)
        MSYOHIN.Rows.Add("S5", "おいしいジュース（ぶどう）", "本", 100)
        MSYOHIN.Rows.Add("S123-45678", "おいしいジュース（緑のやさい）", "ケース", 1234)

        DJUCHU.Rows.Clear()

        ' All values are given as strings, and DataTable converts them to each column's type.
        ' Example for order 9001: line amounts are 10×300=3000 and 20×1000=20000. The repeated
        ' header totals are SUMSURYO 10+20=30 and SUMKINGAKU 3000+20000=23000.
        DJUCHU.Rows.Add("新規", "9001", "2019/02/04", "東京", "1", "鈴木　一郎", "1", "ＵＳＫ商事　株式会社", "チーズフェア（東京）", "1", "AMC001", "まろやかスライスチーズ", "10", "パック", "300", "3000", "30", "23000", "FALSE", "2019/02/08", "要冷蔵", "", "")
        DJUCHU.Rows.Add("新規", "9001", "2019/02/04", "東京", "1", "鈴木　一郎", "1", "ＵＳＫ商事　株式会社", "チーズフェア（東京）", "2", "TSC002", "粉チーズ極上", "20", "本", "1000", "20000", "30", "23000", "FALSE", "2019/02/08", "要冷蔵", "", "")
        DJUCHU.Rows.Add("新規", "9002", "2019/02/04", "大阪", "1", "鈴木　一郎", "2", "株式会社　二番街", "チーズフェア（大阪）", "1", "TSC002", "粉チーズ極上", "10", "本", "1000", "10000", "10", "10000", "FALSE", "2019/02/08", "要冷蔵", "", "")
        ' Order 9003 fills MAXROWCOUNT (5) lines. Its totals are quantities
        ' 1+22+333+4444+55555=60355 and amounts 100+2200+33300+444400+5555500=6035500, stored on
        ' every line.
        DJUCHU.Rows.Add("新規", "9003", "2019/02/05", "東京", "12345", "一二三　アルパ左衛門", "12345", "株式会社　ロボティック・プロセス・オートメーション・システム", "第１２３回　東京都民まつり　茅場町箱崎第１支部「アクアロボットＲＰＡ」", "1", "ABW001", "ザ・ミネラルウォーター", "1", "本", "100", "100", "60355", "6035500", "TRUE", "2019/02/09", "ＡＭ必着", "注文番号：１２３４５－６７８９０－ＡＪ２０１８", "担当：吉田様")
        DJUCHU.Rows.Add("新規", "9003", "2019/02/05", "東京", "12345", "一二三　アルパ左衛門", "12345", "株式会社　ロボティック・プロセス・オートメーション・システム", "第１２３回　東京都民まつり　茅場町箱崎第１支部「アクアロボットＲＰＡ」", "2", "ABW002", "大自然水", "22", "本", "100", "2200", "60355", "6035500", "TRUE", "2019/02/09", "ＡＭ必着", "注文番号：１２３４５－６７８９０－ＡＪ２０１８", "担当：吉田様")
        DJUCHU.Rows.Add("新規", "9003", "2019/02/05", "東京", "12345", "一二三　アルパ左衛門", "12345", "株式会社　ロボティック・プロセス・オートメーション・システム", "第１２３回　東京都民まつり　茅場町箱崎第１支部「アクアロボットＲＰＡ」", "3", "AJW003", "からだがよろこぶ天然水", "333", "本", "100", "33300", "60355", "6035500", "TRUE", "2019/02/09", "ＡＭ必着", "注文番号：１２３４５－６７８９０－ＡＪ２０１８", "担当：吉田様")
        DJUCHU.Rows.Add("新規", "9003", "2019/02/05", "東京", "12345", "一二三　アルパ左衛門", "12345", "株式会社　ロボティック・プロセス・オートメーション・システム", "第１２３回　東京都民まつり　茅場町箱崎第１支部「アクアロボットＲＰＡ」", "4", "AJW004", "ＴＯＫＹＯフレッシュウォーター", "4444", "本", "100", "444400", "60355", "6035500", "TRUE", "2019/02/09", "ＡＭ必着", "注文番号：１２３４５－６７８９０－ＡＪ２０１８", "担当：吉田様")
        DJUCHU.Rows.Add("新規", "9003", "2019/02/05", "東京", "12345", "一二三　アルパ左衛門", "12345", "株式会社　ロボティック・プロセス・オートメーション・システム", "第１２３回　東京都民まつり　茅場町箱崎第１支部「アクアロボットＲＰＡ」", "5", "AJW005-HB1", "ハーブの香りを楽しむ天然水　レモングラス", "55555", "本", "100", "5555500", "60355", "6035500", "TRUE", "2019/02/09", "ＡＭ必着", "注文番号：１２３４５－６７８９０－ＡＪ２０１８", "担当：吉田様")

    End Sub

    ''' <summary>
    ''' データテーブルへCSVファイルを読込みデータを設定
    ''' </summary>
    ''' <returns>読み込み成否</returns>
    ''' <remarks></remarks>
    Private Function SetCsvDataTable() As Boolean
        Dim CsvWk As String
        ' The trailing backslash matters because each file name below is appended directly to this
        ' path.
        Dim CsvPath As String = Application.StartupPath & "\TempCsv\"
        Dim CsvArray() As String = Nothing
        Dim mySR As System.IO.StreamReader = Nothing
        ' Tracks whether mySR currently holds an open file, so the Catch block closes a reader
        ' only when one was left open.
        Dim bIsOpenFile As Boolean = False

        Try

            '"マスタ（地区）"の読み込み
            MCHIKU.Rows.Clear()
            ' Encoding.Default reads the file in the system's ANSI code page, so the CSV files
            ' must be saved in that encoding.
            mySR = New System.IO.StreamReader(CsvPath + "MCHIKU.csv", System.Text.Encoding.Default)
            bIsOpenFile = True
            ' Peek returns -1 at end of stream, so the loop reads every line, including a trailing
            ' empty one if present.
            While mySR.Peek() > -1
                CsvWk = mySR.ReadLine()
                ' Every double quote is removed from the whole line before splitting, so field
                ' values cannot contain a literal double quote.
                CsvWk = Replace(CsvWk, """", "")
                Brivevik.Common.Util.Csv2String(CsvWk, ",", CsvArray)
                ' The array filled by Csv2String is added as one row, so each CSV line must list
                ' its fields in the table's column order. Values the column type cannot convert
                ' raise an exception.
                MCHIKU.Rows.Add(CsvArray)
            End While
            mySR.Close()
            bIsOpenFile = False

            '"マスタ（担当者）"の読み込み
            MTANTO.Rows.Clear()
            mySR = New System.IO.StreamReader(CsvPath + "MTANTO.csv", System.Text.Encoding.Default)
            bIsOpenFile = True
            While mySR.Peek() > -1
                CsvWk = mySR.ReadLine()
                CsvWk = Replace(CsvWk, """", "")
                Brivevik.Common.Util.Csv2String(CsvWk, ",", CsvArray)
                MTANTO.Rows.Add(CsvArray)
            End While
            mySR.Close()
            bIsOpenFile = False

            '"マスタ（取引先）"の読み込み
            MTORIHIKI.Rows.Clear()
            mySR = New System.IO.StreamReader(CsvPath + "MTORIHIKI.csv", System.Text.Encoding.Default)
            bIsOpenFile = True
            While mySR.Peek() > -1
                CsvWk = mySR.ReadLine()
                CsvWk = Replace(CsvWk, """", "")
                Brivevik.Common.Util.Csv2String(CsvWk, ",", CsvArray)
                MTORIHIKI.Rows.Add(CsvArray)
            End While
            mySR.Close()
            bIsOpenFile = False

            '"マスタ（商品）"の読み込み
            MSYOHIN.Rows.Clear()
            mySR = New System.IO.StreamReader(CsvPath + "MSYOHIN.csv", System.Text.Encoding.Default)
            bIsOpenFile = True
            While mySR.Peek() > -1
                CsvWk = mySR.ReadLine()
                CsvWk = Replace(CsvWk, """", "")
                Brivevik.Common.Util.Csv2String(CsvWk, ",", CsvArray)
                MSYOHIN.Rows.Add(CsvArray)
            End While
            mySR.Close()
            bIsOpenFile = False

            '"受注データ記録用"の読み込み
            DJUCHU.Rows.Clear()
            ' The order file goes last. Any exception from the masters already returned False
            ' before DJUCHU was cleared.
            mySR = New System.IO.StreamReader(CsvPath + "DJUCHU.csv", System.Text.Encoding.Default)
            bIsOpenFile = True
            While mySR.Peek() > -1
                CsvWk = mySR.ReadLine()
                CsvWk = Replace(CsvWk, """", "")
                Brivevik.Common.Util.Csv2String(CsvWk, ",", CsvArray)
                DJUCHU.Rows.Add(CsvArray)
            End While
            mySR.Close()
            bIsOpenFile = False

            Return True

        Catch ex As Exception

            ' If the reader failed to open, the flag is still False from the previous file, so no
            ' close is attempted on an unopened reader.
            If bIsOpenFile Then
                mySR.Close()
            End If

            ' The caller treats False as the signal to reload everything from the built-in sample
            ' data.
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 文字列→文字列
    ''' </summary>
    ''' <param name="aVal">変換元</param>
    ''' <returns>変換結果</returns>
    ''' <remarks></remarks>
    Function CStrX(aVal As Object) As String
        Try
            ' A Nothing argument throws here and is caught, so Nothing yields an empty string.
            Return aVal.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' 文字列→数値
    ''' </summary>
    ''' <param name="aVal">変換元</param>
    ''' <returns>変換結果</returns>
    ''' <remarks></remarks>
    Function CIntX(aVal As Object) As Integer
        Try
            ' CInt rounds half to even, so "2.5" gives 2 and "3.5" gives 4. Text such as "abc", an
            ' empty string or Nothing falls through to 0.
            Return CInt(aVal.ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' 文字列→数値
    ''' </summary>
    ''' <param name="aVal">変換元</param>
    ''' <returns>変換結果</returns>
    ''' <remarks></remarks>
    Function CDecX(aVal As Object) As Decimal
        Try
            ' Decimal is used here, unlike the Double columns in DJUCHU. Unparseable input yields
            ' 0.
            Return CDec(aVal.ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' 文字列→日付
    ''' </summary>
    ''' <param name="aVal">変換元</param>
    ''' <returns>変換結果</returns>
    ''' <remarks></remarks>
    Function CDateX(aVal As Object) As Date
        Try
            Return CDate(aVal.ToString)
        Catch ex As Exception
            ' Returning Nothing from a Date function gives Date.MinValue, so callers must compare
            ' against that value to detect failure.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 日付→文字列（引数のフォーマットに変換）
    ''' </summary>
    ''' <param name="aVal">変換元</param>
    ''' <param name="fmt">変換先のフォーマット</param>
    ''' <returns>変換結果</returns>
    ''' <remarks></remarks>
    Function FormatDateX(aVal As Object, fmt As String) As String
        Try
            ' Checking IsDate first returns an empty string for Nothing or non-date text without
            ' relying on the exception.
            If IsDate(aVal) = False Then
                Return ""
            End If
            Return Format(CDate(aVal.ToString), fmt)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Int型→文字列：Int値が0の場合"0"ではなくて""を返す
    ''' </summary>
    ''' <param name="aVal">数値</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Function FormatIntX(aVal As Object) As String
        ' The value is parsed twice. Zero and unparseable input both give "", and "007" gives "7".
        If CIntX(aVal) = 0 Then
            Return ""
        End If
        Return CStrX(CIntX(aVal))
    End Function

    ''' <summary>
    ''' 全角を含む文字列のシングルクォーテーションを２つずつにして返す
    ''' </summary>
    ''' <param name="varVal">対象の文字列</param>
    ''' <returns>シングルクォーテーションを２つずつにした項目内容</returns>
    ''' <remarks></remarks>
    Function ReplaceX(varVal As String) As String

        ' An empty string returns early. Other input has each single quote doubled, e.g. O'Brien
        ' becomes O''Brien, which is the escaping for a single-quoted SQL string literal.
        If varVal.ToString = "" Then
            Return ""
        End If

        Return Replace(varVal.ToString, "'", "''")

    End Function

    ''' <summary>
    ''' 印刷プリンタの選択画面
    ''' </summary>
    ''' <returns>Boolean 　　True=選択完了,False=キャンセル</returns>
    ''' <remarks></remarks>
    Function ChangePrint() As Boolean

        Try
            Dim PrintDialog1 As New Windows.Forms.PrintDialog

            ' The dialog opens with the previously chosen printer, so strPrtNm carries the
            ' selection between calls.
            PrintDialog1.PrinterSettings.PrinterName = strPrtNm     '起動時の印刷プリンタ名
            ' The extended dialog style is requested explicitly.
            PrintDialog1.UseEXDialog = True

            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The chosen name is stored only on OK, so Cancel leaves strPrtNm unchanged.
                strPrtNm = PrintDialog1.PrinterSettings.PrinterName

                '選択されたプリンターの設定
                PrintDialog1.PrinterSettings.PrinterName = strPrtNm

                Return True
            Else
                Return False
            End If

        Catch ex As Exception

        End Try

        ' Reached only when an exception was caught, which callers cannot tell apart from Cancel.
        Return False

    End Function

End Module
