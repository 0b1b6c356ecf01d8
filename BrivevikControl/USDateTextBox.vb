' Provides a Windows Forms text box that accepts only a year-month-day date and works in one of
' two modes chosen by Masked. In unmasked mode the user types digits, '/' or '.' separators and
' era letters freely, and on leaving the box the text is converted through Util.String2Date and
' rewritten in DisplayFormat. In masked mode the box always holds a fixed-width template such as
' "____/__/__", and keystrokes, Delete, Backspace and paste overwrite single positions instead of
' inserting. me_InitText, me_DisplayFormat and the MinDate/MaxDate strings are shared by every
' input path, and any rejected value falls back to me_InitText. Which formats DisplayFormat
' accepts depends on the current Masked value, so the order in which the two are set changes the
' result.
Imports Brivevik.Common

''' <summary>
''' 日付フィールド拡張TextBox
''' </summary>
''' <remarks>
''' 1.年月日の日付を入力するための機能に限定したTextBox
''' 2.気にしないで短い年入力をすると世紀を補完して適切と思われる年に変換
''' 3.区切り文字は'/.'が使用可能
''' </remarks>
<Serializable()>
<System.ComponentModel.ToolboxItem(True)>
Public Class USDateTextBox
    Inherits USTextBox

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        MyBase.MaxLength = 10
        Me.TextAlign = HorizontalAlignment.Center
        Me.CharacterCasing = CharacterCasing.Upper
    End Sub

    ''' <summary>
    ''' 補完する年を決定するためのメンバー変数
    ''' </summary>
    ''' <remarks>
    ''' Masked=Falseで編集時の既定値を決定します
    ''' </remarks>
    Private me_DefYear As Integer = 0
    ''' <summary>
    ''' 補完する年を決定するためのプロパティ
    ''' </summary>
    ''' <returns>0:現在年の日付とする　1:現在月以上なら現在年、以下なら翌年　-1:現在月以上なら現在年、以下なら前年</returns>
    ''' <remarks>Masked=Falseで編集時の既定値を決定します</remarks>
    <System.ComponentModel.Description("Masked=Falseで年を省略入力した場合に補う年の判断を設定します。(0:常に現在年 1:現在月以上は現在年、以外は翌年 -1:現在月以下は現在年、以外は前年)")>
    <System.ComponentModel.Category("Custum")>
    Public Property DefYear() As Integer
        Get
            Return me_DefYear
        End Get
        Set(ByVal Value As Integer)
            ' Only -1, 0 and 1 are accepted; any other value throws and the stored value is kept.
            If Value >= -1 And Value <= 1 Then
                me_DefYear = Value
            Else
                Throw New System.ArgumentException("0,1,-1以外の値が設定されています")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 編集時の書式(FormatDateの書式と同じ)
    ''' </summary>
    Private me_DisplayFormat As String = "yyyy/MM/dd"
    ''' <summary>
    ''' 編集時の表示形式を指定します
    ''' </summary>
    ''' <value>表示形式(Util.FormatDateの書式を参照してください)</value>
    <System.ComponentModel.Category("Custum")>
    <System.ComponentModel.Description("編集表示時に使用する書式を設定します。")>
    Public Property DisplayFormat() As String
        Get
            Return me_DisplayFormat
        End Get
        Set(ByVal Value As String)
            If CheckDisplayFormat(Value) Then
                me_DisplayFormat = Value
                ' MaxLength follows the format length, so "yy/MM/dd" limits input to 8 characters.
                MyBase.MaxLength = Len(Value)
                If me_Masked Then
                    ' Builds the blank template by turning every y, M and d into an underscore,
                    ' e.g. "yyyy.MM.dd" becomes "____.__.__".
                    me_InitText = me_DisplayFormat.Replace("y", "_").Replace("M", "_").Replace("d", "_")
                Else
                    me_InitText = ""
                End If
            Else
                Throw New ArgumentException("日付編集書式として正しくありません")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 編集時に記号や年号がマスク入力されるかどうか(旧形式との互換)
    ''' </summary>
    ''' <remarks>
    ''' 1.初期設定ではFalseです(日付以外は入力されないチェックなし)
    ''' 2.Trueの場合DisplayFormatで書式が設定されていない場合でも'yyyy/MM/dd'として動作します
    ''' </remarks>
    Private me_Masked As Boolean = False
    ''' <summary>
    ''' 編集時に記号や年号がマスク入力されるかどうかを返す(Getのみ)
    ''' </summary>
    ''' <value>True:マスク入力　False:非マスク入力</value>
    ''' <remarks>
    ''' 1.初期設定ではFalseです(日付以外は入力されないチェックなし)
    ''' 2.Trueの場合DisplayFormatで書式が設定されていない場合でも'yyyy/MM/dd'として動作します
    ''' </remarks>
    <System.ComponentModel.Category("Custum")>
    <System.ComponentModel.Description("固定編集形式で入力するかどうかを設定します。")>
    Public Property Masked() As Boolean
        Get
            Return me_Masked
        End Get
        Set(ByVal value As Boolean)
            me_Masked = value
            If me_Masked Then
                ' The current format is checked against the masked-only list; anything else falls
                ' back to "yyyy/MM/dd" with MaxLength 10.
                If Not CheckDisplayFormat(me_DisplayFormat) Then
                    me_DisplayFormat = "yyyy/MM/dd"
                    MyBase.MaxLength = 10
                End If
                me_InitText = me_DisplayFormat.Replace("y", "_").Replace("M", "_").Replace("d", "_")
            Else
                me_InitText = ""
            End If
            ' Any existing text is discarded and the box shows the new blank template, or becomes
            ' empty when unmasked.
            MyBase.Text = me_InitText
        End Set
    End Property

    ''' <summary>
    ''' 入力を許可する日付の最大値
    ''' </summary>
    Private me_MaxDate As String = ""
    ''' <summary>
    ''' 入力を許可する日付の最大値を返す
    ''' </summary>
    ''' <value>入力を許可する日付の最大値</value>
    <System.ComponentModel.Description("入力可能な最大値をyyyy/MM/ddで設定します。")>
    <System.ComponentModel.Category("Custum")>
    Public Property MaxDate() As String
        Get
            Return me_MaxDate
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                me_MaxDate = Value
            ElseIf IsDate(Value) Then
                ' Limits are kept as "yyyy/MM/dd" strings, so ordinal string comparison matches
                ' date order, e.g. "2023/09/30" < "2023/10/01". An empty MinDate sorts below every
                ' date and never triggers the error.
                If me_MinDate > CDate(Value).ToString("yyyy/MM/dd") Then
                    Throw New System.ArgumentException("MinDateより小さな日付が設定されています")
                Else
                    me_MaxDate = CDate(Value).ToString("yyyy/MM/dd")
                End If
            Else
                Throw New System.ArgumentException("設定された値が日付として有効ではありません")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 入力を許可する日付の最小値
    ''' </summary>
    Private me_MinDate As String = ""
    ''' <summary>
    ''' 入力を許可する日付の最小値を返す
    ''' </summary>
    ''' <value>入力を許可する日付の最小値</value>
    <System.ComponentModel.Category("Custum")>
    <System.ComponentModel.Description("入力可能な最小値をyyyy/MM/ddで設定します。")>
    Public Property MinDate() As String
        Get
            Return me_MinDate
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                me_MinDate = Value
            ElseIf IsDate(Value) Then
                ' An empty MaxDate means no upper limit, so the comparison is skipped.
                If me_MaxDate <> "" And me_MaxDate < CDate(Value).ToString("yyyy/MM/dd") Then
                    Throw New System.ArgumentException("MaxDateより大きな日付が設定されています")
                Else
                    me_MinDate = CDate(Value).ToString("yyyy/MM/dd")
                End If
            Else
                Throw New System.ArgumentException("設定された値が日付として有効ではありません")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 設定されていない時の表示文字列
    ''' </summary>
    Private me_InitText As String = ""

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' Text that is not a date, or falls outside MinDate/MaxDate, is silently replaced by
            ' the blank template or empty string rather than raising an error.
            If Not IsDate(Value) Then
                MyBase.Text = me_InitText
            ElseIf me_MinDate > CDate(Value).ToString("yyyy/MM/dd") Then
                MyBase.Text = me_InitText
            ElseIf me_MaxDate <> "" And me_MaxDate < CDate(Value).ToString("yyyy/MM/dd") Then
                MyBase.Text = me_InitText
            Else
                If me_Masked Then
                    ' Only masked mode reformats an assigned date; unmasked mode stores the string
                    ' exactly as given.
                    MyBase.Text = Util.FormatDate(CDate(Value), me_DisplayFormat)
                Else
                    MyBase.Text = Value
                End If
            End If
        End Set
    End Property

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ' Delete in masked mode blanks each selected character except separators, keeping the
        ' length fixed so template positions stay aligned. Mid is 1-based, so for "2024/01/15"
        ' with SelectionStart 5 and SelectionLength 2 the loop covers characters 6 to 7, giving
        ' "2024/__/15". With no selection nothing changes, but the key is still consumed.
        If me_Masked And e.KeyCode = Keys.Delete And Not Me.ReadOnly Then
            Dim str As String = MyBase.Text
            Dim pos As Integer = Me.SelectionStart
            For i As Integer = pos + 1 To pos + MyBase.SelectionLength
                If Mid(str, i, 1) <> "/" And Mid(str, i, 1) <> "." Then Mid$(str, i, 1) = "_"
            Next
            MyBase.Text = str
            Me.SelectionStart = pos
            MyBase.SelectionLength = 0
            Me.Modified = True
            e.Handled = True
        End If

        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' フォーカス喪失時の処理
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        ' A read-only box only runs the base leave handling; its text is not reformatted.
        If Me.ReadOnly Then
            MyBase.OnLeave(e)
            Return
        End If
        Dim mdy As Boolean
        ' The assignments below would otherwise alter Modified; restoring it keeps the flag tied
        ' to the user's own edits.
        Dim flgModified As Boolean = Me.Modified

        mdy = False
        ' mdy comes back True only when the text converted to a date; me_DefYear is passed along
        ' for completing a shortened year.
        Dim d As DateTime = Util.String2Date(MyBase.Text, me_DefYear, mdy)
        If Not mdy Then
            ' Text that does not parse is left as it stands; the fallback text used when a later
            ' value is rejected stays the initial text.
        ElseIf me_MinDate > d.ToString("yyyy/MM/dd") Then
            MyBase.Text = me_InitText
        ElseIf me_MaxDate <> "" And me_MaxDate < d.ToString("yyyy/MM/dd") Then
            MyBase.Text = me_InitText
        Else
            MyBase.Text = Util.FormatDate(d, me_DisplayFormat)
        End If
        Me.Modified = flgModified

        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case (m.Msg())
            ' WM_CHAR is turned into an OnChar call before the base class sees it, so setting
            ' Handled stops the character from being inserted.
            Case &H102 'WM_CHAR
                Dim kp As KeyPressEventArgs = New KeyPressEventArgs(ChrW(m.WParam.ToInt32()))
                Me.OnChar(kp)
                If kp.Handled Then Return
            Case &H302 'WM_PASTE
                ' OnPaste returning False swallows the paste message; only True lets the default
                ' paste run.
                If Not Me.OnPaste(New EventArgs) Then Return
        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' OnChar(WM_CHARメッセージ)イベントの処理
    ''' </summary>
    Protected Overridable Sub OnChar(e As KeyPressEventArgs)
        If Me.ReadOnly Then Return
        ' Backspace (&H8) in masked mode blanks the selection, or otherwise the single character
        ' left of the caret, and moves the caret one place left. A separator there is left intact,
        ' but the caret still steps over it.
        If me_Masked And Asc(e.KeyChar) = &H8 Then
            Dim str As String = MyBase.Text
            Dim pos As Integer = Me.SelectionStart
            If MyBase.SelectionLength > 0 Then
                For i As Integer = pos + 1 To pos + MyBase.SelectionLength
                    If Mid(str, i, 1) <> "/" And Mid(str, i, 1) <> "." Then Mid$(str, i, 1) = "_"
                Next
                MyBase.Text = str
                Me.SelectionStart = pos
                MyBase.SelectionLength = 0
                Me.Modified = True
            ElseIf pos > 0 Then
                If Mid(str, pos, 1) <> "/" And Mid(str, pos, 1) <> "." Then Mid$(str, pos, 1) = "_"
                MyBase.Text = str
                Me.SelectionStart = pos - 1
                Me.Modified = True
            End If

            e.Handled = True
        ElseIf Char.IsControl(e.KeyChar) Then
            'do nothing
        ElseIf e.KeyChar = "/" Or e.KeyChar = "." Then
            If me_Masked Then e.Handled = True
        ElseIf UCase(e.KeyChar) >= "A" And UCase(e.KeyChar) <= "Z" And Not me_Masked Then
            Dim culture As Globalization.CultureInfo = New Globalization.CultureInfo("ja-JP", True)
            culture.DateTimeFormat.Calendar = New Globalization.JapaneseCalendar
            If culture.DateTimeFormat.GetEra(UCase(e.KeyChar)) < 0 Then
                e.Handled = True
            End If
        ElseIf e.KeyChar < "0" Or e.KeyChar > "9" Then
            e.Handled = True
        ElseIf me_Masked Then
            ' A digit in masked mode overwrites the position after the caret. Any selection is
            ' blanked first, just as Delete does.
            Dim str As String = MyBase.Text
            Dim pos As Integer

            If MyBase.SelectionLength > 0 Then
                For i As Integer = Me.SelectionStart + 1 To Me.SelectionStart + MyBase.SelectionLength
                    If Mid(str, i, 1) <> "/" And Mid(str, i, 1) <> "." Then Mid$(str, i, 1) = "_"
                Next
                MyBase.SelectionLength = 0
            End If

            pos = Me.SelectionStart + 1
            ' A separator at the target position is skipped once. For "2024/__/__" with the caret
            ' at 4, typing 0 lands at position 6, giving "2024/0___" shape "2024/0_/__", and the
            ' caret moves to 6, just past the digit.
            If Mid(str, pos, 1) = "/" Or Mid(str, pos, 1) = "." Then pos = pos + 1
            ' At the end of the template nothing is written, but the key is still consumed.
            If pos <= Len(str) Then Mid$(str, pos, 1) = e.KeyChar

            MyBase.Text = str
            Me.SelectionStart = pos
            Me.Modified = True
            e.Handled = True
        End If
    End Sub

    Protected Overridable Function OnPaste(e As EventArgs) As Boolean
        If Me.ReadOnly Then Return False
        Dim str As String = ""

        Try
            ' Any clipboard failure, including missing text data, cancels the paste.
            str = Clipboard.GetDataObject().GetData(DataFormats.Text).ToString()
        Catch ex As Exception
            Return False
        End Try
        If str = "" Then Return False

        If me_Masked Then
            ' A masked paste is accepted only when the whole template is selected or the box still
            ' shows the blank template.
            If MyBase.SelectionLength < Len(me_DisplayFormat) And MyBase.Text <> me_InitText Then Return False
            Dim chk As Boolean = False
            Dim d As DateTime = Util.String2Date(str, me_DefYear, chk)
            If Not chk Then Return False

            Dim dspdate As String = Util.FormatDate(d, me_DisplayFormat)
            ' Pasting a date equal to what is already shown does nothing. The masked branch ends
            ' without a Return, so the function yields False and the default paste never runs
            ' after the text has been written directly.
            If dspdate = MyBase.Text Then Return False
            MyBase.Text = dspdate
            MyBase.SelectionLength = 0
            Me.SelectionStart = Len(me_DisplayFormat)
            Me.Modified = True
        Else
            ' An unmasked paste is let through only if every character is a digit, '/' or '.', so
            ' era letters cannot be pasted.
            For i As Integer = 1 To Len(str)
                If InStr("0123456789/.", Mid(str, i, 1)) = 0 Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' 指定した書式が正しいかを調査する
    ''' </summary>
    ''' <param name="dspFmt">調査する書式フォーマット</param>
    ''' <returns>True:正しい false:不正</returns>
    Private Function CheckDisplayFormat(ByRef dspFmt As String) As Boolean
        ' Masked mode allows only these four fixed-width formats, so each template character maps
        ' to exactly one digit or separator.
        If me_Masked Then
            If dspFmt = "yyyy/MM/dd" _
                Or dspFmt = "yy/MM/dd" _
                Or dspFmt = "yyyy.MM.dd" _
                Or dspFmt = "yy.MM.dd" Then
                Return True
            Else
                Return False
            End If
        End If

        ' A format must contain a year part ("y" or "e"), a month part "M" and a day part "d".
        If InStr(dspFmt, "y") = 0 And InStr(dspFmt, "e") = 0 Then Return False
        If InStr(dspFmt, "M") = 0 Then Return False
        If InStr(dspFmt, "d") = 0 Then Return False

        'トライテストで確認
        Dim s As String
        Try
            ' Round-trip test: 2001/02/03 has a different year, month and day, so a format that
            ' drops or swaps a field does not convert back to the same string. Any exception from
            ' formatting or parsing counts as invalid.
            s = Util.FormatDate(CDate("2001/02/03"), dspFmt)
            s = Util.String2Date(s).ToString("yyyy/MM/dd")
            If s = "2001/02/03" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
