' Keeps a Decimal value in step with a text box's text, limited to the MinValue..MaxValue range
' and shown with a number of decimal places taken from those bounds. Typed characters and pastes
' reach WndProc, which passes WM_CHAR to OnChar and WM_PASTE to OnPaste so that input unable to
' form an in-range number is dropped before the base control sees it. On leaving, OnLeave parses
' the text, clears anything invalid and reformats the rest through EditNumber. Changing
' DisplayFormat or either bound reruns SetFormatPoint, which widens the format to the places the
' bounds need.
Imports Brivevik.Common

''' <summary>
''' 数字入力用TextBoxクラス
''' </summary>
<Serializable(), System.ComponentModel.ToolboxItem(True)>
Public Class USNumberTextBox

	Inherits USTextBox

	Private me_DisplayFormat As String = ""
	''' <summary>
	''' The defaults allow 0 to 999999999, so a '-' is refused until MinValue goes below zero.
	''' </summary>
	Private me_MaxValue As Decimal = 999999999
	Private me_MinusForeColor As Boolean = False
	Private me_MinValue As Decimal = 0
	Private me_Value As Decimal = 0

	Public Sub New()

		MyBase.New()

		ImeMode = System.Windows.Forms.ImeMode.Off
		TextAlign = System.Windows.Forms.HorizontalAlignment.Right

	End Sub


	''' <summary>
	''' 編集表示時に使用する書式を設定します。
	''' </summary>
	<System.ComponentModel.Category("Custum"),
	System.ComponentModel.Description("編集表示時に使用する書式を設定します。")>
	Public Property DisplayFormat() As String
		Get
			Return me_DisplayFormat
		End Get
		Set(ByVal value As String)
			' The format is checked against the current bounds and stored widened, so it can
			' differ from what was assigned: "#,##0.0" with MaxValue 99.99 is stored as
			' "#,##0.00".
			If (CheckDisplayFormat(value)) Then
				me_DisplayFormat = SetFormatPoint(value)
			Else
				Throw New ArgumentException("数値編集書式として正しくありません")
			End If
		End Set
	End Property

	''' <summary>
	''' 入力可能な最大値を設定します。
	''' </summary>
	''' <remarks>
	''' DisplayFormatの設定が既存の場合、桁数を満たすことを保証しないため編集時にDisplayFormatを流用すると設定誤りになる場合がある。
	''' </remarks>
	<System.ComponentModel.Category("Custum"),
	System.ComponentModel.Description("入力可能な最大値を設定します。")>
	Public Property MaxValue() As Decimal
		Get
			Return me_MaxValue
		End Get
		Set(ByVal value As Decimal)

			If (value >= me_MinValue) Then
				me_MaxValue = value
				' The decimal places SetFormatPoint adds depend on both bounds, so the format is
				' rebuilt after each change; it only ever appends places, never removes them.
				me_DisplayFormat = SetFormatPoint(me_DisplayFormat)
			Else
				Throw New ArgumentException("MinValueより小さい値が設定されています")
			End If

		End Set
	End Property

	''' <summary>
	''' 値がマイナスの時に文字色を赤にするかどうかを設定します
	''' </summary>
	<System.ComponentModel.Category("Custum"),
	System.ComponentModel.Description("値がマイナスの時に文字色を赤にするかどうかを設定します")>
	Public Property MinusForeColor() As Boolean
		Get
			Return me_MinusForeColor
		End Get
		Set(ByVal value As Boolean)
			me_MinusForeColor = value
		End Set
	End Property

	''' <summary>
	''' 入力可能な最小値を設定します。
	''' </summary>
	''' <remarks>
	''' DisplayFormatの設定が既存の場合、桁数を満たすことを保証しないため編集時にDisplayFormatを流用すると設定誤りになる場合がある。
	''' </remarks>
	<System.ComponentModel.Category("Custum"),
	System.ComponentModel.Description("入力可能な最小値を設定します。")>
	Public Property MinValue() As Decimal
		Get
			Return me_MinValue
		End Get
		Set(ByVal value As Decimal)

			If (value <= me_MaxValue) Then
				me_MinValue = value
				me_DisplayFormat = SetFormatPoint(me_DisplayFormat)
			Else
				Throw New ArgumentException("MaxValueより大きな値が設定されています")
			End If

		End Set
	End Property

	''' <summary>
	''' Textに対応する数値内容を設定・取得します。
	''' </summary>
	''' <remarks>
	''' Valueプロパティの方がTextプロパティよりも上位のプロパティ。
	''' </remarks>
	<System.ComponentModel.Category("Custum"),
	System.ComponentModel.Description("Textに対応する数値内容を設定・取得します。")>
	Public Property Value() As Object
		Get
			Return me_Value
		End Get
		Set(ByVal value As Object)

			If IsNumeric(value) Then
				' An in-range number is formatted and then read back from the text, so the stored
				' value carries the display rounding: with whole-number bounds, 12.6 shows and is
				' stored as 13. If the formatted text is not numeric, Value becomes 0 while the
				' text stays.
				If (CDec(value) >= me_MinValue And CDec(value) <= me_MaxValue) Then
					MyBase.Text = EditNumber(CDec(value))
					If IsNumeric(MyBase.Text) Then
						me_Value = CDec(MyBase.Text)
					Else
						me_Value = 0
					End If
				Else
					MyBase.Text = ""
					me_Value = 0
				End If
			Else
				MyBase.Text = ""
				me_Value = 0
			End If

		End Set
	End Property

	''' <summary>
	''' 入力内容を設定・取得します。
	''' </summary>
	Public Overrides Property Text() As String
		Get
			Return MyBase.Text
		End Get
		Set(ByVal value As String)

			' Unlike Value, in-range text is kept exactly as given, without EditNumber formatting,
			' until OnLeave reformats it.
			If Not (IsNumeric(value)) Then
				MyBase.Text = ""
				me_Value = 0
			ElseIf CDec(value) < me_MinValue Or CDec(value) > me_MaxValue Then
				MyBase.Text = ""
				me_Value = 0
			Else
				MyBase.Text = value
				me_Value = CDec(value)
			End If

		End Set
	End Property

	''' <summary>
	''' テキストボックスからフォーカスが離れたときの処理
	''' </summary>
	''' <param name="e">イベント データを格納しているオブジェクト。</param>
	Protected Overrides Sub OnLeave(ByVal e As EventArgs)

		If MyBase.ReadOnly Then
			MyBase.OnLeave(e)
			Return
		End If
		' Saved because assigning Text below resets Modified, which would hide whether the user
		' edited the box.
		Dim beforeModified As Boolean = MyBase.Modified

		If (Not IsNumeric(MyBase.Text)) Then
			MyBase.Text = ""
			me_Value = 0
		Else
			me_Value = CDec(MyBase.Text)
			If (me_Value < me_MinValue) Or (me_Value > me_MaxValue) Then
				MyBase.Text = ""
				me_Value = 0
			Else
				' This turns entries OnChar allowed into their final form: 5 typed with MaxValue
				' 9.99 becomes "5.00".
				MyBase.Text = EditNumber(me_Value)
			End If
		End If

		'Text変更前のModifiedを復元
		MyBase.Modified = beforeModified
		'基本処理
		MyBase.OnLeave(e)

		'値がマイナスでプロパティがTrueの場合、文字色をセット
		If Me.me_MinusForeColor AndAlso Me.me_Value < 0 Then
			MyBase.ForeColor = Color.Red
		End If

	End Sub

	''' <summary>
	''' Windowsメッセージを処理します。
	''' </summary>
	''' <param name="m">処理するメッセージを表す <see cref="System.Windows.Forms.Message"></see> オブジェクト。</param>
	Protected Overrides Sub WndProc(ByRef m As Message)

		Const WM_CHAR As Integer = &H102
		Const WM_PASTE As Integer = &H302

		Select Case m.Msg
			Case WM_CHAR
				Dim e As New KeyPressEventArgs(ChrW(m.WParam.ToInt32()))
				OnChar(e)
				' Returning before MyBase.WndProc drops the message, so the rejected character is
				' never inserted.
				If e.Handled = True Then
					Return
				End If
			Case WM_PASTE
				' OnPaste returns True to let the base control paste; False drops the message.
				If OnPaste(New EventArgs) = False Then
					Return
				End If
		End Select

		MyBase.WndProc(m)

	End Sub

	''' <summary>
	''' 文字列キーから入力された文字を解析します
	''' </summary>
	Protected Overridable Sub OnChar(ByVal e As KeyPressEventArgs)

		If MyBase.ReadOnly Then
			Return
		End If

		If Char.IsControl(e.KeyChar) Then
			Return
		End If

		' Only digits, '-' and '.' pass; '-' needs a negative MinValue and '.' needs a bound with
		' a fractional part.
		If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "-" And e.KeyChar <> "." Then
			e.Handled = True
		ElseIf e.KeyChar = "-" And me_MinValue >= 0 Then
			e.Handled = True
		ElseIf e.KeyChar = "." And me_MaxValue = Fix(me_MaxValue) And me_MinValue = Fix(me_MinValue) Then
			e.Handled = True
		Else

			' Builds the text as it would read once the key replaces the selection: for "123" with
			' "2" selected, typing "5" gives "153".
			Dim strNext As String = Mid(MyBase.Text, 1, Me.SelectionStart) _
																& e.KeyChar
			If Len(MyBase.Text) > Me.SelectionStart Then
				strNext = strNext _
									& Mid(MyBase.Text, Me.SelectionStart + MyBase.SelectionLength + 1)
			End If

			If strNext = "-" Or strNext = "." Or strNext = "-." Then
				'入力途中のため許可する

			ElseIf Not IsNumeric(strNext) Then
				e.Handled = True
			ElseIf (CDec(strNext) < me_MinValue And CDec(strNext) < 0) Or CDec(strNext) > me_MaxValue Then
				' A value from 0 up may still grow into range as more digits are typed, so only
				' a negative value below the minimum is refused here; OnLeave clears the rest.
				e.Handled = True
			End If

		End If

	End Sub

	''' <summary>
	''' Returns whether the paste may go ahead. Unlike typing, the whole resulting text must already
	''' be an in-range number, so a paste cannot leave a partial entry such as "-".
	''' </summary>
	Protected Overridable Function OnPaste(ByVal e As EventArgs) As Boolean

		If MyBase.ReadOnly Then
			Return False
		End If

		Dim strPaste As String = ""
		Try
			strPaste = Clipboard.GetDataObject.GetData(DataFormats.Text).ToString()
		Catch ex As Exception
			Return False
		End Try

		If strPaste = "" Then
			Return False
		End If

		Dim strNext = ""

		' Same splice as OnChar: for "100" with "00" selected, pasting "5" gives "15".
		If Me.SelectionStart > 0 Then
			strNext = Mid(MyBase.Text, 1, Me.SelectionStart)
		End If
		strNext = strNext & strPaste
		If Me.SelectionStart + MyBase.SelectionLength < Len(MyBase.Text) Then
			strNext = strNext _
								& Mid(MyBase.Text, Me.SelectionStart + MyBase.SelectionLength + 1)
		End If

		If Not IsNumeric(strNext) Then
			Return False
		End If
		If CDec(strNext) < me_MinValue Or CDec(strNext) > me_MaxValue Then
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' DisplayFormatが編集形式に使用可能かを判定します。
	''' </summary>
	Private Function CheckDisplayFormat(ByVal dspFmt As String) As Boolean

		If dspFmt = "" Then
			Return True
		End If
		If InStr(dspFmt, ";") > 0 AndAlso Mid(dspFmt, InStr(dspFmt, ";")) <> ";;#" Then
			Return False
		End If

		Dim strFmt As String = SetFormatPoint(dspFmt)

		Try
			' Each bound is formatted with the widened format and parsed back through
			' Util.String2Decimal; a mismatch or exception rejects the format. "0" with MaxValue
			' 99.5 is first widened to "0.0", so the comparison sees 99.5.
			If Util.String2Decimal(me_MaxValue.ToString(strFmt)) <> me_MaxValue Then
				Return False
			End If
			If Util.String2Decimal(me_MinValue.ToString(strFmt)) <> me_MinValue Then
				Return False
			End If
		Catch ex As Exception
			Return False
		End Try

		Return True

	End Function

	''' <summary>
	''' 必要な少数点以下表示を取り込みます
	''' </summary>
	Private Function SetFormatPoint(ByVal dspFmt As String) As String

		If dspFmt = "" Then
			Return ""
		End If

		Dim strFmt As String = dspFmt

		'負数対応記号を削除（後ほど付与）
		If InStr(strFmt, ";") > 0 Then
			strFmt = Mid(strFmt, 1, InStr(strFmt, ";") - 1)
		End If

		Dim intLenP As Integer = 0
		' The places needed are the longer fractional part of the two bounds as Decimal.ToString
		' writes them, so trailing zeros count: MaxValue 10.50 gives 2.
		If me_MaxValue <> Fix(me_MaxValue) Then
			Dim strMax As String = me_MaxValue.ToString
			intLenP = Len(Mid(strMax, InStr(strMax, ".") + 1))
		End If
		If me_MinValue <> Fix(me_MinValue) Then
			Dim strMin As String = me_MinValue.ToString
			strMin = Mid(strMin, InStr(strMin, ".") + 1)
			If Len(strMin) > intLenP Then
				intLenP = Len(strMin)
			End If
		End If

		If intLenP > 0 Then
			If InStr(strFmt, ".") = 0 Then
				strFmt = strFmt & "." & StrDup(intLenP, "0")
			Else
				intLenP = intLenP - Len(Mid(strFmt, InStr(strFmt, ".") + 1))
				If intLenP > 0 Then
					strFmt = strFmt & StrDup(intLenP, "0")
				End If
			End If
		End If

		If InStr(dspFmt, ";") > 0 Then
			strFmt = strFmt & ";;#"
		End If

		Return strFmt

	End Function

	''' <summary>
	''' 数値を表示用の文字列に編集します
	''' </summary>
	''' <remarks>
	''' 数値設定の桁数には入力フォーマットも含められるため、まず定型を優先する。
	''' </remarks>
	Private Function EditNumber(ByVal value As Decimal) As String

		If me_DisplayFormat <> "" Then
			Return value.ToString(me_DisplayFormat)
		End If

		Dim intLenP As Integer = 0
		If me_MaxValue <> Fix(me_MaxValue) Then
			Dim strMax As String = me_MaxValue.ToString
			strMax = Mid(strMax, InStr(strMax, ".") + 1)
			intLenP = Len(strMax)
		End If
		If me_MinValue <> Fix(me_MinValue) Then
			Dim strMin As String = me_MinValue.ToString
			strMin = Mid(strMin, InStr(strMin, ".") + 1)
			If Len(strMin) > intLenP Then
				intLenP = Len(strMin)
			End If
		End If

		' Whole-number bounds round to an integer; otherwise places follow the bounds, so MaxValue
		' 999.99 and MinValue 0.5 give "0.00" and 12.3 shows as "12.30".
		If intLenP = 0 Then
			Return value.ToString("0")
		Else
			Return value.ToString("0." & StrDup(intLenP, "0"))
		End If

	End Function

End Class
