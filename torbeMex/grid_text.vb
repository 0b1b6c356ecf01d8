' Builds DataGridView text columns from a spec string and enforces that spec while cells are
' edited. AddGridCol reads the spec's first character (D date, M month, N, \ or S\ numeric, other
' letters text) and its number, then sets width, alignment, display format and a column Tag.
' GridTextCell makes each cell edit through GridTextEditingControl, whose OnEnter copies that Tag
' onto itself and sets IME mode and casing from it. CheckGridKeyPress expects that control as its
' sender and checks each keystroke against the Tag, and EditGridText rewrites a stored value using
' the column's format. Enter is swallowed during editing, and SelectNextCell moves to the next
' editable visible cell or, past the last one, to the next control.
Option Explicit On

Imports Brivevik.Common

Module mdlGridText
    Public Sub AddGridCol(ByVal grid As DataGridView, ByVal fld As String, _
    ByVal item As String, ByVal lock As Boolean)
        ' A number after "|" overrides the one taken from the spec, so the text before "|" stays
        ' the input spec kept in the Tag and the part after it only sizes and formats the column.
        Dim flen As Decimal = String2Decimal(GetNumStr(item))
        If InStr(item, "|") > 0 Then
            flen = String2Decimal(Mid(item, InStr(item, "|") + 1))
        End If
        Dim wid As Integer = Convert.ToInt32(Fix(flen))
        If Mid(item, 1, 1) = "\" Then
            ' Widens grouped numbers by one character per thousands separator; for example, 7
            ' digits gives 7 + Fix(6/3) = 9, the length of "1,234,567".
            wid = wid + CInt(Fix((wid - 1) / 3))
        End If
        If Mid(item, 1, 2) = "S\" Then
            ' S\ adds the same separators plus one more character, presumably for a sign; 7 digits
            ' gives 7 + 2 + 1 = 10.
            wid = wid + CInt(Fix((wid - 1) / 3)) + 1
        End If
        If flen <> Fix(flen) Then
            ' The tenths digit of flen is the number of decimal places; for example, flen 7.2 adds
            ' 1 + 2 for the point and two digits.
            wid = wid + 1 + Convert.ToInt32(Fix((flen - Fix(flen)) * 10))
        End If
        Dim head As String = fld
        ' Width 0 marks a hidden column, so its header is blanked here and the column is hidden
        ' once it is sized.
        If wid = 0 Then head = ""
        Dim col As Integer = grid.Columns.Add(fld, head)
        ' Cells then edit through GridTextEditingControl, which carries the key filtering and
        ' Enter handling.
        grid.Columns(col).CellTemplate = New GridTextCell()
        If lock Then
            grid.Columns(col).ReadOnly = True
            ' This light yellow is the locked colour that LockCell and SetGridColor also use.
            grid.Columns(col).DefaultCellStyle.BackColor = _
            System.Drawing.Color.FromArgb(255, 255, 192)
        End If
        grid.Columns(col).HeaderCell.Style.Alignment = _
        DataGridViewContentAlignment.MiddleCenter
        grid.Columns(col).DefaultCellStyle.NullValue = ""
        grid.Columns(col).DefaultCellStyle.WrapMode = _
        DataGridViewTriState.True
        grid.Columns(col).SortMode = DataGridViewColumnSortMode.NotSortable
        Dim gg As Drawing.Graphics = grid.CreateGraphics()
        ' Pixel width is measured as wid + 1 "X" characters in the grid font, which leaves one
        ' character of slack.
        Dim mes As Drawing.SizeF = gg.MeasureString(StrDup(wid + 1, "X"), grid.Font)
        gg.Dispose()
        grid.Columns(col).Width = CInt(mes.Width)
        If wid = 0 Then grid.Columns(col).Visible = False
        ' EditGridText relies on MiddleRight to recognise numeric columns.
        If Mid(item, 1, 1) = "D" Or Mid(item, 1, 1) = "M" Then
            grid.Columns(col).DefaultCellStyle.Alignment = _
            DataGridViewContentAlignment.MiddleCenter
        ElseIf Mid(item, 1, 1) = "N" Or Mid(item, 1, 1) = "\" Or Mid(item, 1, 2) = "S\" Then
            grid.Columns(col).DefaultCellStyle.Alignment = _
            DataGridViewContentAlignment.MiddleRight
        Else
            grid.Columns(col).DefaultCellStyle.Alignment = _
            DataGridViewContentAlignment.MiddleLeft
        End If
        Dim frm As String = ""
        If Mid(item, 1, 1) = "\" Or Mid(item, 1, 2) = "S\" Then
            frm = "#,##0"
            If flen <> Fix(col) Then
                ' The zero count is the tenths digit of flen; for example, 7.2 gives "#,##0.00".
                frm = frm & "." & StrDup(Convert.ToInt32(Fix((flen - Fix(flen)) * 10)), "0")
            End If
        ElseIf Mid(item, 1, 1) = "D" Then
            ' The date pattern is picked by field length; any other length leaves the format
            ' empty, and EditGridText then leaves the value untouched.
            If flen = 4 Then frm = "MMdd"
            If flen = 5 Then frm = "MM/dd"
            If flen = 6 Then frm = "yyMMdd"
            If flen = 7 Then frm = "geeMMdd"
            If flen = 8 Then frm = "yy/MM/dd"
            If flen = 9 Then frm = "gee/MM/dd"
            If flen = 10 Then frm = "yyyy/MM/dd"
        ElseIf Mid(item, 1, 1) = "M" Then
            If flen = 4 Then frm = "yyMM"
            If flen = 5 Then frm = "yy/MM"
            If flen = 6 Then frm = "gee/MM"
            If flen = 7 Then frm = "yyyy/MM"
        End If
        grid.Columns(col).DefaultCellStyle.Format = frm
        Dim ftyp As String = item
        If InStr(ftyp, "|") > 0 Then
            ftyp = Mid(ftyp, 1, InStr(ftyp, "|") - 1)
        End If
        If Mid(item, 1, 1) = "N" Or Mid(item, 1, 1) = "\" Or Mid(item, 1, 2) = "S\" Then
            ' Numeric Tags become the largest allowed value; for example, flen 7.2 gives
            ' "9999999.99", which CheckGridKeyPress uses as the upper and negated lower bound and
            ' as the decimal-place limit.
            ftyp = StrDup(Convert.ToInt32(Fix(flen)), "9")
            If flen <> Fix(flen) Then
                ftyp = ftyp & "." & StrDup(Convert.ToInt32(Fix((flen - Fix(flen)) * 10)), "9")
            End If
        End If
        grid.Columns(col).Tag = ftyp
    End Sub

    Public Sub SelectNextCell(ByVal grid As DataGridView, _
    ByVal forward As Boolean)
        Try
            Dim rw As Integer = grid.CurrentCellAddress.Y
            Dim cl As Integer = grid.CurrentCellAddress.X
            If forward Then
                ' Scans the rest of the current row and then the following rows, taking the first
                ' visible cell that is editable, or any visible cell when the whole grid is
                ' read-only.
                Do While rw < grid.Rows.Count
                    For cl = cl + 1 To grid.Columns.Count - 1
                        If (Not grid.Item(cl, rw).ReadOnly Or grid.ReadOnly) And grid.Item(cl, rw).Visible Then
                            grid.CurrentCell = grid.Item(cl, rw)
                            Return
                        End If
                    Next
                    ' From the second row onward the scan starts at column 0.
                    cl = -1
                    rw = rw + 1
                Loop
            Else
                Do While rw >= 0
                    For cl = cl - 1 To 0 Step -1
                        If (Not grid.Item(cl, rw).ReadOnly Or grid.ReadOnly) And grid.Item(cl, rw).Visible Then
                            grid.CurrentCell = grid.Item(cl, rw)
                            Return
                        End If
                    Next
                    ' Backward scans restart at the last column of the previous row.
                    cl = grid.ColumnCount
                    rw = rw - 1
                Loop
            End If
            ' No cell was found, so focus leaves the grid in tab order without wrapping; the cast
            ' assumes the top-level control is a Form, and any exception is only logged.
            grid.TopLevelControl.SelectNextControl(grid, forward, True, True, False)
            CType(grid.TopLevelControl, Form).ActiveControl.Focus()
        Catch ex As Exception
            Debug.WriteLine(Now() & ":" & "SelectNextCell-Exception")
        End Try
    End Sub

    '項目をロックする
    '入力項目　cl grid cell
    '入力項目　lock T:ロック
    Public Sub LockCell(ByVal cl As DataGridViewCell, ByVal swlock As Boolean)
        cl.ReadOnly = swlock
        If swlock Then
            cl.Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Else
            cl.Style.BackColor = Color.White
        End If
    End Sub

    Public Sub SetGridColor(ByVal grid As DataGridView, ByVal r As Integer, _
    ByVal clr As Color)
        If r >= 0 Then
            ' The first cell is the marker: if row r already has the colour, no other row needs
            ' repainting.
            If grid.Item(0, r).Style.BackColor = clr Then Exit Sub
        End If
        Dim row As Integer
        For row = 0 To grid.RowCount - 1
            If row = r Then
                Dim col As Integer
                For col = 0 To grid.ColumnCount - 1
                    grid.Item(col, r).Style.BackColor = clr
                Next
            Else
                ' Only rows whose first cell carries the highlight are restored; a negative r
                ' therefore just clears the old highlight.
                If grid.Item(0, row).Style.BackColor = clr Then
                    Dim col As Integer
                    For col = 0 To grid.ColumnCount - 1
                        ' And binds tighter than Or, so a cell gets yellow if it is read-only in
                        ' an editable grid, or if its column is frozen in a read-only grid.
                        If Not grid.ReadOnly And grid.Item(col, row).ReadOnly _
                        Or grid.ReadOnly And grid.Columns(col).Frozen Then
                            grid.Item(col, row).Style.BackColor = _
                            System.Drawing.Color.FromArgb(255, 255, 192)
                        Else
                            grid.Item(col, row).Style.BackColor = _
                            SystemColors.Window
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    Public Sub CheckGridKeyPress(ByVal sender As Object, _
    ByRef e As KeyPressEventArgs)
        Dim tb As GridTextEditingControl = CType(sender, _
        GridTextEditingControl)
        Dim wrk As String = CStr(tb.Tag)
        Dim typ As String = Mid(wrk, 1, 1)
        ' Enter is swallowed here as well as in GridTextEditingControl.ProcessCmdKey.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Exit Sub
        End If
        ' Other control characters such as Backspace pass without checks.
        If Asc(e.KeyChar) >= 0 And Asc(e.KeyChar) < 32 Then
            Exit Sub
        End If
        ' wrk2 is the text as it would read after the key replaces the current selection.
        Dim wrk2 As String = Mid(tb.Text, 1, tb.SelectionStart) & _
        e.KeyChar
        If Len(tb.Text) > tb.SelectionStart Then
            wrk2 = wrk2 & Mid(tb.Text, tb.SelectionStart + tb.SelectionLength + 1)
        End If
        If typ = "9" Then
            ' A lone "-" is let through so a negative number can be started.
            If wrk2 = "-" Then
            ElseIf wrk2 = "." Or wrk2 = "-." Then
                If InStr(wrk, ".") = 0 Then e.Handled = True
            ElseIf Not IsNumeric(wrk2) Then
                e.Handled = True
            ElseIf InStr(wrk2, ".") > 0 And InStr(wrk, ".") = 0 Then
                e.Handled = True
            ElseIf CDec(wrk2) > CDec(wrk) Or CDec(wrk2) < CDec("-" & wrk) Then
                e.Handled = True
            ElseIf InStr(wrk2, ".") > 0 Then
                ' Compares decimal places including the point; "12.345" has ".345" (4) against
                ' ".99" (3), so the key is refused.
                If Len(Mid(wrk2, InStr(wrk2, "."))) > _
                Len(Mid(wrk, InStr(wrk, "."))) Then
                    e.Handled = True
                End If
            End If
        ElseIf typ = "D" Or typ = "M" Then
            ' Only codes 46 to 57 are accepted: ".", "/" and digits.
            If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) < 0 And typ = "K" Then
            e.Handled = True
        Else
            If typ = "J" Then
                ' The number after the type letter is the length limit: J counts characters with
                ' Len, and the other types use SJISLenB.
                If Len(wrk2) > String2Int(Mid(wrk, 2)) Then e.Handled = True
            Else
                If SJISLenB(wrk2) > String2Int(Mid(wrk, 2)) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Public Sub EditGridText(ByVal grid As DataGridView, ByVal col As Integer, _
    ByVal row As Integer)
        Dim frm As String = grid.Columns(col).DefaultCellStyle.Format
        Dim fld_typ As String = Mid(CStr(grid.Columns(col).Tag), 1, 1)
        ' An empty format, as on N columns or on dates of unlisted length, leaves the value as it
        ' is.
        If frm = "" Then
        ElseIf fld_typ = "D" Then
            Dim wrk As String = CStr(grid.Item(col, row).Value)
            Dim ok As Boolean = False
            Dim val As DateTime = String2Date(wrk, 0, ok)
            ' Values that fail to parse are cleared instead of kept.
            If ok Then
                grid.Item(col, row).Value = FormatDate(val, frm)
            Else
                grid.Item(col, row).Value = ""
            End If
        ElseIf fld_typ = "M" Then
            Dim wrk As String = CStr(grid.Item(col, row).Value)
            Dim ok As Boolean = False
            Dim val As DateTime = String2Month(wrk, 0, ok)
            If ok Then
                grid.Item(col, row).Value = FormatDate(val, frm)
            Else
                grid.Item(col, row).Value = ""
            End If
        ElseIf grid.Columns(col).DefaultCellStyle.Alignment = _
        DataGridViewContentAlignment.MiddleRight Then
            ' Non-numeric text in a numeric column is cleared.
            If IsNumeric(grid.Item(col, row).Value) Then
                Dim val As Decimal = CDec(grid.Item(col, row).Value)
                grid.Item(col, row).Value = Format(val, frm)
            Else
                grid.Item(col, row).Value = ""
            End If
        End If
    End Sub

