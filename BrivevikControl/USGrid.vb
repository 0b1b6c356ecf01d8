' A grid control with helpers for rows, cell values, colours and locks, and with overrides that
' adjust editing, focus and click behaviour. Column widths are saved to and restored from an INI
' file through the Win32 profile functions. WriteColWidth and AdjustColWidth use the same file,
' section and key, so widths written by one are read back by the other. ReadIni trims the raw API
' buffer with SJISMidB. ParseStringX then splits the stored comma list one field at a time.
Imports System.Runtime.InteropServices

Public Class USGrid
    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Unicode)> Private Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFilename As String) As Integer
    End Function
    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Unicode)> Private Shared Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    End Function

    ''' <summary>
    ''' Returns the value of strKey in strSection, or strDefault when the key is absent, with
    ''' surrounding spaces trimmed.
    ''' </summary>
    Private Function ReadIni(ByVal strFileName As String, ByVal strSection As String, ByVal strKey As String, Optional ByVal strDefault As String = "") As String
        Dim strBuff As String
        Dim strBuffval As String
        Dim intRetVal As Integer
        ' The buffer length passed as nSize caps how much of a stored value can come back.
        strBuff = Space(1024)
        'INIファイルから情報を取り出す
        intRetVal = GetPrivateProfileString(strSection, strKey, strDefault, strBuff, Len(strBuff), strFileName)
        'データ戻り値に代入
        strBuffval = Trim(SJISMidB(strBuff, 1, intRetVal))
        ' intRetVal is the number of characters the API wrote. SJISMidB keeps that many counted
        ' bytes from the start of the buffer, dropping the unused padding.
        ReadIni = strBuffval
    End Function
    ''' <summary>
    ''' Returns the part of strSource that lies between byte positions intStartPos and intStartPos +
    ''' intLen - 1. A character counts as one byte when its Asc code has no bit of &amp;HFF00 set,
    ''' and as two bytes otherwise. Example: start 1, length 3 on "aあb" gives end 4. 'a' reaches
    ''' byte 1 and is kept, 'あ' reaches 3 and is kept, and 'b' reaches 4 and stops the loop, so the
    ''' result is "aあ".
    ''' </summary>
    Private Function SJISMidB(ByVal strSource As String, ByVal intStartPos As Integer, ByVal intLen As Integer) As String
        Dim intPos As Integer
        Dim intEndPos As Integer
        Dim intCurByte As Integer
        Dim intSrcLen As Integer
        Dim strWork As String
        Dim strRet As String
        strRet = ""
        intSrcLen = Len(strSource)
        '１バイトカウンタ初期化
        intCurByte = 0
        ' A length of zero or less returns an empty string without scanning.
        If intLen > 0 Then
            '抜き出すバイト数が０より大きい場合
            intEndPos = intStartPos + intLen
        Else
            '抜き出すバイト数が０以下の場合は終了
            SJISMidB = ""
            Exit Function
        End If

        For intPos = 1 To intSrcLen
            strWork = Mid(strSource, intPos, 1)
            ' intCurByte holds the last byte position the current character occupies.
            If (Asc(strWork) And &HFF00) = 0 Then
                '半角入力の場合
                intCurByte = intCurByte + 1
                ' Single-byte characters are kept from intStartPos up to intEndPos - 1.
                If intCurByte >= intEndPos Then  '終了バイト数に達した場合
                    Exit For
                ElseIf intCurByte >= intStartPos Then   '終了バイト数に達していない場合に
                    '開始バイト数以上の場合
                    '戻り値に代入
                    strRet = strRet.Insert(strRet.Length, strWork)
                End If
            Else
                '全角入力の場合
                intCurByte = intCurByte + 2
                If intCurByte > intEndPos Then  '終了バイト数を超えた場合
                    Exit For
                ElseIf intCurByte = intEndPos Then  '抜き出す終了バイトと一致した場合
                    ' A two-byte character whose second byte lies past the range is replaced by
                    ' one space. Example: start 1, length 3 on "abあ" returns "ab ".
                    strRet = strRet.Insert(strRet.Length, " ")
                    Exit For
                ElseIf intCurByte > intStartPos Then    '抜き出す開始バイトより大きい場合
                    strRet = strRet.Insert(strRet.Length, strWork)
                ElseIf intCurByte = intStartPos Then    '抜き出す開始バイトと一致した場合
                    ' A two-byte character whose first byte lies before the range is also replaced
                    ' by a space. Example: start 2, length 2 on "あb" returns " b".
                    strRet = strRet.Insert(strRet.Length, " ")
                End If
            End If

        Next
        ' Returns an empty string when nothing falls inside the range.
        SJISMidB = strRet
    End Function

    ''' <summary>
    ''' Example: SJISLeftB("abあ", 3) returns "ab " because the cut-off half of the wide character
    ''' becomes a space.
    ''' </summary>
    Public Function SJISLeftB(ByVal strSource As String, ByVal intLen As Integer) As String
        SJISLeftB = SJISMidB(strSource, 1, intLen)
    End Function

    ''' <summary>
    ''' Reads one field of Work starting at curPos, splitting at whichever character of delimit
    ''' comes first, and removes every double quote from the field. curPos is advanced past the
    ''' delimiter, or set to 0 when the last field has been read. Example: on "80,120,60" the calls
    ''' return "80" (curPos 4), "120" (curPos 8) and "60" (curPos 0).
    ''' </summary>
    Private Function ParseStringX(ByRef curPos As Integer, ByVal Work As String, ByVal delimit As String) As String
        Dim n As Integer
        Dim procLen As Integer
        Dim strWork As String
        Dim bTarget As Boolean
        Dim i As Short
        Dim j As Integer
        Dim st As String
        Dim destWork As String
        Dim strTgt As String
        Dim startPos As Integer

        strTgt = Work
        'デリミタ数取得
        Dim dlmtNo As Integer
        dlmtNo = Len(delimit)
        ' A curPos below 1, including the 0 returned after the last field, restarts the scan at
        ' the beginning.
        If curPos < 1 Then
            startPos = 1
        Else
            startPos = curPos
        End If

        n = 0

        '削除位置取得
        For i = 1 To dlmtNo
            ' A field that opens with a quote is searched for its delimiter only after the closing
            ' quote. With Work = """a,b"",c", the first field is "a,b" and curPos becomes 7.
            If Mid(strTgt, startPos, 1) = """" Then
                bTarget = True
            Else
                bTarget = False
            End If

            If Not bTarget Then
                procLen = InStr(startPos, strTgt, Mid(delimit, i, 1), CompareMethod.Binary)
            Else
                procLen = InStr(startPos + 1, strTgt, """", CompareMethod.Binary)
                If procLen <> 0 Then
                    procLen = InStr(procLen, strTgt, Mid(delimit, i, 1), CompareMethod.Binary)
                End If
            End If

            ' Cutting strTgt before each delimiter found means a later delimiter character counts
            ' only if it occurs earlier. n therefore ends as the earliest delimiter position.
            If procLen <> 0 Then
                strTgt = Mid(strTgt, 1, procLen - 1)
                n = procLen
            End If
        Next

        ' With no closing quote or delimiter, n stays 0 and the rest of Work is returned as the
        ' last field.
        If n <> 0 Then
            ' デリミタが見つかった場合
            st = Mid(Work, startPos, n - startPos)
            procLen = Len(st)

            destWork = ""
            For j = 1 To procLen
                strWork = Mid(st, j, 1)

                Select Case strWork
                    Case """"
                        ' 何もしない
                    Case Else
                        destWork = destWork & strWork
                End Select
            Next
            ' Two delimiters in a row give an empty field, and the next call resumes after the
            ' second delimiter.
            curPos = n + 1
        Else
            ' デリミタが見つからなかった場合
            st = Mid(Work, startPos)
            procLen = Len(st)

            destWork = ""
            For j = 1 To procLen
                strWork = Mid(st, j, 1)

                Select Case strWork
                    Case """"
                        '無視する
                    Case Else
                        destWork = destWork & strWork
                End Select
            Next
            curPos = 0
        End If

        ParseStringX = destWork
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
        ' With EditOnEnter a cell is edited only while the grid has the focus, and from when it gets
        ' it, as on Windows; Mono would begin as soon as a cell becomes current.
        If EditMode = DataGridViewEditMode.EditOnEnter AndAlso Not ContainsFocus Then Return False
        Return MyBase.BeginEdit(selectAll)
    End Function

    ''' <summary>
    ''' CellMouseClick as the base raises it, and for a click in a row header (column -1) where the
    ''' base leaves it out, as Mono's does.
    ''' </summary>
    Public Shadows Event CellMouseClick As DataGridViewCellMouseEventHandler
    ''' <summary>
    ''' Cleared by OnMouseClick before the base handles a click. It is set when OnCellMouseClick
    ''' runs during that handling, so the row-header event below is raised only when the base raised
    ''' none, and one click is not reported twice. Because the event is Shadows, handlers attached
    ''' through a base-class reference get the base event without the row-header case.
    ''' </summary>
    Private cellMouseClicked As Boolean

    Protected Overrides Sub OnCellMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
        cellMouseClicked = True
        MyBase.OnCellMouseClick(e)
        RaiseEvent CellMouseClick(Me, e)
    End Sub

    ''' <summary>
    ''' The synthesized event carries column -1, the hit row index and the mouse coordinates of the
    ''' original click.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        cellMouseClicked = False
        MyBase.OnMouseClick(e)
        Dim hit As HitTestInfo = HitTest(e.X, e.Y)
        If Not cellMouseClicked AndAlso hit.Type = DataGridViewHitTestType.RowHeader Then
            RaiseEvent CellMouseClick(Me, New DataGridViewCellMouseEventArgs(-1, hit.RowIndex, e.X, e.Y, e))
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the left button selects and moves the current cell, as on Windows; a right click keeps
        ' the selection for a row menu.
        If e.Button = MouseButtons.Left Then MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
        MyBase.OnRowsRemoved(e)
        ' An editor that sits in the grid itself, as Mono's does, stays where its cell stood before
        ' the rows went, so it is put back on the cell. On Windows it sits in a panel that the grid
        ' lays out.
        If IsCurrentCellInEditMode AndAlso EditingControl.Parent Is Me Then
            CurrentCell.PositionEditingControl(True, True, GetCellDisplayRectangle(CurrentCell.ColumnIndex, CurrentCell.RowIndex, False), ClientRectangle, CurrentCell.InheritedStyle, False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' The posted BeginEdit goes through the override above, so the edit begins only if the grid
    ''' holds the focus when the call runs.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' Mono raises Enter before the grid has the focus, so the edit begins once it has it.
        If EditMode = DataGridViewEditMode.EditOnEnter Then BeginInvoke(New MethodInvoker(Sub() BeginEdit(True)))
    End Sub

    ''' <summary>
    ''' Only a cache of the last value set or read; the getter recomputes it from RowCount each
    ''' time.
    ''' </summary>
    Private _MaxRows As Integer = 0
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Counts the rows excluding the new-row placeholder when AllowUserToAddRows is on. Setting it
    ''' clears the grid and adds that many empty rows; for example, 5 leaves RowCount at 6 with the
    ''' placeholder, and the getter returns 5. Negative values become 0.
    ''' </summary>
    Public Property MaxRows() As Integer
        Get
            If Me.AllowUserToAddRows Then
                _MaxRows = Me.RowCount - 1
            Else
                _MaxRows = Me.RowCount
            End If
            Return _MaxRows
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then
                value = 0
            End If
            Me.DeleteAllRows()
            Me.InsertRow(value)

            _MaxRows = value
        End Set
    End Property

    ''' <summary>
    ''' The INI file sits in the folder of the executing assembly and is named after the entry
    ''' assembly, taken as the text before the first comma of its full name, plus ".INI". Widths go
    ''' under section "ColWidth", keyed by the control's Name, in column index order, for example
    ''' "80,120,60". Any exception returns False.
    ''' </summary>
    Public Function WriteColWidth() As Boolean
        '機能：Gridの列名と列幅をINIファイルに保存する
        Dim iniFileName As String = ""
        Dim strKey As String = ""
        Dim strVal As String = ""
        Dim n As Integer = 0
        Dim wPath As String = ""
        Dim wFile As String = ""
        Try
            wPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            wPath = Mid(wPath, 1, InStrRev(wPath, "\"))
            wFile = System.Reflection.Assembly.GetEntryAssembly().FullName
            ' A full name without a usable leading part leaves the Try. The function then returns
            ' its default False without writing.
            If InStr(wFile, ",") - 1 <= 0 Then
                Exit Try
            End If
            wFile = Mid(wFile, 1, InStr(wFile, ",") - 1)
            iniFileName = wPath & wFile & ".INI"
            strKey = Me.Name

            For n = 1 To Me.ColumnCount
                If n > 1 Then
                    strVal = strVal & ","
                End If
                strVal = strVal & CStr(Me.Columns(n - 1).Width)
            Next
            ' The result of the write is not checked, so True means only that no exception occurred.
            WritePrivateProfileString("ColWidth", strKey, strVal, iniFileName)
            WriteColWidth = True
        Catch ex As Exception
            WriteColWidth = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the list written by WriteColWidth and applies it to the columns in index order. A
    ''' missing key returns True with nothing changed. A value that CInt cannot convert raises an
    ''' exception and returns False, and the columns already set keep their new widths.
    ''' </summary>
    Public Function AdjustColWidth() As Boolean
        '機能：INIファイルからGridの列幅を取得する
        Dim iniFileName As String = ""
        Dim strKey As String = ""
        Dim strVal As String
        Dim wPath As String = ""
        Dim wFile As String = ""
        Dim buff As String
        Dim colWidth As Integer
        Dim i, ptr As Integer
        Try
            wPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            wPath = Mid(wPath, 1, InStrRev(wPath, "\"))
            wFile = System.Reflection.Assembly.GetEntryAssembly().FullName

            ' Leaving the Try here returns the default False, as in WriteColWidth.
            If InStr(wFile, ",") - 1 <= 0 Then
                Exit Try
            End If
            wFile = Mid(wFile, 1, InStr(wFile, ",") - 1)
            iniFileName = wPath & wFile & ".INI"
            strKey = Me.Name

            '列幅を取得する
            strVal = ReadIni(iniFileName, "ColWidth", strKey)

            If String.IsNullOrEmpty(strVal) Then
                Return True
            End If

            i = 1
            ptr = 1
            Do
                ' Stored widths beyond the column count are ignored, and columns beyond the
                ' stored widths keep theirs: ptr is 0 once the last width has been read.
                If i > Me.ColumnCount Or ptr = 0 Then
                    Exit Do
                End If
                buff = ParseStringX(ptr, strVal, ",")
                ' An empty field, as between two commas, is applied as width 0.
                If Len(buff) > 0 Then
                    colWidth = CInt(buff)
                Else
                    colWidth = 0
                End If

                Me.Columns(i - 1).Width = colWidth
                i += 1
            Loop

            Return True
        Catch ex As Exception
            AdjustColWidth = False
        End Try
    End Function

    ''' <summary>
    ''' The Catch swallows an invalid index, so no edit begins for it. EditProgrammatically also
    ''' bypasses the focus check that BeginEdit applies under EditOnEnter, so the edit starts even
    ''' when the grid lacks focus.
    ''' </summary>
    Public Sub ActivateCell(ByVal colIndex As Integer, ByVal rowIndex As Integer)
        Dim oldMode As DataGridViewEditMode = EditMode
        Try
            ' The mode is switched before CurrentCell is set and restored after BeginEdit, also
            ' for a cell that does not exist, so the edit starts here whatever the grid's usual
            ' mode. BeginEdit(True) selects the whole content.
            Me.EditMode = DataGridViewEditMode.EditProgrammatically
            Me.CurrentCell = Me.Rows(rowIndex).Cells(colIndex)
            Me.BeginEdit(True)
        Catch ex As Exception

        Finally
            Me.EditMode = oldMode
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row; any exception from Rows.Add gives False.
    ''' </summary>
    Public Function InsertRow() As Boolean
        Try
            Me.Rows.Add()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Adds rowCount rows in one call; MaxRows relies on this.
    ''' </summary>
    Public Function InsertRow(ByVal rowCount As Integer) As Boolean
        Try
            Me.Rows.Add(rowCount)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Each pass removes row 0 and restarts the outer loop through Continue Do, so the For bounds
    ''' are re-read against the shrinking RowCount. When the range is empty, only the new-row
    ''' placeholder, if any, is left and True is returned. Example: 3 rows plus the placeholder take
    ''' three passes.
    ''' </summary>
    Public Function DeleteAllRows() As Boolean
        Do
            Dim ptr As Integer

            Try
                If Me.AllowUserToAddRows Then
                    For ptr = 0 To Me.RowCount - 2
                        Me.Rows.Remove(Me.Rows(ptr))
                        Continue Do
                    Next
                Else
                    For ptr = 0 To Me.RowCount - 1
                        Me.Rows.Remove(Me.Rows(ptr))
                        Continue Do
                    Next
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        Loop

    End Function

    ''' <summary>
    ''' Removes the row at rowIndex. Any exception from RemoveAt, such as for a negative index,
    ''' gives False.
    ''' </summary>
    Public Function DeleteRow(ByVal rowIndex As Integer) As Boolean
        Try
            ' Exit Function here returns the default False.
            If rowIndex > Me.RowCount Then
                Exit Function
            End If

            Me.Rows.RemoveAt(rowIndex)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' A cell whose Value is Nothing makes ToString throw, so it returns "", the same as an invalid
    ''' index.
    ''' </summary>
    Public Function GetTextFromCell(ByVal colIndex As Integer, ByVal rowIndex As Integer) As String
        Try
            Return Me.Rows(rowIndex).Cells(colIndex).Value.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for an invalid index, so callers cannot tell that apart from a cell holding "". A
    ''' Nothing value is returned as Nothing.
    ''' </summary>
    Public Function GetValueFromCell(ByVal colIndex As Integer, ByVal rowIndex As Integer) As Object
        Try
            Return Me.Rows(rowIndex).Cells(colIndex).Value
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Refuses check-box, combo-box and image columns and returns False for them without writing.
    ''' </summary>
    Public Function SetTextToCell(ByVal colIndex As Integer, ByVal rowIndex As Integer, ByVal strVal As String) As Boolean
        Try
            '列の型を確認
            Dim colType As String = Me.Columns(colIndex).GetType().Name
            ' The comparison uses the exact runtime type name, so a derived column type under
            ' another name is not refused.
            If colType = "DataGridViewCheckBoxColumn" OrElse
               colType = "DataGridViewComboBoxColumn" OrElse
               colType = "DataGridViewImageColumn" Then
                Return False
            End If

            Me.Rows(rowIndex).Cells(colIndex).Value = strVal
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' For check-box columns, objVal is stored as given only when its text parses as a Boolean
    ''' ("True" or "false" do; "1" does not). A value that does not parse is skipped, yet True is
    ''' still returned. A Nothing objVal makes ToString throw and returns False.
    ''' </summary>
    Public Function SetValueToCell(ByVal colIndex As Integer, ByVal rowIndex As Integer, ByVal objVal As Object) As Boolean
        Dim bVal As Boolean
        Try
            '列の型を確認
            Dim colType As String = Me.Columns(colIndex).GetType().Name
            If colType = "DataGridViewCheckBoxColumn" Then
                If Boolean.TryParse(objVal.ToString, bVal) Then
                    Me.Rows(rowIndex).Cells(colIndex).Value = objVal
                End If
            Else
                If colType = "DataGridViewImageColumn" OrElse colType = "DataGridViewComboBoxColumn" Then
                    Return False
                End If

                Me.Rows(rowIndex).Cells(colIndex).Value = objVal
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' -1 works as a wildcard. Both -1 colour every cell, colIndex -1 colours a whole row, and
    ''' rowIndex -1 colours a whole column. The RowCount loops include the new-row placeholder. An
    ''' invalid index returns False, and any cells coloured before the exception keep their new
    ''' colour.
    ''' </summary>
    Public Function SetBackColorToCell(ByVal colIndex As Integer, ByVal rowIndex As Integer, ByVal color As System.Drawing.Color) As Boolean
        Try
            Dim i, j As Integer

            If colIndex = -1 And rowIndex = -1 Then
                For i = 0 To Me.RowCount - 1
                    For j = 0 To Me.ColumnCount - 1
                        Me.Rows(i).Cells(j).Style.BackColor = color
                    Next
                Next

            ElseIf colIndex = -1 Then
                ' 行全体の色を変更する
                For i = 0 To Me.ColumnCount - 1
                    Me.Rows(rowIndex).Cells(i).Style.BackColor = color
                Next

            ElseIf rowIndex = -1 Then
                ' 列全体の色を変更する
                For i = 0 To Me.RowCount - 1
                    Me.Rows(i).Cells(colIndex).Style.BackColor = color
                Next

            Else
                Me.Rows(rowIndex).Cells(colIndex).Style.BackColor = color

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same selection rules as SetBackColorToCell, applied to the text colour.
    ''' </summary>
    Public Function SetForeColorToCell(ByVal colIndex As Integer, ByVal rowIndex As Integer, ByVal color As System.Drawing.Color) As Boolean
        Try
            Dim i, j As Integer

            If colIndex = -1 And rowIndex = -1 Then
                For i = 0 To Me.RowCount - 1
                    For j = 0 To Me.ColumnCount - 1
                        Me.Rows(i).Cells(j).Style.ForeColor = color
                    Next
                Next

            ElseIf colIndex = -1 Then
                ' 行全体の色を変更する
                For i = 0 To Me.ColumnCount - 1
                    Me.Rows(rowIndex).Cells(i).Style.ForeColor = color
                Next

            ElseIf rowIndex = -1 Then
                ' 列全体の色を変更する
                For i = 0 To Me.RowCount - 1
                    Me.Rows(i).Cells(colIndex).Style.ForeColor = color
                Next

            Else
                Me.Rows(rowIndex).Cells(colIndex).Style.ForeColor = color

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the cell's ReadOnly flag. An invalid index returns False, the same as an editable
    ''' cell.
    ''' </summary>
    Public Function IsLockCell(ByVal colIndex As Integer, ByVal rowIndex As Integer) As Boolean
        Try
            Return Me.Rows(rowIndex).Cells(colIndex).ReadOnly
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
