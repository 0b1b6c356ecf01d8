' Restricts a TextBox to a configurable set of character classes and to a length cap that can be
' counted in bytes. Every entry path runs through CheckChar: typed keys via WndProc and OnChar,
' pasted text via OnPaste, assigned text via the Text setter, and a final re-filter in OnLeave.
' CheckChar can also rewrite the character it is given (case or width), and callers keep the
' rewritten form. AllowFormat is normalized when set and also drives the IME mode of the base
' control.
Imports System.ComponentModel

Imports Brivevik.Common

<Serializable(), ToolboxItem(True)> _
Public Class USStringTextBox
    Inherits USTextBox

#Region " プライベートメンバー "

    ''' <summary>
    ''' Normalized by the AllowFormat setter to unique letters from A, a, 9, X, J and @; empty means
    ''' no format limit.
    ''' </summary>
    Private me_AllowFormat As String = ""
    Private me_AllowSpace As Boolean = True
    Private me_LengthAsByte As Boolean = False
    Private me_MaxLength As Int32 = 0

#End Region

#Region " コンストラクタ "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " プロパティ "

    <Category("Custum"), Description("編集表示時に使用する書式を設定します。[A:英大文字 a:英小文字 9:数字 X:半角文字 J:全角文字 @:記号]（省略時は無制限）")> _
    Public Property AllowFormat() As String
        Get
            Return me_AllowFormat
        End Get
        Set(ByVal Value As String)
            ' Keeps only recognized format letters, each once, in first-seen order; for example
            ' "AAJx9" becomes "AJ9".
            Dim i As Integer
            Dim str As String = ""
            For i = 1 To Len(Value)
                If InStr(str, Mid(Value, i, 1)) = 0 Then
                    If Mid(Value, i, 1) = "A" Then str = str & "A"
                    If Mid(Value, i, 1) = "a" Then str = str & "a"
                    If Mid(Value, i, 1) = "9" Then str = str & "9"
                    If Mid(Value, i, 1) = "X" Then str = str & "X"
                    If Mid(Value, i, 1) = "J" Then str = str & "J"
                    If Mid(Value, i, 1) = "@" Then str = str & "@"
                End If
            Next
            me_AllowFormat = str

            ' A format of only J turns the IME on in Hiragana, and any other non-empty format
            ' without J turns it off. An empty format, or J mixed with other letters, leaves the
            ' IME alone.
            If me_AllowFormat = "J" Then
                MyBase.ImeMode = Windows.Forms.ImeMode.Hiragana
            ElseIf me_AllowFormat <> "" And InStr(me_AllowFormat, "J") = 0 Then
                MyBase.ImeMode = Windows.Forms.ImeMode.Off
            Else
                MyBase.ImeMode = Windows.Forms.ImeMode.NoControl
            End If

        End Set
    End Property

    <Category("Custum"), Description("スペースキーの入力を許すかどうかを設定します。")> _
    Public Property AllowSpace() As Boolean
        Get
            Return me_AllowSpace
        End Get
        Set(ByVal Value As Boolean)
            me_AllowSpace = Value
        End Set
    End Property

    <Category("Custum"), Description("MaxLengthをバイト数として扱うかどうかを設定します。")> _
    Public Property LengthAsByte() As Boolean
        Get
            Return me_LengthAsByte
        End Get
        Set(ByVal Value As Boolean)
            me_LengthAsByte = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' Assigned text is filtered as on leave. Because CheckChar takes the character ByRef,
            ' the converted character is what gets stored, so with AllowFormat "A" assigning "ab1"
            ' stores "AB".
            Dim i As Integer
            Dim str As String = ""
            For i = 1 To Len(Value)

                Dim aChar As Char = Mid(Value, i, 1)
                If CheckChar(aChar) Then
                    str = str & (aChar)
                End If
            Next
            ' The cap uses the base MaxLength, cut through Util.SJISMidB when LengthAsByte is set
            ' and by character count otherwise; zero means no cap.
            If MyBase.MaxLength > 0 Then
                If me_LengthAsByte Then
                    str = Util.SJISMidB(str, 1, MyBase.MaxLength)
                Else
                    str = Mid(str, 1, MyBase.MaxLength)
                End If
            End If

            MyBase.Text = str
        End Set
    End Property

#End Region