End Module

'-------------------------------------------------------------
'　　　　テキストボックスセル定義
'-------------------------------------------------------------
Public Class GridTextCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType() As System.Type
        Get

            Return GetType(GridTextEditingControl)

        End Get

    End Property

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        ' The cells take values of any type, so the edited text is kept as typed ("1,230"), as on
        ' Windows; Mono would parse it with the type of the value already in the cell.
        If ValueType Is GetType(Object) Then Return formattedValue
        Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' Mono's text box cell edits with a control of its own, kept in this field, whatever
        ' EditType says; handing it a GridTextEditingControl keeps the key filter and Enter there.
        Dim fld As Reflection.FieldInfo = GetType(DataGridViewTextBoxCell).GetField("editingControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim ctl As Control = If(fld Is Nothing, Nothing, CType(fld.GetValue(Me), Control))
        ' The field is replaced only when it is missing our control or the control is disposed, so
        ' a live GridTextEditingControl is reused; if the field does not exist, the base behaviour
        ' runs unchanged.
        If fld IsNot Nothing AndAlso (Not TypeOf ctl Is GridTextEditingControl OrElse ctl.IsDisposed) Then
            fld.SetValue(Me, New GridTextEditingControl() With {.BorderStyle = BorderStyle.None})
        End If
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
    End Sub

End Class

'-------------------------------------------------------------
'　　　　テキストボックスフィールド定義
'-------------------------------------------------------------
Public Class GridTextEditingControl
    Inherits System.Windows.Forms.DataGridViewTextBoxEditingControl

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        Dim grid As DataGridView = Me.EditingControlDataGridView

        ' The column Tag is copied onto the control so that CheckGridKeyPress, which reads the
        ' sender's Tag, sees this column's spec.
        Me.Tag = _
        grid.Columns(grid.CurrentCellAddress.X).Tag
        Dim typ As String = Mid(CStr(Me.Tag), 1, 1)
        ' J fields open the IME in Hiragana, K fields in half-width Katakana, and every other type
        ' turns it off.
        If typ = "J" Then
            Me.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        ElseIf typ = "K" Then
            Me.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Else
            Me.ImeMode = System.Windows.Forms.ImeMode.Off
        End If
        If Mid(CStr(Me.Tag), 1, 1) = "A" Then
            Me.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Else
            Me.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        End If

        MyBase.OnEnter(e)

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
    ByVal keydata As System.Windows.Forms.Keys) As Boolean

        ' Only a bare Return matches; modified keys such as Shift+Return go to the base handler.
        If keydata = Keys.Return Then

            Return True   'エンターキーの時は動作を（処理済み）にする

        End If

        Return MyBase.ProcessCmdKey(msg, keydata)

    End Function

End Class
