' Provides a WinForms text box for entering a year and month, with range limits, an optional
' fixed-width mask and a display format. Keystrokes and pastes are intercepted in WndProc and sent
' to OnChar and OnPaste, which overwrite characters in place when Masked is on. OnLeave parses the
' text with Util.String2Month, checks it against MinMonth and MaxMonth, and reformats it. Any
' rejected value falls back to me_InitText. Bounds are stored as zero-padded "yyyy/MM" strings, so
' ordinary string comparison orders them by month, and an empty string means no bound.
Imports Brivevik.Common

<System.Serializable()> _
<System.ComponentModel.ToolboxItem(True)> _
Public Class USMonthTextBox
    Inherits USTextBox

    Private me_DefYear As Integer = 0
    Private me_DisplayFormat As String = "yyyy/MM"
    Private me_Masked As Boolean = False
    Private me_MaxMonth As String = ""
    ''' <summary>
    ''' Empty means no lower bound: "" is never greater than a formatted month, so the range checks
    ''' below need no empty test for it.
    ''' </summary>
    Private me_MinMonth As String = ""
    ''' <summary>
    ''' Text shown when the value is empty or rejected: the display format with every y and M turned
    ''' into "_" when masked, otherwise "".
    ''' </summary>
    Private me_InitText As String = ""

    Public Sub New()
        MyBase.New()
        Me.ImeMode = Windows.Forms.ImeMode.Off
        ' Matches the length of the default "yyyy/MM" format; DisplayFormat and Masked keep
        ' MaxLength equal to the format's length.
        MyBase.MaxLength = 7
        Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CharacterCasing = Windows.Forms.CharacterCasing.Upper
    End Sub

    <System.ComponentModel.Description("Masked=Falseで年を省略入力した場合に補う年の判断を設定します。(0:常に現在年 1:現在月以上は現在年、以外は翌年 -1:現在月以下は現在年、以外は前年)")> _
    <System.ComponentModel.Category("Custum")> _
    Public Property DefYear() As Integer
        Get
            Return me_DefYear
        End Get
        Set(ByVal value As Integer)
            ' Only -1, 0 and 1 are accepted; the value is passed through to Util.String2Month when
            ' the year is left out.
            If value >= -1 And value <= 1 Then
                me_DefYear = value
            Else
                Throw New ArgumentException("0,1,-1以外の値が設定されています")
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custum")> _
    <System.ComponentModel.Description("編集表示時に使用する書式を設定します。")> _
    Public Property DisplayFormat() As String
        Get
            Return me_DisplayFormat
        End Get
        Set(ByVal value As String)
            If CheckDisplayFormat(value) Then
                me_DisplayFormat = value
                ' For example, "yy.MM" gives MaxLength 5 and, when masked, the blank text "__.__".
                MyBase.MaxLength = Len(value)
                If me_Masked Then
                    me_InitText = me_DisplayFormat.Replace("y", "_").Replace("M", "_")
                Else
                    me_InitText = ""
                End If
            Else
                Throw New ArgumentException("年月編集書式として正しくありません")
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custum")> _
    <System.ComponentModel.Description("固定編集形式で入力するかどうかを設定します。")> _
    Public Property Masked() As Boolean
        Get
            Return me_Masked
        End Get
        Set(ByVal value As Boolean)
            ' The flag is set before the format check so that CheckDisplayFormat applies the
            ' masked rules, which allow only the four fixed formats.
            me_Masked = value
            If me_Masked Then
                If Not CheckDisplayFormat(me_DisplayFormat) Then
                    me_DisplayFormat = "yyyy/MM"
                    MyBase.MaxLength = 7
                End If
                me_InitText = me_DisplayFormat.Replace("y", "_").Replace("M", "_")
            Else
                me_InitText = ""
            End If
            ' Changing the mode clears the current value to the blank text.
            MyBase.Text = me_InitText
        End Set
    End Property

    <System.ComponentModel.Description("入力可能な最大値をyyyy/MMで設定します。")> _
    <System.ComponentModel.Category("Custum")> _
    Public Property MaxMonth() As String
        Get
            Return me_MaxMonth
        End Get
        Set(ByVal value As String)
            If value = "" Then
                me_MaxMonth = value
            ElseIf IsDate(value & "/1") Then
                ' A day is appended so that IsDate and CDate accept a year/month; storing the
                ' result as "yyyy/MM" pads the month to two digits and keeps comparisons lexical.
                If me_MinMonth > CDate(value & "/1").ToString("yyyy/MM") Then
                    Throw New ArgumentException("MinMonthより小さな年月が設定されています")
                End If
                me_MaxMonth = CDate(value & "/1").ToString("yyyy/MM")
            Else
                Throw New ArgumentException("設定された値が年月として有効ではありません")
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custum")> _
    <System.ComponentModel.Description("入力可能な最小値をyyyy/MMで設定します。")> _
    Public Property MinMonth() As String
        Get
            Return me_MinMonth
        End Get
        Set(ByVal value As String)
            If value = "" Then
                me_MinMonth = value
            ElseIf IsDate(value & "/1") Then
                ' Unlike MinMonth, an empty MaxMonth compares below every month, so the bound is
                ' applied only when it is non-empty.
                If me_MaxMonth <> "" And me_MaxMonth < CDate(value & "/1").ToString("yyyy/MM") Then
                    Throw New ArgumentException("MaxMonthより大きな年月が設定されています")
                End If
                me_MinMonth = CDate(value & "/1").ToString("yyyy/MM")
            Else
                Throw New ArgumentException("設定された値が年月として有効ではありません")
            End If
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' A value that is not a valid month or falls outside MinMonth..MaxMonth is replaced by
            ' the blank text rather than rejected with an exception.
            If Not IsDate(value & "/01") Then
                MyBase.Text = Me.me_InitText
                Return
            End If
            If me_MinMonth > CDate(value & "/01").ToString("yyyy/MM") Then
                MyBase.Text = Me.me_InitText
                Return
            End If
            If me_MaxMonth <> "" And me_MaxMonth < CDate(value & "/01").ToString("yyyy/MM") Then
                MyBase.Text = Me.me_InitText
                Return
            End If

            If me_Masked Then
                ' Writing MyBase.Text goes to the base implementation and skips this override's
                ' checks.
                MyBase.Text = Util.FormatDate(CDate(value & "/01"), me_DisplayFormat)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If me_Masked And e.KeyCode = Keys.Delete And Not Me.ReadOnly Then
            Dim s As String = MyBase.Text
            Dim i As Integer
            Dim pos As Integer = Me.SelectionStart
            ' SelectionStart is 0-based and Mid is 1-based, so pos+1..pos+SelectionLength covers
            ' exactly the selected characters; separators stay in place so the mask keeps its
            ' shape.
            For i = pos + 1 To pos + MyBase.SelectionLength
                If Mid(s, i, 1) <> "/" And Mid(s, i, 1) <> "." Then
                    Mid(s, i, 1) = "_"
                End If
            Next
            MyBase.Text = s
            Me.SelectionStart = pos
            MyBase.SelectionLength = 0
            Me.Modified = True
            ' The key is consumed even when nothing is selected, so Delete never shifts characters
            ' left in masked mode.
            e.Handled = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        If Me.ReadOnly Then
            MyBase.OnLeave(e)
            Return
        End If
        ' Modified is saved and restored because reassigning the text here would otherwise change
        ' it, and reformatting is not a user edit.
        Dim bModified As Boolean = Me.Modified
        Dim bErr As Boolean = False
        Dim dt As Date = Util.String2Month(MyBase.Text, Me.me_DefYear, bErr)
        ' The code treats bErr = True from Util.String2Month as a usable month; any other outcome
        ' restores the blank text.
        If Not bErr Then
            MyBase.Text = Me.me_InitText
        ElseIf Me.me_MinMonth > dt.ToString("yyyy/MM") Then
            MyBase.Text = Me.me_InitText
        ElseIf Me.me_MaxMonth <> "" And me_MaxMonth < dt.ToString("yyyy/MM") Then
            MyBase.Text = Me.me_InitText
        Else
            MyBase.Text = Util.FormatDate(dt, Me.me_DisplayFormat)
        End If
        Me.Modified = bModified
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_CHAR As Integer = &H102
        Const WM_PASTE As Integer = &H302

        Dim e As KeyPressEventArgs
        Select Case m.Msg
            Case WM_CHAR
                ' A character marked Handled by OnChar is never passed to the base window
                ' procedure, so it never reaches the text.
                e = New KeyPressEventArgs(ChrW(m.WParam.ToInt32()))
                OnChar(e)
                If e.Handled Then
                    Return
                End If
            Case WM_PASTE
                ' OnPaste returns True only when the default paste should go ahead; otherwise the
                ' message is dropped.
                If Not OnPaste(New EventArgs) Then
                    Return
                End If
        End Select
        MyBase.WndProc(m)
    End Sub

    Protected Overridable Sub OnChar(ByVal e As KeyPressEventArgs)
        If Me.ReadOnly Then Return
        ' In masked mode Backspace blanks characters instead of deleting them, so every character
        ' keeps its position.
        If me_Masked And Asc(e.KeyChar) = 8 Then '8:BackSpace
            Dim s As String = MyBase.Text
            Dim i As Integer
            Dim pos As Integer
            pos = Me.SelectionStart
            If MyBase.SelectionLength > 0 Then
                For i = pos + 1 To pos + MyBase.SelectionLength
                    If Mid(s, i, 1) <> "/" And Mid(s, i, 1) <> "." Then
                        Mid(s, i, 1) = "_"
                    End If
                Next
                MyBase.Text = s
                Me.SelectionStart = pos
                MyBase.SelectionLength = 0
                Me.Modified = True
            ElseIf pos > 0 Then
                If Mid(s, pos, 1) <> "/" And Mid(s, pos, 1) <> "." Then
                    Mid(s, pos, 1) = "_"
                End If
                MyBase.Text = s
                Me.SelectionStart = pos - 1
                Me.Modified = True
            End If
            e.Handled = True
            Return
        ElseIf Char.IsControl(e.KeyChar) Then
            Return
        End If
        If e.KeyChar = "/" Or e.KeyChar = "." Then
            ' Separators are fixed in the mask, so typing them is blocked there; unmasked input
            ' lets them through.
            If me_Masked Then e.Handled = True
        ElseIf UCase(e.KeyChar) >= "A" And UCase(e.KeyChar) <= "Z" And Not me_Masked Then
            Dim culture As New System.Globalization.CultureInfo("ja-JP", True)
            culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
            ' A letter is allowed only if the Japanese calendar recognizes it as an era name
            ' (GetEra returns -1 otherwise), so era-based input can be typed when unmasked.
            If culture.DateTimeFormat.GetEra(UCase(e.KeyChar)) < 0 Then
                e.Handled = True
            End If
        Else
            If e.KeyChar < "0" Or e.KeyChar > "9" Then
                e.Handled = True
            ElseIf me_Masked Then
                Dim s As String = MyBase.Text
                Dim pos As Integer
                Dim i As Integer
                If MyBase.SelectionLength > 0 Then
                    For i = Me.SelectionStart + 1 To Me.SelectionStart + MyBase.SelectionLength
                        If Mid(s, i, 1) <> "/" And Mid(s, i, 1) <> "." Then
                            Mid(s, i, 1) = "_"
                        End If
                    Next
                    MyBase.SelectionLength = 0
                End If
                ' Overwrite mode: pos is the 1-based index of the character after the caret, moved
                ' past a separator. For example, in "____/__" with the caret at 4, typing "1"
                ' gives pos 5, which is "/", so it becomes 6; character 6 is set and the caret
                ' lands at 6.
                pos = Me.SelectionStart + 1
                If Mid(s, pos, 1) = "/" Or Mid(s, pos, 1) = "." Then pos = pos + 1
                ' At the end of the text the digit is dropped, but the key is still consumed.
                If pos <= Len(s) Then
                    Mid(s, pos, 1) = e.KeyChar
                End If
                MyBase.Text = s
                Me.SelectionStart = pos
                Me.Modified = True
                e.Handled = True
            End If
        End If
    End Sub

    Protected Overridable Function OnPaste(ByVal e As System.EventArgs) As Boolean
        If Me.ReadOnly Then Return False
        Dim str As String = ""
        Try
            str = Clipboard.GetDataObject().GetData(DataFormats.Text).ToString()
        Catch ex As Exception
            Return False
        End Try

        If str = "" Then Return False
        If me_Masked Then
            ' A masked paste replaces the whole value, so it is refused unless the entire format
            ' length is selected or the box still shows the blank text.
            If MyBase.SelectionLength < Len(me_DisplayFormat) And MyBase.Text <> me_InitText Then Return False
            Dim bErr As Boolean = False
            Dim dt As Date = Util.String2Month(str, me_DefYear, bErr)
            If Not bErr Then Return False
            Dim s As String = Util.FormatDate(dt, me_DisplayFormat)
            ' The masked branch writes the text itself and ends by returning the default False, so
            ' the base paste never runs.
            If s = MyBase.Text Then Return False
            MyBase.Text = s
            MyBase.SelectionLength = 0
            Me.SelectionStart = Len(me_DisplayFormat)
            Me.Modified = True
        Else
            Dim i As Integer
            For i = 1 To Len(str)
                ' Unmasked pastes go to the base control only if every character is a digit, "/"
                ' or "."; letters are refused even though typed era letters are accepted.
                If InStr("0123456789/.", Mid(str, i, 1)) = 0 Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    Private Function CheckDisplayFormat(ByVal dspFmt As String) As Boolean
        If me_Masked Then
            ' The mask relies on fixed character positions, so only these four layouts, each with
            ' a single separator, are allowed.
            If dspFmt = "yyyy/MM" Or dspFmt = "yy/MM" Or dspFmt = "yyyy.MM" Or dspFmt = "yy.MM" Then
                Return True
            Else
                Return False
            End If
        End If
        If InStr(dspFmt, "y") = 0 And InStr(dspFmt, "e") = 0 Then Return False
        If InStr(dspFmt, "M") = 0 Then Return False

        Try
            ' Unmasked formats are checked by a round trip: a known date is formatted and parsed
            ' back, and the format is accepted only if the same year and month come out.
            Dim s As String = Util.String2Month(Util.FormatDate(CDate("2001/02/03"), dspFmt), 0, False).ToString("yyyy/MM")
            If s = "2001/02" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