#Region " イベント処理 "

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        If Me.ReadOnly Then
            MyBase.OnLeave(e)
            Return
        End If

        Dim str As String
        Dim i As Integer
        ' Assigning MyBase.Text resets the Modified flag, so it is saved here and restored after
        ' the re-filter.
        Dim swModified As Boolean = Me.Modified
        Dim txt As String = MyBase.Text
        str = ""
        ' Re-filters the whole text on leave to catch input that did not pass through OnChar or
        ' OnPaste, then applies the same length cap as the Text setter.
        For i = 1 To Len(txt)
            Dim aChar As Char = Mid(txt, i, 1)
            If CheckChar(aChar) Then
                str = str & (aChar)
            End If
        Next
        If MyBase.MaxLength > 0 Then
            If me_LengthAsByte Then
                str = Util.SJISMidB(str, 1, MyBase.MaxLength)
            Else
                str = Mid(str, 1, MyBase.MaxLength)
            End If
        End If

        MyBase.Text = str
        Me.Modified = swModified

        MyBase.OnLeave(e)

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_CHAR As Int32 = &H102 '半角・全角文字

        Const WM_PASTE As Int32 = &H302

        Select Case m.Msg
            Case WM_CHAR
                ' If OnChar sets Handled, the message never reaches the base control. Otherwise
                ' KeyChar, which CheckChar may have rewritten through its ByRef parameter,
                ' replaces the character in the message, so with AllowFormat "A" typing b inserts
                ' B.
                Dim kpe As New System.Windows.Forms.KeyPressEventArgs(ChrW(m.WParam.ToInt32))
                OnChar(kpe)
                If kpe.Handled Then Exit Sub
                m.WParam = CType(AscW(kpe.KeyChar), System.IntPtr)

            Case WM_PASTE
                ' Paste is handled entirely by OnPaste and never forwarded, so the base control's
                ' own paste does not run.
                OnPaste(New System.EventArgs)
                Return

        End Select

        MyBase.WndProc(m)

    End Sub

    Protected Overridable Overloads Sub OnChar(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Me.ReadOnly Then
            Return
        End If

        ' Control keys such as Backspace pass unchecked so editing keys keep working.
        If Char.IsControl(e.KeyChar) Then
            Return
        End If

        If Me.CheckChar(e.KeyChar) = False Then
            e.Handled = True
        Else
            ' Only the byte limit is checked here; with LengthAsByte off, the character limit is
            ' left to the base TextBox MaxLength.
            If (Me.me_LengthAsByte And MyBase.MaxLength > 0) Then
                Dim cnt As Integer

                ' Counts the bytes the text would have after the key, minus the bytes of any
                ' selection the key replaces.
                cnt = Util.SJISLenB(MyBase.Text & e.KeyChar)

                If MyBase.SelectionLength > 0 Then
                    cnt -= Util.SJISLenB(Mid(MyBase.Text, Me.SelectionStart + 1, MyBase.SelectionLength))
                End If

                If cnt > MyBase.MaxLength Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Protected Overridable Sub OnPaste(ByVal e As System.EventArgs)
        If Me.ReadOnly Then
            Return
        End If

        Dim i As Integer
        Dim fstr As String
        Dim rstr As String = ""
        Try
            ' A clipboard without text, or a failed read, ends the paste with no change.
            rstr = Clipboard.GetDataObject.GetData(DataFormats.Text).ToString
        Catch ex As Exception
            Return
        End Try
        If rstr = "" Then Return

        ' fstr starts as the text before the selection, and restLen measures the text after it,
        ' which the paste keeps, in the same units as MaxLength.
        fstr = ""
        If Me.SelectionStart > 0 Then
            fstr = Mid(MyBase.Text, 1, Me.SelectionStart)
        End If

        Dim restLen As Integer
        If Me.me_LengthAsByte Then
            restLen = Util.SJISLenB(Mid(MyBase.Text, Me.SelectionStart + MyBase.SelectionLength + 1))
        Else
            restLen = Len(Mid(MyBase.Text, Me.SelectionStart + MyBase.SelectionLength + 1))
        End If

        ' Rejected characters are skipped, but the first allowed character that would overflow
        ' ends the paste. For example, with MaxLength 5, text "abc", the caret after a and no
        ' format, pasting "XYZ" leaves room for 3 characters, keeps "aXY" and yields "aXYbc" with
        ' the caret at 3.
        For i = 1 To Len(rstr)
            Dim aChar As Char = Mid(rstr, i, 1)

            If CheckChar(aChar) Then
                If MyBase.MaxLength > 0 Then
                    If Me.me_LengthAsByte Then
                        If Util.SJISLenB(fstr & (aChar)) > MyBase.MaxLength - restLen Then
                            Exit For
                        End If
                    Else
                        If Len(fstr & (aChar)) > MyBase.MaxLength - restLen Then
                            Exit For
                        End If
                    End If

                End If
                fstr = fstr & (aChar)
            End If
        Next

        ' restLen is reused to hold the caret position just after the pasted part.
        restLen = Len(fstr)
        If Len(MyBase.Text) > Me.SelectionStart Then
            fstr = fstr & Mid(MyBase.Text, Me.SelectionStart + MyBase.SelectionLength + 1)
        End If

        If fstr = MyBase.Text Then Return

        MyBase.Text = fstr
        Me.SelectionStart = restLen
        Me.Modified = True
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Ctrl+Enter in a multiline box inserts a CRLF over the selection when two more units fit
        ' under MaxLength, measured on the whole text without subtracting the selection. The key
        ' is consumed either way, so nothing happens when there is no room.
        If Me.Multiline AndAlso keyData = (Keys.Control Or Keys.Enter) Then
            If Me.MaxLength = 0 Or _
                (LengthAsByte AndAlso Util.SJISLenB(Text) + 2 <= Me.MaxLength) Or _
                (Not LengthAsByte AndAlso Len(Text) + 2 <= Me.MaxLength) Then

                Dim selStr As Integer
                Dim selLen As Integer

                selStr = MyBase.SelectionStart
                selLen = MyBase.SelectionLength
                ' Assigning Text goes through the overridden setter, so the new text is filtered
                ' and capped again; the caret is then placed after the two inserted characters.
                Text = Mid(Text, 1, selStr) & vbCrLf & Mid(Text, selStr + selLen + 1)
                MyBase.SelectionStart = selStr + 2
                MyBase.SelectionLength = 0
                MyBase.ScrollToCaret()
                Me.Modified = True
            End If
            Return True

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Returns whether a character is allowed and may rewrite it through the ByRef parameter. The
    ''' whitespace, control-character and empty-format rules come first, then width conversion, then
    ''' exactly one class rule.
    ''' </summary>
    Private Function CheckChar(ByRef aChar As Char) As Boolean
        If Char.IsWhiteSpace(aChar) Then
            ' スペース
            If Me.me_AllowSpace = False Then Return False
        End If

        If Char.IsControl(aChar) Then
            If MyBase.Multiline And (aChar = vbCr Or aChar = vbLf) Then
                Return True
            End If
            Return False
        End If

        If Me.me_AllowFormat = "" Then
            Return True
        End If

        ' With a J-only format, every printable character is widened before classification.
        ' Without J, a character with a negative Asc value is converted to katakana and narrowed,
        ' and is replaced only if that yields a single character, so it can then be judged under
        ' the half-width rules.
        If Me.me_AllowFormat = "J" And Asc(aChar) >= 32 Then
            aChar = StrConv(aChar, vbWide)

        ElseIf InStr(Me.me_AllowFormat, "J") = 0 And Asc(aChar) < 0 Then
            Dim jpnStr As String = StrConv(aChar, vbKatakana)
            jpnStr = StrConv(jpnStr, vbNarrow)
            If Len(jpnStr) = 1 Then aChar = jpnStr
        End If

        ' A letter is accepted if its own case is allowed, converted to the other case if only
        ' that case is allowed, or else accepted only under X. For example, with format "a" Q
        ' becomes q, and with format "9" Q is rejected.
        If aChar >= "A" And aChar <= "Z" Then
            '半角文字の場合、書式による制限
            If InStr(Me.me_AllowFormat, "A") = 0 Then
                If InStr(Me.me_AllowFormat, "a") > 0 Then
                    aChar = LCase(aChar)
                Else
                    If InStr(Me.me_AllowFormat, "X") = 0 Then
                        Return False
                    End If
                End If
            End If

        ElseIf aChar >= "a" And aChar <= "z" Then
            '半角文字の場合、書式による制限
            If InStr(Me.me_AllowFormat, "a") = 0 Then
                If InStr(Me.me_AllowFormat, "A") > 0 Then
                    aChar = UCase(aChar)
                Else
                    If InStr(Me.me_AllowFormat, "X") = 0 Then
                        Return False
                    End If
                End If
            End If

        ElseIf aChar >= "0" And aChar <= "9" Then
            '数字の場合、書式による制限
            If InStr(Me.me_AllowFormat, "9") = 0 And InStr(Me.me_AllowFormat, "X") = 0 Then
                ' Digits are accepted only when the format has 9 or X, and the listed ASCII
                ' symbols only with @ or X.
                Return False
            End If

        ElseIf InStr("!""#$%&'()*+,-./:;<=>?@`[\]^_{|}~", aChar) > 0 Then
            '記号の場合、書式による制限
            If InStr(Me.me_AllowFormat, "@") = 0 And InStr(Me.me_AllowFormat, "X") = 0 Then
                Return False
            End If

        ElseIf Asc(aChar) < 0 Then
            '全角文字の場合、書式による制限
            If InStr(Me.me_AllowFormat, "J") = 0 Then
                ' Characters with a negative Asc value that remain after the conversion above need
                ' J, and any other printable character needs X.
                Return False
            End If

        ElseIf Asc(aChar) >= 32 Then
            '半角位の場合、書式による制限
            If InStr(Me.me_AllowFormat, "X") = 0 Then
                Return False
            End If

        End If

        Return True
    End Function

#End Region

End Class
