Imports System.Runtime.InteropServices
''' <summary>
''' 共通処理クラス
''' </summary>
''' <remarks>共通処理をまとめているクラス</remarks>
Public Class Util

#Region "プライベートメソッド"

    ''' <summary>
    ''' Win32 INI reader declared with Auto, so strings travel in the platform's native character
    ''' set. GetIni reads the value back out of the space-filled buffer it passes as
    ''' lpReturnedString.
    ''' </summary>
    Private Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" _
        (ByVal lpAppName As String, _
         ByVal lpKeyName As String, _
         ByVal lpDefault As String, _
         ByVal lpReturnedString As String, _
         ByVal nSize As Integer, _
         ByVal lpFilename As String) As Integer

    ''' <summary>
    ''' Win32 INI writer used by WriteIni. It returns nonzero on success and zero on failure.
    ''' </summary>
    Private Declare Auto Function WritePrivateProfileString Lib "KERNEL32.DLL" _
        (ByVal lpAppName As String, _
         ByVal lpKeyName As String, _
         ByVal lpString As String, _
         ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Win32 window calls, declared the same way as the profile functions above.
    ''' </summary>
    Private Declare Auto Function ShowWindow Lib "USER32.DLL" _
        (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Integer

    Private Declare Auto Function SetForegroundWindow Lib "USER32.DLL" _
        (ByVal hWnd As IntPtr) As Boolean

#End Region

    Public Sub New()

        MyBase.New()

    End Sub


#Region "文字列関連処理"

    ''' <summary>
    ''' SJIS文字列をBYTE単位で切り出し
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intStartPos">開始位置（1から）</param>
    ''' <param name="intLen">サイズ</param>
    ''' <returns>切出された文字列</returns>
    ''' <remarks>SJIS文字列をBYTE単位で切り出し</remarks>
    Public Shared Function SJISMidB(ByVal strSource As String, ByVal intStartPos As Integer, ByVal intLen As Integer) As String

        ' Walks the string one character at a time and keeps a running byte position. A character
        ' whose Asc code has a zero high byte counts as one byte; any other counts as two.
        ' Characters lying wholly inside the window from intStartPos (1-based) for intLen bytes
        ' are appended. A two-byte character cut by either edge of the window becomes one space,
        ' so the result never holds half a character. Any exception gives an empty string.
        Dim strWork As String
        Dim strRet As String
        Dim l As Integer
        Dim byteCount As Integer
        Dim WithByteCount As Integer

        strRet = ""

        byteCount = Len(strSource)
        WithByteCount = 0

        Try

            If intLen > 0 Then
                ' From here intLen is the first byte position past the window, so the window is
                ' intStartPos up to intLen - 1. Example: start 2 and length 3 on "ABCDE" give 5,
                ' so B, C and D are kept and the loop stops on E. A zero or negative length
                ' returns "" at once.
                intLen = intStartPos + intLen
            Else
                Return ""
            End If

            For l = 1 To byteCount
                strWork = Mid(strSource, l, 1)
                If (Asc(strWork) And &HFF00) = 0 Then
                    ' 1バイト文字
                    WithByteCount = WithByteCount + 1
                    ' A single-byte character sits wholly at the position just counted, so
                    ' reaching the end position means it is outside the window.
                    If WithByteCount >= intLen Then Exit For
                    If WithByteCount >= intStartPos Then
                        strRet = strRet.Insert(strRet.Length, strWork)
                    End If

                Else
                    ' 2バイト文字
                    WithByteCount = WithByteCount + 2
                    ' WithByteCount is now the position of this character's second byte. Past the
                    ' end means both bytes are outside. Equal to the end means the first byte is
                    ' inside and the second outside, so a space stands in for the cut character
                    ' and the scan stops.
                    If WithByteCount > intLen Then
                        Exit For
                    ElseIf WithByteCount = intLen Then
                        strRet = strRet.Insert(strRet.Length, " ")
                        Exit For
                    ElseIf WithByteCount > intStartPos Then
                        strRet = strRet.Insert(strRet.Length, strWork)
                    ElseIf WithByteCount = intStartPos Then
                        strRet = strRet.Insert(strRet.Length, " ")
                    End If
                End If
            Next

            Return strRet

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' SJIS文字列をBYTE単位で切り出し（左から）
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intLen">サイズ</param>
    ''' <returns>切出された文字列</returns>
    ''' <remarks>SJIS文字列をBYTE単位で切り出し（左から）</remarks>
    Public Shared Function SJISLeftB(ByVal strSource As String, ByVal intLen As Integer) As String

        Try
            ' A byte window starting at the first byte. A two-byte character split by the right
            ' edge becomes a trailing space, so "A漢B" for 2 bytes gives "A ".
            SJISLeftB = SJISMidB(strSource, 1, intLen)

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' SJIS文字列をBYTE単位で切り出し（右から）
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intLen">サイズ</param>
    ''' <returns>切出された文字列</returns>
    ''' <remarks>SJIS文字列をBYTE単位で切り出し（右から）</remarks>
    Public Shared Function SJISRightB(ByVal strSource As String, ByVal intLen As Integer) As String

        Try
            ' The start is the total Shift_JIS byte count minus intLen plus one. Example: "ABCDE"
            ' for 2 starts at byte 4 and gives "DE". When intLen exceeds the total, the start
            ' falls at or before zero and every character is kept.
            SJISRightB = SJISMidB(strSource, (SJISLenB(strSource) - intLen + 1), intLen)

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' SHIFT-JIS文字列をBYTE単位に変換

    ''' </summary>
    ''' <param name="strSource">検索文字列</param>
    ''' <returns>全体のバイト数</returns>
    ''' <remarks>SHIFT-JIS文字列をBYTE単位に変換
    ''' </remarks>
    Public Shared Function SJISLenB(ByVal strSource As String) As Integer

        Try
            ' Counts bytes with the Shift_JIS encoding, so "A漢" gives 3. A Nothing string makes
            ' GetByteCount throw, and the result is then 0.
            SJISLenB = Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strSource)

        Catch ex As Exception

            Return 0

        End Try

    End Function


    ''' <summary>
    ''' "strCheck"の開始位置をByte単位で返す
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="strCheck">検索文字列</param>
    ''' <param name="intStartPos">検索開始位置省略可</param>
    ''' <returns>バイト単位での開始位置</returns>
    ''' <remarks>"strCheck"の開始位置をByte単位で返す</remarks>
    Public Shared Function SeekStrB(ByVal strSource As String, ByVal strCheck As String, Optional ByVal intStartPos As Integer = 1) As Integer

        Dim SeekPos As Integer
        Dim realSeekPos As Integer = 0

        ' Searches match after match until one begins at byte position intStartPos or later, and
        ' returns that 1-based byte position. It returns 0 when no further match exists or an
        ' exception occurs. Example: "A" in "漢A" is at byte 3.
        Do

            Try
                ' InStr gives a 1-based character position, or 0 when nothing is found. Minus one,
                ' this is the number of characters before the match, or -1 when none is left. The
                ' byte position is the Shift_JIS length of that prefix plus one. SeekPos then
                ' moves onto the match, so the next InStr begins one character later.
                SeekPos = InStr(SeekPos + 1, strSource, strCheck) - 1
                If SeekPos < 0 Then
                    realSeekPos = 0
                    Exit Do
                Else
                    realSeekPos = SJISLenB(Microsoft.VisualBasic.Left(strSource, SeekPos)) + 1
                    SeekPos = SeekPos + 1
                End If
            Catch ex As Exception
                realSeekPos = 0
                Exit Do
            End Try

        Loop While intStartPos > realSeekPos

        SeekStrB = realSeekPos

    End Function


    ''' <summary>
    ''' SJISの文字列をバイト単位で切り分け
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intDividePos">DividePosの先頭から何バイト目か</param>
    ''' <param name="intPartsPos">[省略可]左側か右側</param>
    ''' <returns>切断後の文字列</returns>
    ''' <remarks>SJISの文字列をバイト単位で切り分け</remarks>
    Public Shared Function DivideStrB(ByVal strSource As String, ByVal intDividePos As Integer, Optional ByVal intPartsPos As Integer = 0) As String

        Dim intLeftLen As Integer
        Dim intRightLen As Integer

        Try

            ' Turns byte counts into character counts. The left count is the characters within the
            ' first intDividePos bytes; the right count is those within the remaining bytes. A
            ' straddled two-byte character shows up as a space in both halves, which makes the two
            ' counts total one more than the string's length.
            intLeftLen = Len(SJISLeftB(strSource, intDividePos))
            intRightLen = Len(SJISRightB(strSource, (SJISLenB(strSource) - intDividePos)))
            ' バイト位置がデータ文字列の中にある文字の途中を示してしまった時の補正
            If Len(strSource) <> (intLeftLen + intRightLen) Then
                ' The straddled character is taken off the right part, so it stays with the left.
                ' Example: "A漢B" split at byte 2 gives counts 2 and 2 against a length of 3. The
                ' right count drops to 1, so the left part is "A漢" and the right part is "B".
                intRightLen = intRightLen - 1
            End If

            ' 0 selects the left part; 1 and every other value select the right part.
            Select Case intPartsPos
                Case 0
                    DivideStrB = Microsoft.VisualBasic.Left(strSource, intLeftLen)
                Case 1
                    DivideStrB = Microsoft.VisualBasic.Right(strSource, intRightLen)
                Case Else
                    DivideStrB = Microsoft.VisualBasic.Right(strSource, intRightLen)
            End Select

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    '''  文字列から数字のみを取り出す（全角数字／記号を含む）
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <returns>数字だけの文字列</returns>
    ''' <remarks>文字列から数字のみを取り出す（全角数字／記号を含む）</remarks>
    Public Shared Function GetNumStr(ByVal strSource As String) As String

        Dim i As Integer
        Dim strChar As String
        Dim strNum As String = ""

        Try

            ' Keeps a character only when its Asc code has a zero high byte and it is either
            ' numeric by IsNumeric or a period or hyphen. Characters with a nonzero high byte are
            ' dropped even when they are digits. Example: "Tel 03-12.5" gives "03-12.5". The
            ' result need not be a valid number, since "1-2" passes as well.
            For i = 1 To Len(strSource)
                strChar = Mid(strSource, i, 1)
                If ((Asc(strChar) And &HFF00) = 0 And (IsNumeric(strChar) Or strChar = "." Or strChar = "-")) Then
                    strNum = strNum.Insert(Len(strNum), strChar)
                End If
            Next i
            Return strNum

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' ＩＮＩファイル参照
    ''' </summary>
    ''' <param name="strFileName">ＩＮＩファイルの存在するパス</param>
    ''' <param name="strSection">セクション名</param>
    ''' <param name="strKey">キー</param>
    ''' <param name="strDefault">省略可デフォルト値</param>
    ''' <returns>指定された設定値を取得します 例外発生時は"" セットなし 後続のスペース削除 先行のスペース削除 </returns>
    ''' <remarks>ＩＮＩファイル参照</remarks>
    Public Shared Function GetIni(ByVal strFileName As String, ByVal strSection As String, ByVal strKey As String, Optional ByVal strDefault As String = "") As String

        Dim strBuffer As String
        Dim RtnStrLen As Integer

        Try
            ' The Win32 call copies the value, or strDefault when the key is absent, into this
            ' 1024-character buffer and returns how many characters it wrote. Only that many are
            ' kept, then trimmed at both ends. Longer values come back cut to fit the buffer.
            strBuffer = Space(1024)
            RtnStrLen = GetPrivateProfileString(strSection, strKey, strDefault, strBuffer, Len(strBuffer), strFileName)
            GetIni = Trim(Microsoft.VisualBasic.Left(strBuffer, RtnStrLen))

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' ＩＮＩファイル書込み
    ''' </summary>
    ''' <param name="strFileName">ＩＮＩファイルの存在するパス</param>
    ''' <param name="strSection">セクション名</param>
    ''' <param name="strKey">キー</param>
    ''' <param name="strValue">設定する値</param>
    ''' <returns>書込みの成否 成功時：0以外 失敗時：0</returns>
    ''' <remarks>ＩＮＩファイル書込み</remarks>
    Public Shared Function WriteIni(ByVal strFileName As String, ByVal strSection As String, ByVal strKey As String, ByVal strValue As String) As Integer

        Try

            ' In the Win32 call, a Nothing key removes the whole section and a Nothing value
            ' removes the key.
            WriteIni = WritePrivateProfileString(strSection, strKey, strValue, strFileName)

        Catch ex As Exception

            Return 0

        End Try

    End Function


    ''' <summary>
    ''' 文字列の任意の箇所にスペースを挿入する
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="strSetValue">挿入するスペース数</param>
    ''' <param name="intStartPos">開始位置（省略可）</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>文字列の任意の箇所にスペースを挿入する</remarks>
    Public Shared Function InsertStrB(ByVal strSource As String, ByVal strSetValue As String, ByVal intStartPos As Integer) As String

        Dim strTmp As String

        Dim l As Integer
        Dim strWork As String
        Dim intByteSsum As Integer = 0
        Dim strRetVal As String = ""
        Dim intSetFlg As Integer = 0

        Try

            ' 設定開始位置以降にデータがない場合はデータをスペース補填する
            If SJISLenB(strSource) < intStartPos Then
                ' Cutting to exactly intStartPos bytes makes the insertion point exist. Example:
                ' "AB" with position 4 becomes "AB  ".
                strTmp = SJISLeftB(strSource & Space(intStartPos), intStartPos)
            Else
                strTmp = strSource
            End If

            'データをスペース１文字ごとに取り出す
            For l = 1 To Len(strTmp)
                'データより１バイト分取り出し
                strWork = Mid(strTmp, l, 1)
                If (Asc(strWork) And &HFF00) = 0 Then
                    ' 1バイト文字
                    intByteSsum = intByteSsum + 1
                Else
                    ' 2バイト文字
                    intByteSsum = intByteSsum + 2
                End If

                ' Each character is copied before the check, so the inserted text lands after the
                ' character whose running byte count reaches intStartPos. If that character is two
                ' bytes straddling the position, the text goes after the whole character.
                strRetVal = strRetVal.Insert(strRetVal.Length, strWork)

                ' 編集をする位置(バイト単位)かどうか判定する
                If intByteSsum >= intStartPos And intSetFlg = 0 Then
                    ' 編集する位置なら指定された数分スペースを挿入する
                    strRetVal = strRetVal.Insert(strRetVal.Length, strSetValue)
                    ' The flag keeps the insertion to one, because every later character also
                    ' passes intStartPos. strSetValue is inserted as given. Example: "ABC" with
                    ' "xx" at 2 gives "ABxxC".
                    intSetFlg = 1
                End If
            Next

            Return strRetVal

        Catch ex As Exception
            Return ""

        End Try

    End Function


    ''' <summary>
    ''' 全角に変換
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>全角に変換</remarks>
    Public Shared Function ChangeStrWide(ByVal strSource As String) As String

        Try
            ' VbStrConv.Wide turns half-width characters into their full-width forms. Any
            ' exception from the conversion yields "".
            ChangeStrWide = StrConv(strSource, Microsoft.VisualBasic.VbStrConv.Wide, 0)

        Catch ex As Exception
            Return ""

        End Try

    End Function


    ''' <summary>
    ''' 半角に変換
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>半角に変換</remarks>
    Public Shared Function ChangeStrNarrow(ByVal strSource As String) As String

        Try
            ' VbStrConv.Narrow turns full-width characters into half-width forms. Any exception
            ' yields "", as in the other StrConv wrappers.
            ChangeStrNarrow = StrConv(strSource, Microsoft.VisualBasic.VbStrConv.Narrow, 0)
        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' 大文字に変換
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>大文字に変換</remarks>
    Public Shared Function ChangeStrUpper(ByVal strSource As String) As String

        Try
            ChangeStrUpper = StrConv(strSource, Microsoft.VisualBasic.VbStrConv.Uppercase, 0)
        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' 小文字に変換
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>小文字に変換</remarks>
    Public Shared Function ChangeStrLower(ByVal strSource As String) As String

        Try
            ChangeStrLower = StrConv(strSource, Microsoft.VisualBasic.VbStrConv.Lowercase, 0)
        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' 文字列を左づめする
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intLen">[省略可] 枠サイズ（省略時、先後の空白削除のみ）</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>文字列を左づめする</remarks>
    Public Shared Function MoveStrLeft(ByVal strSource As String, Optional ByVal intLen As Integer = 0) As String

        Try
            ' With a width of zero the text is only trimmed. Otherwise it is trimmed, padded with
            ' intLen spaces and cut to intLen bytes, giving a left-aligned fixed-width field.
            ' Longer text is truncated, and a two-byte character cut at the edge becomes a space.
            ' Example: "  AB " with width 5 gives "AB   ".
            If intLen = 0 Then
                MoveStrLeft = Trim(strSource)
                Exit Function
            End If

            MoveStrLeft = SJISLeftB(Trim(strSource) + Space(intLen), intLen)

        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' 文字列を右づめする
    ''' </summary>
    ''' <param name="strSource">元データ</param>
    ''' <param name="intLen">※省略不可　0は設定不可 0の場合は先後の空白削除のみの為</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks>文字列を右づめする</remarks>
    Public Shared Function MoveStrRight(ByVal strSource As String, ByVal intLen As Integer) As String

        Try
            If intLen = 0 Then
                MoveStrRight = Trim(strSource)
                Exit Function
            End If

            ' Pads on the left with as many spaces as the width exceeds the trimmed text's
            ' Shift_JIS byte count. Example: "漢A" in width 5 gives two spaces and then "漢A". Text
            ' wider than intLen gives Space a negative count, which throws, so the result is "".
            MoveStrRight = Space(intLen - SJISLenB(Trim(strSource))) + Trim(strSource)

        Catch ex As Exception

            Return ""

        End Try

    End Function

    Private Shared Function PrevInstance() As Boolean
        ' The list from GetProcessesByName includes the current process, so more than one entry
        ' means another process with the same name is running.
        Dim ps As Process() = _
            System.Diagnostics.Process.GetProcessesByName( _
            System.Diagnostics.Process.GetCurrentProcess.ProcessName)

        If (ps.Length > 1) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "日付・数値関連処理"

    ''' <summary>
    ''' 月始め日付を求める
    ''' </summary>
    ''' <param name="dateSource">比較対象日付</param>
    ''' <returns>その月の月初の日付</returns>
    ''' <remarks>月始め日付を求める</remarks>
    Public Shared Function StartOfMonth(ByVal dateSource As Date) As Date

        Dim dateRet As String

        Try

            ' Keeps the first 8 characters of the formatted date (year, separator, month,
            ' separator) and appends "01". The string is converted back to Date on return. Any
            ' failure returns the same fixed fallback date the other date methods use.
            dateRet = SJISMidB(Format(dateSource, "yyyy/MM/dd"), 1, 8) & "01"

            Return dateRet

        Catch ex As Exception

            Return CDate("1899/01/01")

        End Try

    End Function


    ''' <summary>
    ''' 月末日付を求める
    ''' </summary>
    ''' <param name="dateSource">比較対象日付</param>
    ''' <returns>その月の月末日付</returns>
    ''' <remarks>月末日付を求める</remarks>
    Public Shared Function EndOfMonth(ByVal dateSource As Date) As Date

        Dim dateRet As Date

        Try

            ' One month after the first of the month, minus one day, is the month's last day, so
            ' month lengths and leap years come from DateAdd. Example: any day in February of a
            ' leap year gives day 29.
            dateRet = DateAdd(DateInterval.Month, 1, Util.StartOfMonth(dateSource))

            Return DateAdd(DateInterval.Day, -1, dateRet)

        Catch ex As Exception

            Return CDate("1899/01/01")

        End Try

    End Function


    ''' <summary>
    ''' 数値の丸め処理
    ''' </summary>
    ''' <param name="decSource">数値データ</param>
    ''' <param name="intDigit">0 ～ 28</param>
    ''' <param name="intMethod">0：切り捨て<br>1：切り上げ<br>2：四捨五入</param>
    ''' <returns>新しい値</returns>
    ''' <remarks>数値データの丸め処理 を行う</remarks>
    Public Shared Function Round(ByVal decSource As Decimal, ByVal intDigit As Integer, ByVal intMethod As Integer) As Decimal

        Dim decRet As Decimal

        decRet = decSource

        Try
            ' 丸める（四捨五入）位置を求める
            Dim decWork As Decimal = (10 ^ (intDigit * -1))

            Select Case intMethod
                Case 0
                    ' 切り捨て
                    If (decRet > 0) Then
                        Return Math.Floor(decRet * decWork) / decWork
                    Else
                        Return Math.Ceiling(decRet * decWork) / decWork
                    End If
                Case 1
                    ' 切り上げ
                    If (decRet > 0) Then
                        Return Math.Ceiling(decRet * decWork) / decWork
                    Else
                        Return Math.Floor(decRet * decWork) / decWork
                    End If
                Case 2
                    ' 四捨五入
                    If (decRet > 0) Then
                        Return Math.Floor(decRet * decWork + 0.5) / decWork
                    Else
                        Return Math.Ceiling(decRet * decWork - 0.5) / decWork
                    End If
            End Select

        Catch ex As Exception
            Return 0
        End Try

        ' An intMethod other than 0, 1 or 2 matches no case and reaches here, returning Nothing,
        ' which is 0 as a Decimal. An exception such as overflow in the scaling also gives 0.
        Return Nothing
    End Function

#End Region

#Region "その他の処理"

    ''' <summary>
    ''' ＩＰアドレスを取得する
    ''' </summary>
    ''' <returns>最終で書き換えられたＩＰアドレス</returns>
    ''' <remarks>ローカルネットワーク上で最終的に書き換えられたＩＰアドレスを取得する</remarks>
    Public Shared Function GetIPAddress() As String

        Dim lastAddress As Integer

        Try
            ' Resolves the local host name and returns the text of the last address in the
            ' resolved list, doing the lookup twice: once for the count and once for the address.
            ' An empty list makes the index -1, the lookup throws, and the result is "".
            lastAddress = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList.Length - 1

            GetIPAddress = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList(lastAddress).ToString

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' 終了を待つ
    ''' </summary>
    ''' <param name="exeName">相対パス指定の場合は、実行可能ファイルの存在するディレクトリをカレント</param>
    ''' <param name="waitTime">[省略可]待つ時間（0以下：無限待ち）</param>
    ''' <returns>1:正常終了 8:時間内に終了しなかった 9:プロセスが見つからず実行できなかった</returns>
    ''' <remarks>Shell関数を実行しプロセスの終了を待つ</remarks>
    Public Shared Function WaitShell(ByVal exeName As String, Optional ByVal waitTime As Integer = -1) As Byte
        Const ErrRunTime As Byte = 9

        Dim retProcessID As Integer
        Dim Ret As Byte

        Try
            ' With Wait set, Shell returns 0 when the program ends within the timeout and the
            ' process ID when it is still running. A waitTime of zero or less uses Shell's
            ' default, which waits without limit. A positive waitTime is in milliseconds.
            If waitTime <= 0 Then
                retProcessID = Shell(exeName, AppWinStyle.NormalFocus, True)
            Else
                retProcessID = Shell(exeName, AppWinStyle.NormalFocus, True, waitTime)
            End If

            ' So 1 means the program finished, and 8 means it was still running when waitTime ran
            ' out.
            If retProcessID = 0 Then
                Ret = 1
            Else
                Ret = 8
            End If

        Catch ex As System.IO.FileNotFoundException
            ' Only a missing program file is mapped to 9. Any other exception from Shell reaches
            ' the caller.
            Ret = ErrRunTime

        End Try

        Return Ret

    End Function


    ''' <summary>
    ''' CSV生成
    ''' </summary>
    ''' <param name="strSource">配列データ</param>
    ''' <param name="strDelimit">[省略可]デリミタ</param>
    ''' <param name="txtDelimitFlg">[省略可(設定なし)]テキストデリミタ編集フラグ</param>
    ''' <returns>1レコード分のCSV形式の文字列</returns>
    ''' <remarks>csv形式データを作成するデリミタでつながる</remarks>
    Public Shared Function String2Csv(ByVal strSource() As String, ByVal strDelimit As String, Optional ByVal txtDelimitFlg As Boolean = True) As String

        Dim intCount As Integer

        Try

            Dim strWork As String
            Dim strTxtDelimit As String

            strWork = ""
            ' Each field is wrapped in double quotes when txtDelimitFlg is True and written as
            ' given otherwise. A blank or whitespace-only delimiter becomes a comma. Example:
            ' {"a", "b"} with "," gives "a","b" with both fields quoted. An empty array gives "",
            ' and a Nothing array makes UBound throw, which also gives "".
            If txtDelimitFlg = True Then
                strTxtDelimit = """"
            Else
                strTxtDelimit = ""
            End If

            If (Trim(strDelimit) = "") Then
                strDelimit = ","
            End If

            For intCount = 0 To UBound(strSource)

                ' The delimiter goes before every field but the first, so none trails the record.
                If (intCount > 0) Then
                    strWork = strWork & strDelimit
                End If

                strWork = strWork & strTxtDelimit & strSource(intCount) & strTxtDelimit

            Next

            String2Csv = strWork

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' CSVデータ分解
    ''' </summary>
    ''' <param name="strSource">１レコードの文字列データ</param>
    ''' <param name="strDelimit">デリミタ</param>
    ''' <param name="strSet">分解後のデータの設定先</param>
    ''' <returns>成否 成功時：True 失敗時：False</returns>
    ''' <remarks>CSVデータを分解する</remarks>
    Public Shared Function Csv2String(ByVal strSource As String, ByVal strDelimit As String, ByRef strSet() As String) As Boolean

        ' These checks sit outside the Try, so a Nothing source or delimiter throws to the caller
        ' instead of returning False.
        If strSource Is Nothing Then
            Throw New ArgumentNullException("strSource")
        End If

        If strDelimit Is Nothing Then
            Throw New ArgumentNullException(",")
        End If
        Try
            ' Each field is cut from the source between intWordStart and the delimiter that ends
            ' it. moji_end is True while the scan is inside a quoted field, where delimiters count
            ' as text. moji_count counts the quotes seen in the current field. Fields are appended
            ' with ReDim Preserve, so strSet ends with one element per field starting at index 0,
            ' replacing whatever size it had.
            Dim intCount As Integer = 0
            Dim intLength As Integer = strSource.Length
            Dim intWordStart As Integer = 0
            Dim ch As Char = Nothing
            Dim moji As String = Nothing
            Dim moji_end As Boolean = False
            Dim moji_count As Integer = 0
            Dim num As Integer = 0

            ' Characters are compared with strDelimit one at a time, so a delimiter longer than
            ' one character never matches.
            If (Trim(strDelimit) = "") Then
                strDelimit = ","
            End If

            While intCount < intLength
                ch = strSource.Chars(intCount)

                ' A delimiter outside quotes ends the field. A field that both starts and ends
                ' with a quote loses those two outer quotes only, so doubled quotes inside stay as
                ' they are.
                If moji_end = False And ch = strDelimit Then
                    moji = strSource.Substring(intWordStart, intCount - intWordStart)
                    If moji.StartsWith("""") AndAlso moji.EndsWith("""") Then
                        moji = moji.Substring(1, moji.Length - 2)
                    End If

                    ReDim Preserve strSet(num)
                    num += 1
                    strSet(num - 1) = moji
                    intWordStart = intCount + 1
                    moji_count = 0
                Else
                    ' The first two quotes of a field open and close it. From the third quote on,
                    ' the next character decides: the delimiter means the field is closed,
                    ' anything else means it is still open. A quote at the very end leaves the
                    ' state as it is. Example: "a,b",c splits into a,b and c.
                    If ch = """"c Then
                        moji_count += 1
                        If moji_count > 2 Then

                            If intCount + 1 < intLength Then
                                ch = strSource.Chars(intCount + 1)
                                If ch = strDelimit Then
                                    moji_end = False
                                Else
                                    moji_end = True
                                End If
                            End If


                        Else
                            moji_end = Not moji_end
                        End If
                    End If
                End If
                intCount += 1
            End While

            ' After the loop ch holds the last character of the source. A trailing delimiter adds
            ' one empty final field. Otherwise the text after the last delimiter becomes the final
            ' field, with outer quotes stripped only when it ends in a quote and at least two
            ' quotes were counted. An empty source gives one empty field.
            Select Case ch
                Case strDelimit
                    ReDim Preserve strSet(num)
                    num += 1
                    strSet(num - 1) = ""
                Case """"c
                    If moji_count >= 2 Then
                        moji = strSource.Substring(intWordStart, intCount - intWordStart)

                        If moji.StartsWith("""") AndAlso moji.EndsWith("""") Then
                            moji = moji.Substring(1, moji.Length - 2)
                        End If

                        ReDim Preserve strSet(num)
                        num += 1
                        strSet(num - 1) = moji
                    Else
                        moji = strSource.Substring(intWordStart, intCount - intWordStart)
                        ReDim Preserve strSet(num)
                        num += 1
                        strSet(num - 1) = moji

                    End If
                Case Else
                    moji = strSource.Substring(intWordStart, intCount - intWordStart)
                    ReDim Preserve strSet(num)
                    num += 1
                    strSet(num - 1) = moji
            End Select
            ' True is returned on every path that finishes the scan. An exception inside the Try
            ' gives False, leaving strSet with the fields added before it.
            Return True
        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 日付書式を編集する
    ''' </summary>
    ''' <param name="dat">更新対象の日付 書式を変更する日付を指定します。 </param>
    ''' <param name="fmt">用いる書式(C#のDateTime構造体のToStringメソッドと同じ書式が用いられます。) </param>
    ''' <returns>編集後の日付</returns>
    ''' <remarks>使用方法：	Util.FormatDate(get_aaa, "yyyy年zM月zd日ggg")
    ''' </remarks>
    Public Shared Function FormatDate(ByVal dat As Date, ByVal fmt As String) As String
        ' The z-prefixed tokens (ze, zM, zd, zH, zh, zm, zs) first become their two-digit forms,
        ' and the loop at the end blanks their leading zero. Example: "yyyy/zM/zd" for day 5 of
        ' month 3 gives the year followed by "/ 3/ 5".
        Dim s As String = Replace(Replace(Replace(fmt, "ze", "ee"), "zM", "MM"), "zd", "dd")
        s = Replace(Replace(Replace(Replace(s, "zH", "HH"), "zh", "hh"), "zm", "mm"), "zs", "ss")
        Dim str As String
        Dim i As Integer
        ' An era token g or a year-in-era token e switches to a ja-JP culture using the Japanese
        ' calendar. Every e becomes y, which under that calendar prints the year within the era.
        If InStr(s, "g") > 0 Or _
           InStr(s, "e") > 0 Then
            s = Replace(s, "e", "y")
            Dim jp As New System.Globalization.CultureInfo("ja-JP", True)
            jp.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar

            ' ggg becomes g, which prints the full era name.
            If InStr(s, "ggg") > 0 Then
                s = Replace(s, "ggg", "g")
                str = dat.ToString(s, jp)
            ElseIf InStr(s, "gg") > 0 Then
                ' gg is replaced by the first character of the date formatted with "g" under the
                ' Japanese culture, and that character goes into the format string as is.
                s = Replace(s, "gg", dat.ToString("g", jp)(0))
                str = dat.ToString(s, jp)
            ElseIf InStr(s, "g") > 0 Then
                ' Each letter A to Z is tried as an abbreviated era name, and the first whose era
                ' number matches the date's era replaces g as an escaped literal. If none matches,
                ' g remains and prints the era name.
                For i = Asc("A") To Asc("Z")
                    If jp.DateTimeFormat.GetEra(Chr(i)) = jp.DateTimeFormat.Calendar.GetEra(dat) Then
                        s = Replace(s, "g", "\" & Chr(i))
                        Exit For
                    End If
                Next
                str = Replace(s, "g", "･")
                str = dat.ToString(s, jp)
            Else
                str = dat.ToString(s, jp)
            End If
        Else
            ' Without era tokens, the current culture and its calendar are used.
            str = dat.ToString(s)
        End If
        ' This copy of fmt, with ggg and gg replaced by two and one placeholder characters, lines
        ' up position by position with the formatted text. Each z-token in it marks the character
        ' in str whose 0 becomes a space. The alignment needs every earlier token to print exactly
        ' as many characters as its text occupies in this copy.
        s = Replace(Replace(fmt, "ggg", "元号"), "gg", "元")
        For i = 1 To Len(str)
            Select Case Mid(s, i, 2)
                Case "ze", "zM", "zd", _
                     "zH", "zh", "zm", "zs"
                    If Mid(str, i, 1) = "0" Then
                        Mid(str, i, 1) = " "
                    End If
            End Select
        Next
        Return str

    End Function

    ''' <summary>
    ''' 処理ログを出力する
    ''' </summary>
    ''' <param name="strFileName">書き出し先ファイル名（フルパス）</param>
    ''' <param name="strValue">書き出し値（１レコード）</param>
    ''' <param name="intSize">[省略可]最大ファイルサイズ（省略＝５０ＫＢ)</param>
    ''' <returns>正常時：空文字 異常時：エラー内容</returns>
    ''' <remarks>書き出し処理を行い。ファイルサイズが超えた場合は拡張子をbakとし書き直します</remarks>
    Public Shared Function WriteLog(ByVal strFileName As String, ByVal strValue As String, Optional ByVal intSize As Integer = 51200) As String

        Dim intFileNo As Integer            'ファイルハンドル
        Dim strChangeFName As String = ""   '変更ファイル名称

        Try

            ' Rotation happens before the write. When the existing file is larger than intSize
            ' bytes and intSize is positive, it is copied to the .bak name, replacing any older
            ' backup, and deleted, so the new record starts a fresh file. Because size is checked
            ' before appending, a file can exceed intSize by one record.
            If Dir(strFileName) <> "" Then
                If FileLen(strFileName) > intSize And intSize > 0 Then
                    ' The backup name is the file name with its extension replaced by "bak", or
                    ' added when it has none: "C:\log\app.log" gives "C:\log\app.bak".
                    strChangeFName = System.IO.Path.ChangeExtension(strFileName, "bak")
                    If Dir(strChangeFName) <> "" Then
                        Kill(strChangeFName)
                    End If
                    FileCopy(strFileName, strChangeFName)
                    Kill(strFileName)
                End If
            End If

            ' FreeFile gives an unused file number. Print adds no line break, so each strValue
            ' must carry its own if records are to sit on separate lines.
            intFileNo = FreeFile()
            FileOpen(intFileNo, strFileName, OpenMode.Append)

            Print(intFileNo, strValue)

            FileClose(intFileNo)

            Return ""

        Catch ex As Exception

            ' Failures come back as text rather than as an exception; "" means success. A file
            ' left open by a failed write is closed first.
            FileClose(intFileNo)
            Return Err.Description

        End Try

    End Function


    ''' <summary>
    ''' EOS形式の数値をASCII形式に変換する
    ''' </summary>
    ''' <param name="CurValue">変換する数値</param>
    ''' <param name="IntDecimal">小数点位置</param>
    ''' <param name="IntDigit">変換後のサイズ</param>
    ''' <returns>変換後の文字列</returns>
    ''' <remarks>EOS形式の数値をASCII形式に変換する</remarks>
    Public Shared Function EOSCvtZONEtoASCII(ByVal CurValue As Decimal, ByVal IntDecimal As Integer, ByVal IntDigit As Integer) As String

        Dim StrSource As String
        Dim StrInts As String
        Dim strRet As String
        Dim StrPlus As String

        Try

            If IsNumeric(CurValue) Then
                ' Formats with 18 integer digits and IntDecimal decimal places, so extra decimals
                ' are rounded by Format, then removes the decimal point. Example: 12.34 with
                ' IntDecimal 2 becomes sixteen zeros followed by "1234".
                StrSource = Format(CurValue, GetStrPlus(18, "0") & "." & GetStrPlus(IntDecimal, "0"))
                If InStr(StrSource, ".") <> 0 Then
                    StrSource = Microsoft.VisualBasic.Left(StrSource, InStr(StrSource, ".") - 1) & Microsoft.VisualBasic.Right(StrSource, Len(StrSource) - InStr(StrSource, "."))
                End If
                ' The sign is carried in the last character. For a negative value the minus sign
                ' is dropped and the last digit 0 to 9 becomes "}" or J to R. For other values it
                ' becomes "{" or A to I.
                If Microsoft.VisualBasic.Left(StrSource, 1) = "-" Then
                    StrInts = Microsoft.VisualBasic.Right(StrSource, Len(StrSource) - 1)
                    Select Case Microsoft.VisualBasic.Right(StrSource, 1)
                        Case "0"
                            Mid(StrInts, Len(StrInts), 1) = "}"
                        Case "1"
                            Mid(StrInts, Len(StrInts), 1) = "J"
                        Case "2"
                            Mid(StrInts, Len(StrInts), 1) = "K"
                        Case "3"
                            Mid(StrInts, Len(StrInts), 1) = "L"
                        Case "4"
                            Mid(StrInts, Len(StrInts), 1) = "M"
                        Case "5"
                            Mid(StrInts, Len(StrInts), 1) = "N"
                        Case "6"
                            Mid(StrInts, Len(StrInts), 1) = "O"
                        Case "7"
                            Mid(StrInts, Len(StrInts), 1) = "P"
                        Case "8"
                            Mid(StrInts, Len(StrInts), 1) = "Q"
                        Case "9"
                            Mid(StrInts, Len(StrInts), 1) = "R"
                    End Select
                Else
                    StrInts = StrSource
                    Select Case Microsoft.VisualBasic.Right(StrSource, 1)
                        Case "0"
                            Mid(StrInts, Len(StrInts), 1) = "{"
                        Case "1"
                            Mid(StrInts, Len(StrInts), 1) = "A"
                        Case "2"
                            Mid(StrInts, Len(StrInts), 1) = "B"
                        Case "3"
                            Mid(StrInts, Len(StrInts), 1) = "C"
                        Case "4"
                            Mid(StrInts, Len(StrInts), 1) = "D"
                        Case "5"
                            Mid(StrInts, Len(StrInts), 1) = "E"
                        Case "6"
                            Mid(StrInts, Len(StrInts), 1) = "F"
                        Case "7"
                            Mid(StrInts, Len(StrInts), 1) = "G"
                        Case "8"
                            Mid(StrInts, Len(StrInts), 1) = "H"
                        Case "9"
                            Mid(StrInts, Len(StrInts), 1) = "I"
                    End Select
                End If
            Else
                Return ""
            End If

            ' The result is exactly IntDigit characters. Longer text keeps its rightmost
            ' characters, dropping high-order digits; shorter text is padded with zeros on the
            ' left. Example: 12.34 with IntDecimal 2 and IntDigit 6 gives "00123D", and -12.34
            ' gives "00123M".
            If Len(StrInts) > IntDigit Then
                strRet = Microsoft.VisualBasic.Right(StrInts, IntDigit)
            Else
                StrPlus = GetStrPlus(IntDigit - Len(StrInts), "0") & StrInts
                strRet = StrPlus
            End If

            Return strRet

        Catch ex As Exception

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' 文字列を月に変換
    ''' </summary>
    ''' <param name="strSource">更新対象の文字列</param>
    ''' <param name="DefYear">
    ''' 0:西暦不必要 <br>
    ''' 1:当年のｘ月<br>
    ''' -1:前年のｘ月</param>
    ''' <param name="DateFlg">[省略可]変換できた場合はTrue／変換できない場合=False</param>
    ''' <returns>変換後の日付</returns>
    ''' <remarks>文字列を月に変換</remarks>
    Public Shared Function String2Month(ByVal strSource As String, Optional ByVal DefYear As Integer = 0, Optional ByRef DateFlg As Boolean = False) As Date

        Dim iCount As Integer
        Dim i As Integer
        Dim SetDate As String = ""

        Try
            ' A blank string returns the fixed fallback date without touching DateFlg. DateFlg is
            ' set only by the IsDate test below, so the early fallbacks leave the caller's value
            ' unchanged.
            If Trim(strSource) = "" Then
                Return CDate("1899/01/01")
            End If

            For i = 1 To Len(strSource)
                If Mid(strSource, i, 1) = "." Then
                    Mid(strSource, i, 1) = "/"
                End If
                If Mid(strSource, i, 1) = "/" Then
                    iCount = iCount + 1
                End If
            Next i

            SetDate = strSource
            ' With exactly one separator the value is read as year and month, and "/01" is
            ' appended. Any other separator count goes to the length cases, where a full
            ' year/month/day string is too long and falls back.
            If iCount = 1 Then
                SetDate = strSource & "/01"
            Else
                ' 1 or 2 characters give a zero-padded month with day 01, and only here does
                ' DeditYear add a year from DefYear. 3 or 4 characters are padded to four digits,
                ' split two and two, and given "/01", leaving IsDate to read the parts. 5 or 6
                ' characters are padded to six digits as year and month. Non-digit text makes CInt
                ' throw, which also gives the fallback.
                Select Case Len(SetDate)
                    Case Is <= 2          '9 or 012 or 1234 or 123456
                        '上位２桁につめなおし  
                        SetDate = Mid$(Format$(CInt(SetDate), "00"), 1, 2)

                        SetDate = SetDate & "/01"

                        SetDate = DeditYear(SetDate, DefYear)

                    Case Is <= 4          'MMdd
                        '上位4桁につめなおし  
                        SetDate = Mid$(Format$(CInt(SetDate), "0000"), 1, 4)

                        SetDate = Mid$(SetDate, 1, 2) & "/" & Mid$(SetDate, 3, 2) & "/01"

                    Case Is <= 6          'yyyyMMdd変換

                        SetDate = Mid$(Format$(CInt(SetDate), "000000"), 1, 6)
                        SetDate = Mid$(SetDate, 1, 4) & "/" & Mid$(SetDate, 5, 2) & "/01"

                    Case Else
                        Return CDate("1899/01/01")
                End Select
            End If

            ' The built string is converted to Date on return, read by the current culture like
            ' the IsDate test.
            If IsDate(SetDate) Then
                DateFlg = True
                Return SetDate
            Else
                DateFlg = False
                Return CDate("1899/01/01")
            End If
        Catch ex As Exception
            Return CDate("1899/01/01")
        End Try
    End Function


    ''' <summary>
    ''' 指定文字を指定数分つなげる
    ''' </summary>
    ''' <param name="intSize">つなげる数</param>
    ''' <param name="strString">つなげる文字</param>
    ''' <returns>つなげた文字列（1未満の場合は空文字）</returns>
    ''' <remarks>指定文字を指定数分つなげる</remarks>
    Private Shared Function GetStrPlus(ByVal intSize As Integer, ByVal strString As String) As String

        Dim i As Integer
        Dim strRet As String = ""

        Try
            ' Repeats strString intSize times, returning "" for a size below 1. It builds the zero
            ' runs for the format and the left padding in EOSCvtZONEtoASCII.
            GetStrPlus = ""
            If intSize < 1 Then
                Exit Function
            End If

            For i = 1 To intSize
                strRet = strRet & strString
            Next

            GetStrPlus = strRet

        Catch ex As Exception

            Return ""

        End Try

    End Function


#End Region

#Region "日付変換サブルーチン"

    ''' <summary>
    ''' 数値を日付データに変換
    ''' </summary>
    ''' <param name="numSource">更新対象の数値</param>
    ''' <returns>書式により変換された日付データ（変換できないときは日付型での最小値（1899/01/01））</returns>
    ''' <remarks>数値を日付データに変換</remarks>
    Public Shared Function Number2Date(ByVal numSource As Integer) As Date

        Dim strRet As String = ""
        Dim l As Integer

        Try

            ' A minus sign counts toward the digit length. Up to 4 digits are zero-padded to MMdd
            ' in the current year, so 704 gives month 07, day 04. Up to 6 digits are padded and
            ' split into three two-digit parts for CDate to read. Up to 8 digits are read as
            ' yyyyMMdd. Longer numbers, or parts CDate cannot read, give the fixed fallback date.
            If Not Microsoft.VisualBasic.Trim(numSource.ToString) = "" Then
                strRet = numSource
                l = Microsoft.VisualBasic.Len(strRet)
                Select Case l
                    Case Is <= 4
                        '変換サンプル yyyy/m/d
                        '変換元 numSource = 7 、1234など

                        strRet = Format(numSource, "0000")
                        strRet = Microsoft.VisualBasic.Left(strRet, 4)
                        strRet = Format(Microsoft.VisualBasic.Now, "yyyy") & "/" & Mid(strRet, 1, 2) & "/" & Mid(strRet, 3, 2)
                        Return CDate(strRet)

                    Case Is <= 6
                        '変換サンプル yyyy/m/d
                        '変換元 numSource = 7 、1234など

                        strRet = Format(numSource, "000000")
                        strRet = Microsoft.VisualBasic.Left(strRet, 6)
                        strRet = Mid(strRet, 1, 2) & "/" & Mid(strRet, 3, 2) & "/" & Mid(strRet, 5, 2)
                        Return CDate(strRet)

                    Case Is <= 8
                        '変換サンプル yyyy/m/d
                        '変換元 numSource = 2018第01月02日 20180102 

                        strRet = Format(numSource, "00000000")
                        strRet = Microsoft.VisualBasic.Left(strRet, 8)
                        strRet = Mid(strRet, 1, 4) & "/" & Mid(strRet, 5, 2) & "/" & Mid(strRet, 7, 2)
                        Return CDate(strRet)

                    Case Else
                        Return CDate("1899/01/01")
                End Select
            Else
                Return CDate("1899/01/01")
            End If

        Catch ex As Exception

            Return CDate("1899/01/01")

        End Try


    End Function


    ''' <summary>
    ''' 文字列を日付に変換
    ''' </summary>
    ''' <param name="strSource">更新対象の文字列</param>
    ''' <param name="DefYear">
    ''' 0:西暦不必要 <br>
    ''' 1:来年のｘ/xx</br><br>
    ''' -1:前年のｘ/xx</br>
    ''' </param>
    ''' <param name="DateFlg">[省略可]変換できた場合はTrue／変換できない場合=False</param>
    ''' <returns>変換後の日付</returns>
    ''' <remarks>文字列を日付に変換
    ''' 西暦 1~4：yyyy/M/d（0101～1231、201909～20191231 9tttvvyyyyMMdd（※））
    '''       1~2：d      （01～31）</remarks>
    Public Shared Function String2Date(ByVal strSource As String, Optional ByVal DefYear As Integer = 0, Optional ByRef DateFlg As Boolean = False) As Date

        Dim iCount As Integer = 0
        Dim i As Integer
        Dim SetDate As String = ""

        Try

            ' Blank input returns the fallback. As in String2Month, DateFlg is set only by the
            ' IsDate test, so other fallbacks leave it unchanged.
            If Not Microsoft.VisualBasic.Trim(strSource) = "" Then

                For i = 1 To Microsoft.VisualBasic.Len(strSource)
                    If Microsoft.VisualBasic.Mid(strSource, i, 1) = "." Then
                        Mid(strSource, i, 1) = "/"
                    End If
                    If Microsoft.VisualBasic.Mid(strSource, i, 1) = "/" Then
                        iCount = iCount + 1
                    End If
                Next i

                SetDate = strSource

                ' Periods have become slashes. One separator means month/day, with DeditYear
                ' putting a year in front. Two separators pass through as given. Zero or three or
                ' more are handled by length.
                If iCount = 1 Then          '4/xxの場合、西暦をつける
                    SetDate = DeditYear(SetDate, DefYear)

                ElseIf iCount <> 2 Then
                    ' 1 or 2 characters are a day in the current month, with the year from
                    ' DeditYear. 3 or 4 characters are MMdd, also with the year from DeditYear, so
                    ' "0315" with DefYear 0 gets the current year. 5 or 6 characters split into
                    ' three two-digit parts for CDate. Exactly 8 is yyyyMMdd; a length of 7 or
                    ' more than 8 returns the fallback. Non-digit text makes CInt throw and falls
                    ' back.
                    Select Case Microsoft.VisualBasic.Len(SetDate)
                        Case Is <= 2          '9 or 012 or 1234 or 123456
                            '上位２桁につめなおし  
                            SetDate = Microsoft.VisualBasic.Mid$(Microsoft.VisualBasic.Format$(CInt(SetDate), "00"), 1, 2)

                            SetDate = Format(Microsoft.VisualBasic.Now, "MM") & "/" & Microsoft.VisualBasic.Mid$(SetDate, 1, 2)

                            SetDate = DeditYear(SetDate, DefYear)

                        Case Is <= 4          'MMdd
                            '上位4桁につめなおし  
                            SetDate = Microsoft.VisualBasic.Mid$(Microsoft.VisualBasic.Format$(CInt(SetDate), "0000"), 1, 4)

                            SetDate = Microsoft.VisualBasic.Mid$(SetDate, 1, 2) & "/" & Microsoft.VisualBasic.Mid$(SetDate, 3, 2)
                            SetDate = DeditYear(SetDate, DefYear)

                        Case Is <= 6          'yyyyMMdd変換
                            SetDate = Microsoft.VisualBasic.Mid$(Microsoft.VisualBasic.Format$(CInt(SetDate), "000000"), 1, 6)
                            SetDate = Microsoft.VisualBasic.Mid$(SetDate, 1, 2) & "/" & Microsoft.VisualBasic.Mid$(SetDate, 3, 2) & "/" & Microsoft.VisualBasic.Mid$(SetDate, 5, 2)


                        Case Is = 8          'yyyyMMdd変換
                            SetDate = Microsoft.VisualBasic.Mid$(Microsoft.VisualBasic.Format$(CInt(SetDate), "00000000"), 1, 8)
                            SetDate = Microsoft.VisualBasic.Mid$(SetDate, 1, 4) & "/" & Microsoft.VisualBasic.Mid$(SetDate, 5, 2) & "/" & Microsoft.VisualBasic.Mid$(SetDate, 7, 2)

                        Case Else
                            Return CDate("1899/01/01")
                    End Select
                End If

                If IsDate(SetDate) Then
                    DateFlg = True
                    Return SetDate
                Else
                    DateFlg = False
                    Return CDate("1899/01/01")
                End If
            Else
                Return CDate("1899/01/01")
            End If


        Catch ex As Exception

            Return CDate("1899/01/01")

        End Try
    End Function

    ''' <summary>
    ''' 年付加
    ''' </summary>
    ''' <param name="strDate">文字列（ｘ/xxなど）</param>
    ''' <param name="intYear">0：現在年付加 1:明年（現在より何月）付加 -1：昨年（現在より何月）付加</param>
    ''' <returns>日付変換後の値(yyyy/MM/dd)</returns>
    ''' <remarks>
    ''' 例　2019/10/01にに対しての戻り値
    '''     12/01に対して　-1をセット　戻り値　2018/12/01（年月は重複してるが敢えて年を-1加減）
    '''     
    ''' </remarks>
    Private Shared Function DeditYear(ByVal strDate As String, ByVal intYear As Integer) As String

        ' Prefixes month/day text with a year. 0 uses the current year. 1 uses the current year
        ' when the given month is this month or later, otherwise next year. -1 uses the current
        ' year when the given month is this month or earlier, otherwise last year. Example: in
        ' month 3, "11/15" gets this year with 1 and last year with -1. Any other intYear returns
        ' "", and text CDate cannot read falls back to the current year.
        Dim UseDate As Date = Date.Now

        Try
            DeditYear = ""

            Select Case intYear
                Case 0
                    DeditYear = Format(Now, "yyyy/") & strDate
                Case 1
                    If Month(Now) <= Month(CDate(strDate)) Then
                        DeditYear = Format(Now, "yyyy/") & strDate
                    Else
                        DeditYear = Format(UseDate.AddYears(1), "yyyy/") & strDate
                    End If
                Case -1
                    If Month(Now) >= Month(CDate(strDate)) Then
                        DeditYear = Format(Now, "yyyy/") & strDate
                    Else
                        DeditYear = Format(UseDate.AddYears(-1), "yyyy/") & strDate
                    End If
            End Select

        Catch ex As Exception

            DeditYear = Format(Now, "yyyy/") & strDate

        End Try

    End Function

    ''' <summary>
    ''' 数値を文字列に変換
    ''' </summary>
    ''' <param name="numSource">更新対象の数値</param>
    ''' <returns>変換後の文字列</returns>
    ''' <remarks>数値を文字列に変換</remarks>
    Public Shared Function Number2String(ByVal numSource As Integer) As String

        Try

            ' Returns the number's decimal text through implicit conversion, so 42 gives "42".
            If Not IsDBNull(numSource) Then
                Return numSource
            Else
                Return ""
            End If

        Catch ex As Exception

            Return " "

        End Try

    End Function

    ''' <summary>
    ''' 文字列を数値型に変換
    ''' </summary>
    ''' <param name="strSource">更新対象の文字列</param>
    ''' <returns>数値に変換可能な場合はその値（一部変換可能な文字列の場合、先頭から数字として認識できる位置まで）<br>
    ''' 数値に変換できない場合は0</br></returns>
    ''' <remarks>文字列を数値型に変換</remarks>
    Public Shared Function String2Double(ByVal strSource As String) As Double

        Try
            ' Only strings IsNumeric accepts are converted. Any other string, including partly
            ' numeric text such as "12abc", gives 0, and so does a failed conversion.
            If IsNumeric(strSource) Then
                Return CDbl(strSource)
            Else
                Return 0
            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Converts text to Decimal behind the same IsNumeric gate as String2Double. It gives 0 for
    ''' rejected text, or when CDec fails, for example on a value too large for Decimal.
    ''' </summary>
    Public Shared Function String2Decimal(ByVal strSource As String) As Decimal

        Try
            If IsNumeric(strSource) Then
                Return CDec(strSource)
            Else
                Return 0

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Converts text to Integer behind the same gate. CInt rounds fractions to the nearest even
    ''' integer, so "2.5" gives 2 and "3.5" gives 4. Out-of-range values throw and give 0.
    ''' </summary>
    Public Shared Function String2Int(ByVal strSource As String) As Integer

        Try
            If IsNumeric(strSource) Then
                Return CInt(strSource)
            Else
                Return 0

            End If

        Catch ex As Exception

            Return 0

        End Try

    End Function


#End Region
    ''' <summary>
    ''' Returns the user name, followed by a period and the domain name when the domain name is not
    ''' empty. Any exception gives "".
    ''' </summary>
    Public Shared Function GetLoginName() As String

        Dim strLoginName As String

        Try
            strLoginName = Environment.UserName
            If Len(Environment.UserDomainName) <> 0 Then
                strLoginName = Environment.UserName + "." + Environment.UserDomainName
            End If

            Return strLoginName

        Catch ex As Exception
            Return ""
        End Try

    End Function


End Class
