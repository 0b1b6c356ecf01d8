Imports Brivevik.Control
Imports System.ComponentModel

Public Class frmMain
    ''' <summary>
    ''' Snapshot of one grid line, used for row copy and paste.
    ''' </summary>
    Public Structure ClipView
        Dim SYOHINCD As String
        Dim HINMEI As String
        Dim SURYO As Integer
        Dim TANNI As String
        Dim TANKA As Integer
        Dim KINGAKU As Decimal
    End Structure
    Dim SwData As Integer
    ''' <summary>
    ''' 0 means no Enter was pressed, 1 means Enter was pressed, 2 means a whole-grid check, and 3
    ''' means a silent check with no unregistered-master prompts.
    ''' </summary>
    Dim SwEnter As Integer
    Const COL_SYOHINCD As Integer = 0
    Const COL_HINMEI As Integer = 1
    Const COL_SURYO As Integer = 2
    Const COL_TANNI As Integer = 3
    Const COL_TANKA As Integer = 4
    Const COL_KINGAKU As Integer = 5
    Dim CopiedDetails As List(Of ClipView) = Nothing
    Dim Commands As Integer
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The command-line argument decides whether the list window is shown. A value of 1 opens
        ' it and refreshes it after saving.
        Commands = CIntX(Command())
        'MODE初期値設定
        InitApp()
    End Sub
    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.F12 Then
            mnuExit_Click(mnuExit, System.EventArgs.Empty)
        End If
    End Sub
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path asks for confirmation, including the Exit button, the menu and F12.
        MSG = "終了します。よろしいですか？"
        If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub frmMain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' The form sees keys first (KeyPreview). Enter is swallowed here while the grid has focus.
        If Asc(e.KeyChar) = 13 Then
            If Me.ActiveControl Is Grid Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub InitApp()
        Me.Activate()
        Me.ClearTextBox()
        JUCHUNO = 0
        'パラメータ保管用DTクリア
        CreateTempDt()
        If Commands = 1 Then
            frmDisp.Show()
        End If
        '地区コンボボックス初期設定
        InitCmbChiku()
        '一覧グリッド初期設定
        InitGridForm()
        'イベント追加
        AddTextEvent(Me)

        '初期表示
        InitDisp()

        Me.Show()
        Me.Refresh()
        radCreate.Focus()
    End Sub
    Private Sub InitDisp()
        Call ClearForm()
        radCreate.Checked = True
        Panel1.Enabled = True

        radCreate.Focus()
    End Sub
    Private Sub ClearForm()
        Me.ClearTextBox()
        txtJuchuD.Text = FormatDateX(Now, "yyyy/MM/dd")
        If cmbChiku.Items.Count > 0 Then cmbChiku.SelectedIndex = 0
        chkDonichiFlg.Checked = False
        Grid.Rows.Clear()
        Grid.MaxRows = 1
        Me.Refresh()
    End Sub
    Private Sub InitGridForm()
        Grid.Font = Me.Font
        Grid.Rows.Clear()
        Grid.Columns.Clear()
        Grid.RowTemplate.Height = 20
        ' Columns must be added in the order of the COL_ constants. CheckGridText and
        ' GridText_Validated match columns by these same header strings.
        AddGridCol(Grid, "商品コード", "X10", False)
        AddGridCol(Grid, "商品名", "J20", False)
        AddGridCol(Grid, "数量", "N05", False)
        AddGridCol(Grid, "単位", "J03", False)
        AddGridCol(Grid, "単価", "\6", False)
        AddGridCol(Grid, "金額", "\9", True)
        For i As Integer = 0 To Grid.ColumnCount - 1
            Grid.Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.False
        Next
        Grid.RowHeadersWidth = 45
        Grid.Columns(COL_SYOHINCD).Width = 100
        Grid.Columns(COL_HINMEI).Width = 330
        Grid.Columns(COL_SURYO).Width = 65
        Grid.Columns(COL_TANNI).Width = 60
        Grid.Columns(COL_TANKA).Width = 90
        Grid.Columns(COL_KINGAKU).Width = 120
        Grid.RowHeadersVisible = True

    End Sub
#Region "CHECK DATA"

    Private Function CheckText(ByVal sender As Object) As Boolean
        Dim tb As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        If Not tb.Visible Then Return True
        If Not tb.Enabled Then Return True
        If tb.ReadOnly Then Return True

        Dim SvSw As Integer = SwEnter
        Dim bln As Boolean = True
        ' Field checks run only while SwEnter is nonzero. Leaving a box by mouse or Tab resets it
        ' to 0 in Text_Enter, so the box is accepted without lookup or date checks.
        If SwEnter Then
            If tb Is txtJuchuNo Then
                bln = CheckJuchuNo()
                GoTo e
            End If
            If tb Is txtJuchuD Then
                bln = CheckJuchuD()
                GoTo e
            End If
            If tb Is txtTantoCD Then
                bln = CheckTanto()
                GoTo e
            End If
            If tb Is txtJuchuCD Then
                bln = CheckJUCHUCD()
                GoTo e
            End If
            If tb Is txtNoki Then
                bln = CheckNouki()
                GoTo e
            End If
            If tb Is txtKenmei Then
                Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
            End If
        End If
e:
        If bln = False And SvSw > 0 Then
            If Trim(MSG) <> "" Then
                MsgBox(MSG, MsgBoxStyle.Exclamation, Me.Text)
            End If
            Return bln
        End If
        Return True
    End Function
    Private Function CheckJuchuNo() As Boolean
        ' In create mode nothing is looked up. In edit and reference modes the number must exist
        ' in DJUCHU.
        If Not radCreate.Checked Then
            ' Rows come back in LINENO order. The first row supplies the header fields, since
            ' every row of an order repeats them.
            Dim lin() As DataRow = DJUCHU.Select("JUCHUNO=" & CIntX(txtJuchuNo.Value), "LINENO")
            If lin.Length > 0 Then
                Dim lin0 As DataRow = lin(0)
                txtJuchuD.Text = FormatDateX(lin0("JUCHUD"), "yyyy/MM/dd")
                cmbChiku.Text = CStrX(lin0("CHIKU"))
                txtTantoCD.Value = FormatIntX(lin0("TANTOCD"))
                txtTantoName.Text = CStrX(lin0("TANTONM"))
                txtJuchuCD.Value = FormatIntX(lin0("JUCHUCD"))
                txtJuchuName.Text = CStrX(lin0("JUCHUNM"))
                txtKenmei.Text = CStrX(lin0("KENMEI"))
                ' At most five detail lines are loaded, matching the grid limit.
                Dim i As Integer = lin.Length
                If i > MAXROWCOUNT Then i = MAXROWCOUNT
                Grid.Rows.Clear()
                For j = 0 To i - 1
                    Grid.Rows.Add()
                    Grid(COL_SYOHINCD, j).Value = CStrX(lin(j)("SYOHINCD"))
                    Grid(COL_HINMEI, j).Value = CStrX(lin(j)("HINMEI"))
                    Grid(COL_SURYO, j).Value = CIntX(lin(j)("SURYO"))
                    Grid(COL_TANNI, j).Value = CStrX(lin(j)("TANNI"))
                    Grid(COL_TANKA, j).Value = CIntX(lin(j)("TANKA"))
                    Grid(COL_KINGAKU, j).Value = CDecX(lin(j)("KINGAKU"))
                Next
                Call CompGoukei()
                ' DONICHIFLG is stored as the text "TRUE" or "FALSE" by UpdateData, so it is
                ' compared as text here.
                If CStrX(lin0("DONICHIFLG")).ToUpper = "TRUE" Then
                    chkDonichiFlg.Checked = True
                Else
                    chkDonichiFlg.Checked = False
                End If
                txtNoki.Text = FormatDateX(lin0("NOKI"), "yyyy/MM/dd")


                txtBiko1.Text = CStrX(lin0("BIKO1"))
                txtBiko2.Text = CStrX(lin0("BIKO2"))
                txtBiko3.Text = CStrX(lin0("BIKO3"))
                ' Once an order is loaded the mode can no longer be switched and the number is
                ' locked. The other inputs are re-enabled for editing.
                Panel1.Enabled = False
                txtJuchuNo.LockText(True, False)
                SetFormLock(True)
                mnuPrint.Enabled = True
                mnuPreview.Enabled = True
            Else
                MSG = "指定された受注No.は存在しません"
                Return False
            End If
        End If
        txtJuchuD.Focus()
        Return True
    End Function
    Private Function CheckTanto() As Boolean
        ' A zero or empty code is allowed and clears the name.
        If CIntX(txtTantoCD.Value) = 0 Then
            txtTantoName.Text = ""
            Return True
        End If
        Dim mR() As DataRow = MTANTO.Select("TANTOCD = " & CIntX(txtTantoCD.Value))
        If mR.Length > 0 Then
            txtTantoName.Text = CStrX(mR(0)("TANTONM"))
            Return True
        End If
        txtTantoName.Text = ""
        ' SwEnter 3 is the silent mode used before saving and printing. An unknown code clears the
        ' name and passes without asking.
        If SwEnter = 3 Then Return True
        MSG = "指定された担当者コードは未登録です。続行しますか？"
        If MessageBox.Show(MSG, "マスタ未登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            MSG = ""
            Return False
        End If
        Return True
    End Function
    Private Function CheckJuchuD() As Boolean
        If Trim(txtJuchuD.Text) = "" Then
            MSG = "受注日を入力して下さい"
            Return False
        End If
        If Not IsDate(txtJuchuD.Text) Then
            MSG = "正しい日付を入力して下さい"
            Return False
        End If
        Return True
    End Function
    Private Function CheckNouki() As Boolean
        If Trim(txtNoki.Text) = "" Then Return True
        ' An empty order date shows the message and moves focus, but still returns True, so the
        ' delivery date itself is accepted.
        If Trim(txtJuchuD.Text) = "" Then
            MSG = "受注日を入力して下さい"
            MsgBox(MSG, MsgBoxStyle.Exclamation, Me.Text)
            Call txtJuchuD.Focus()
            Return True
        End If
        If Not IsDate(txtNoki.Text) Then
            MSG = "正しい日付を入力して下さい"
            Return False
        End If
        ' Compared as strings, so the order is right only while both boxes hold the zero-padded
        ' yyyy/MM/dd text. For example, "2024/03/09" sorts before "2024/03/10".
        If txtNoki.Text < txtJuchuD.Text Then
            MSG = "受注日より前の日付は入力できません。"
            Return False
        End If
        ' A delivery date equal to the order date returns here after the prompt, so the weekend
        ' rule below is not applied to it.
        If txtNoki.Text = txtJuchuD.Text Then
            MSG = "納期に受注日と同じ日付が指定されています。続行しますか？"
            If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                MSG = ""
                Return False
            End If
            Return True
        End If
        ' Weekend dates are refused only while the weekend-delivery box is unchecked.
        If Not chkDonichiFlg.Checked Then
            Dim DD As Date = CDateX(txtNoki.Text)
            Select Case DD.DayOfWeek
                Case DayOfWeek.Saturday
                    MSG = "土曜日が指定されています"
                    Return False
                Case DayOfWeek.Sunday
                    MSG = "日曜日が指定されています"
                    Return False
            End Select
        End If
        Return True
    End Function
    Private Function CheckJUCHUCD() As Boolean
        ' A zero or empty code is allowed and clears the name, as in CheckTanto.
        If CIntX(txtJuchuCD.Value) = 0 Then
            txtJuchuName.Text = ""
            Return True
        End If
        Dim mR() As DataRow = MTORIHIKI.Select("JUCHUCD = " & CIntX(txtJuchuCD.Value))
        If mR.Length > 0 Then
            txtJuchuName.Text = CStrX(mR(0)("JUCHUNM"))
            Return True
        End If
        txtJuchuName.Text = ""
        If SwEnter = 3 Then Return True
        MSG = "指定された受注先コードは未登録です。続行しますか？"
        If MessageBox.Show(MSG, "マスタ未登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            MSG = ""
            Return False
        End If
        Return True
    End Function
    Private Function CheckSyohinCD(aRow As Integer, value As Object, mdy As Boolean) As Boolean
        If Trim(CStrX(value)) = "" Then Return True
        ' The code goes through ReplaceX before it is placed inside the quoted filter literal.
        Dim DR() As DataRow = MSYOHIN.Select("SYOHINCD = '" & ReplaceX(CStrX(value)) & "'")
        If DR.Length > 0 Then
            ' Name, unit and price are filled from the product master only when the cell was
            ' changed. Unchanged cells are just checked for existence, and with no prompt.
            If mdy Then
                Grid(COL_HINMEI, aRow).Value = CStrX(DR(0)("HINMEI"))

                Grid(COL_TANNI, aRow).Value = CStrX(DR(0)("TANNI"))
                Grid(COL_TANKA, aRow).Value = CIntX(DR(0)("TANKA"))
            End If
            Return True
        End If
        If mdy Then
            Grid(COL_HINMEI, aRow).Value = ""

            Grid(COL_TANNI, aRow).Value = ""
            Grid(COL_TANKA, aRow).Value = 0
            If SwEnter = 3 Then Return True
            MSG = "指定された商品コードは未登録です。続行しますか？"
            If MessageBox.Show(MSG, "マスタ未登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                MSG = ""
                Return False
            End If
        End If
        Return True
    End Function

    Private Function CheckAllData(ByVal ctnr As Control, ByVal aChkKbn As Integer) As Boolean
        Dim maxTab As Integer = 0
        For Each ctl As Control In ctnr.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                If ctl.TabIndex > maxTab Then maxTab = ctl.TabIndex
            End If
        Next

        ' Boxes are checked in tab order, so focus lands on the first failing field. Containers
        ' are searched recursively.
        For i% = 0 To maxTab
            For Each ctl As Control In ctnr.Controls
                If ctl.TabIndex = i% Then
                    If TypeOf ctl Is System.Windows.Forms.TextBox Then
                        If Not CheckAllDataSub(ctl, aChkKbn) Then
                            Return False
                        End If
                    Else
                        If ctl.Controls.Count > 0 Then
                            If Not CheckAllData(ctl, aChkKbn) Then
                                Return False
                            End If
                        End If
                    End If
                End If
            Next
        Next
        SwEnter = 0
        Return True
    End Function

    Private Function CheckAllDataSub(ByVal ctrl As Object, ByVal aChkKbn As Integer) As Boolean
        SwEnter = aChkKbn
        ' Modified is cleared before the check, so a whole-form check never counts a box as just
        ' edited.
        DirectCast(ctrl, TextBox).Modified = False
        If CheckText(ctrl) Then
            Return True
        End If
        SwEnter = 0
        DirectCast(ctrl, TextBox).Focus()
        Return False
    End Function

    Private Function CheckGridAllData() As Boolean
        Dim i As Integer

        If Not CheckInputMeisai() Then Return False

        ' SwEnter 2 makes failures show messages. Passing False for modified means product codes
        ' are only checked for existence and names are not overwritten.
        SwEnter = 2
        For i = 0 To Grid.Rows.Count - 1
            If Not CheckGridText(COL_SYOHINCD, i, Grid(COL_SYOHINCD, i).Value, False) Then
                SwEnter = 0
                Grid.CurrentCell = Grid(COL_SYOHINCD, i)
                Grid.Focus()
                Return False
            End If
        Next
        SwEnter = 0

        Return True
    End Function
    Private Function CheckInputMeisai() As Boolean
        ' A detail counts as entered only when its product code is not empty.
        For i As Integer = 0 To Grid.Rows.Count - 1
            If CStrX(Grid(COL_SYOHINCD, i).Value) <> "" Then Return True
        Next
        MSG = "明細を入力してください"
        MsgBox(MSG, MsgBoxStyle.Exclamation, Me.Text)
        Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
        Grid.Focus()
        Return False
    End Function

#End Region

#Region "Text Events"
    Private Sub Text_Enter(sender As Object, e As EventArgs)
        Dim tb As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        If tb.ReadOnly Then Exit Sub
        ' Resetting Modified and SwEnter on entry means a box left without Enter is not checked.
        tb.Modified = False
        SwEnter = 0
    End Sub
    Private Sub Text_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter is swallowed and flagged, so the next validation of this box runs its field check.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SwEnter = 1
        Else
            SwData = 1
        End If
    End Sub
    Private Sub Text_Validating(sender As Object, e As CancelEventArgs)
        If Not CheckText(sender) Then e.Cancel = True
    End Sub

    Private Sub AddTextEvent(ByVal ctnr As Control)
        For Each ctl As Control In ctnr.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                AddHandler ctl.Enter, AddressOf Text_Enter
                AddHandler ctl.KeyPress, AddressOf Text_KeyPress
                AddHandler ctl.Validating, AddressOf Text_Validating
            Else
                If ctl.Controls.Count > 0 Then
                    AddTextEvent(ctl)
                End If
            End If
        Next
    End Sub
#End Region
    Private Sub radCreate_CheckedChanged(sender As Object, e As EventArgs) Handles radCreate.CheckedChanged
        If radCreate.Checked Then
            txtJuchuNo.LockText(True, False)
            SetFormLock(True)
            Me.ClearForm()
            mnuPrint.Enabled = True
            mnuPreview.Enabled = True
            txtJuchuD.Focus()
        End If
    End Sub
    Private Sub radUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles radUpdate.CheckedChanged
        If radUpdate.Checked Then
            ' Edit and reference modes disable the inputs until CheckJuchuNo loads an existing
            ' order.
            txtJuchuNo.LockText(False, False)
            SetFormLock(False)
            Me.ClearForm()
            mnuPrint.Enabled = False
            mnuPreview.Enabled = False
            txtJuchuNo.Focus()
        End If
    End Sub

    Private Sub radReference_CheckedChanged(sender As Object, e As EventArgs) Handles radReference.CheckedChanged
        If radReference.Checked Then
            txtJuchuNo.LockText(False, False)
            SetFormLock(False)
            Me.ClearForm()
            mnuPrint.Enabled = False
            mnuPreview.Enabled = False
            txtJuchuNo.Focus()
        End If
    End Sub
    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
        Try

            SwEnter = 3
            CheckTanto()
            CheckJUCHUCD()
            SwEnter = 0
            If Not CheckInputMeisai() Then Exit Sub
            MSG = "表示されている内容を印刷します。よろしいですか？"
            If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Not ChangePrint() Then Exit Sub
            If CreatePrintDt() Then
                Call PrintMain(True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    Private Sub mnuPreview_Click(sender As Object, e As EventArgs) Handles mnuPreview.Click
        Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
        Try

            SwEnter = 3
            CheckTanto()
            CheckJUCHUCD()
            SwEnter = 0
            If Not CheckInputMeisai() Then Exit Sub
            If CreatePrintDt() Then
                Call PrintMain(False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    Private Sub cmnuInsert_Click(sender As Object, e As EventArgs) Handles cmnuInsert.Click
        Dim index As Integer

        If Grid.MaxRows > MAXROWCOUNT Then Exit Sub
        index = Grid.CurrentCell.RowIndex
        Grid.Rows.Insert(index, 1)
        Grid.CurrentCell = Grid(COL_SYOHINCD, index)
    End Sub
    Private Sub cmnuDelete_Click(sender As Object, e As EventArgs) Handles cmnuDelete.Click
        Dim index As Integer

        If Grid.MaxRows < 1 Then Exit Sub
        ' The selected rows are taken before any goes: removing the current row moves the current
        ' cell, which can change the selection.
        Dim selected() As DataGridViewRow = Grid.SelectedRows.Cast(Of DataGridViewRow)().ToArray()
        For i As Integer = selected.Length - 1 To 0 Step -1
            index = selected(i).Index
            Grid.Rows.RemoveAt(index)
        Next

        ' The grid is never left without rows. After deleting everything, one blank row is
        ' restored.
        If Grid.MaxRows = 0 Then
            Grid.RowCount = 1
            Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
        Else
            Grid.CurrentCell = Grid(COL_SYOHINCD, Grid.CurrentCell.RowIndex)
        End If
        CompGoukei()
    End Sub
    Private Sub cmnuCopy_Click(sender As Object, e As EventArgs) Handles cmnuCopy.Click
        Dim index As Integer
        If Grid.SelectedRows.Count = 0 Then Exit Sub
        ' Each copy replaces the previous one. Values are snapshotted, so later edits to the
        ' source rows do not change what is pasted.
        CopiedDetails = New List(Of ClipView)()
        For i = 0 To Grid.SelectedRows.Count - 1
            index = Grid.SelectedRows(i).Index
            Dim detail = GetClipView(index)
            If Not IsNothing(detail) Then
                CopiedDetails.Add(detail)
            End If
        Next
        cmnuPaste.Enabled = (CopiedDetails.Count > 0)
    End Sub

    Private Sub cmnuPaste_Click(sender As Object, e As EventArgs) Handles cmnuPaste.Click
        If IsNothing(CopiedDetails) Or (CopiedDetails.Count = 0) Then
            Exit Sub
        End If
        ' The grid holds at most five lines. For example, 3 rows plus 3 copied rows is refused.
        If (Grid.Rows.Count + CopiedDetails.Count > MAXROWCOUNT) Then
            MSG = "５行を超えるため、貼り付けることはできません"
            MsgBox(MSG, MsgBoxStyle.Exclamation, Me.Text)
            Return
        End If

        Dim isNewAdd As Boolean = False
        If (Grid.RowCount = 1) Then
            isNewAdd = True
        End If

        Dim index As Integer = Grid.CurrentRow.Index
        If index > -1 Then
            Dim n As Integer = Grid.Rows.Count
            Dim m As Integer = CopiedDetails.Count
            Dim k As Integer = MAXROWCOUNT - n
            Dim s As Integer
            If m > k Then
                s = m - k
            Else
                s = 0
            End If
            For i As Integer = s To m - 1
                Grid.Rows.Insert(index, 1)
                With Grid.Rows(index)
                    .Cells(COL_SYOHINCD).Value = CopiedDetails(i).SYOHINCD
                    .Cells(COL_HINMEI).Value = CopiedDetails(i).HINMEI
                    .Cells(COL_SURYO).Value = CopiedDetails(i).SURYO
                    .Cells(COL_TANNI).Value = CopiedDetails(i).TANNI
                    .Cells(COL_TANKA).Value = CopiedDetails(i).TANKA
                    .Cells(COL_KINGAKU).Value = CopiedDetails(i).KINGAKU
                End With
            Next
        End If
        CompGoukei()
        Grid.CurrentCell = Grid(COL_SYOHINCD, index)
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        MSG = "入力中の内容をキャンセルします。よろしいですか？"
        If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        InitDisp()
        txtJuchuD.Focus()
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        If Not btnUpdate.Enabled Then Exit Sub
        Try
            Grid.CurrentCell = Grid(COL_SYOHINCD, 0)
            ' Runs the name lookups silently, so unknown codes do not prompt at save time. Every
            ' box is then checked in tab order, and the grid needs at least one detail line.
            SwEnter = 3
            CheckTanto()
            CheckJUCHUCD()
            SwEnter = 0
            If Not CheckAllData(Me, 3) Then Exit Sub
            If Not CheckGridAllData() Then Exit Sub
            MSG = "登録します。よろしいですか？"
            If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '★upddataを作成 
            UpdateData()

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MSG = "登録しました。"
            MsgBox(MSG, MsgBoxStyle.Information, Me.Text)
            ' Started with argument 1, the list window opened in InitApp is refreshed after each
            ' save.
            If Commands = 1 Then frmDisp.Dispdata()
            Call InitDisp()
        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#Region "GRID Event"

    Private Sub Grid_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid.CellMouseClick
        If e.Button = MouseButtons.Right Then
            ' The row menu opens only on a right click in a row header. Insert and paste are
            ' disabled once five rows exist.
            If e.ColumnIndex = -1 And e.RowIndex > -1 Then
                If Grid.MaxRows >= MAXROWCOUNT Then
                    cmnuInsert.Enabled = False
                    cmnuPaste.Enabled = False
                Else
                    cmnuInsert.Enabled = True
                    If CopiedDetails Is Nothing Then
                        cmnuPaste.Enabled = False
                    Else
                        cmnuPaste.Enabled = (CopiedDetails.Count > 0)
                    End If
                End If
                ContextMenuStrip1.Show(Cursor.Position, ToolStripDropDownDirection.BelowRight)
            End If
        End If
    End Sub

    Private Sub Grid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.Enter
        SwEnter = 0
    End Sub
    Private Sub Grid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEnter
        SwEnter = 0
    End Sub
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Call EditGridText(Grid, e.ColumnIndex, e.RowIndex)
    End Sub
    Private Sub Grid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Grid.CellPainting
        ' Row headers show 1-based two-digit numbers, so row index 0 is drawn as "01". The
        ' top-left corner shows "No.".
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim rect As Rectangle = e.CellBounds
            rect.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, Format(e.RowIndex + 1, "00"), e.CellStyle.Font, rect, _
                e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        ElseIf e.ColumnIndex < 0 And e.RowIndex < 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim rect As Rectangle = e.CellBounds
            rect.Inflate(-2, -2)
            Using noFont As New Font("ＭＳ 明朝", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
                TextRenderer.DrawText(e.Graphics, "No.", noFont, rect, _
                    e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            End Using
            e.Handled = True
        End If
    End Sub
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        If TypeOf e.Control Is GridTextEditingControl Then
            Dim tb As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            ' The editing control is reused between cells. Removing the handlers first keeps each
            ' one attached only once.
            RemoveHandler tb.KeyPress, AddressOf GridText_KeyPress
            RemoveHandler tb.PreviewKeyDown, AddressOf GridText_PreviewKeyDown
            RemoveHandler tb.Validating, AddressOf GridText_Validating
            RemoveHandler tb.Validated, AddressOf GridText_Validated
            AddHandler tb.KeyPress, AddressOf GridText_KeyPress
            AddHandler tb.PreviewKeyDown, AddressOf GridText_PreviewKeyDown
            AddHandler tb.Validating, AddressOf GridText_Validating
            AddHandler tb.Validated, AddressOf GridText_Validated
        End If
    End Sub
    Private Sub GridText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call CheckGridKeyPress(sender, e)
    End Sub
    Private Sub GridText_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
        If e.KeyData = Keys.Enter Then
            If TypeOf sender Is GridTextEditingControl Then
                ' Set before the check so that a failure shows its message. On failure the editor
                ' keeps focus with its text selected.
                SwEnter = 1
                Dim c As Integer = Grid.CurrentCellAddress.X
                Dim r As Integer = Grid.CurrentCellAddress.Y
                Dim ctl As GridTextEditingControl = CType(sender, GridTextEditingControl)
                If CheckGridText(c, r, ctl.Text, ctl.Modified) Then
                    Call SelectNextCell(Grid, True)
                Else
                    SwEnter = 0
                    Dim tb As System.Windows.Forms.TextBox = CType(Grid.EditingControl, System.Windows.Forms.TextBox)
                    tb.SelectAll()
                End If
            ElseIf TypeOf sender Is DataGridViewComboBoxEditingControl Then
                Call SelectNextCell(Grid, True)
            End If
        End If
    End Sub
    Private Sub GridText_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim ctl As GridTextEditingControl = CType(sender, GridTextEditingControl)
        If ctl.Modified Then
            SwData = 1
            ' Tag "1" marks the row as changed by the user.
            Grid.Rows(Grid.CurrentCellAddress.Y).Tag = "1"
        End If
        ' When Enter was pressed, GridText_PreviewKeyDown has already run CheckGridText for this
        ' cell, so it is not checked twice. The result here never cancels validation.
        If SwEnter = 1 Then Exit Sub
        Dim C As Integer = Grid.CurrentCellAddress.X
        Dim R As Integer = Grid.CurrentCellAddress.Y
        CheckGridText(C, R, ctl.Text, ctl.Modified)
    End Sub
    Private Sub GridText_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctl As GridTextEditingControl = CType(sender, GridTextEditingControl)
        Dim i As Integer = Grid.CurrentCellAddress.X
        Dim s As String = Grid.Columns(i).Name
        ' The amount is recomputed only when the product code, quantity or price actually changed.
        If Not ctl.Modified Then Exit Sub
        If s = "商品コード" Then
            CompKingaku()
        ElseIf s = "数量" Then
            CompKingaku()
        ElseIf s = "単価" Then
            CompKingaku()
        End If
    End Sub

    Private Function CheckGridText(cl As Integer, rw As Integer, value As Object, mdy As Boolean) As Boolean

        If Grid(cl, rw).ReadOnly Then Return True
        Dim s As String = Grid.Columns(cl).Name
        Dim bln As Boolean = True

        If s = "商品コード" Then
            bln = CheckSyohinCD(rw, value, mdy)
        ElseIf s = "数量" Then
            If mdy Then
                ' Only a changed quantity of 100 or more asks for confirmation. Answering No
                ' clears MSG, so no second box appears.
                If CIntX(value) >= 100 Then
                    MSG = "在庫が不足しています。続行しますか？"
                    If MessageBox.Show(MSG, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                        MSG = ""
                        bln = False
                    End If
                End If
            End If
        ElseIf s = "単価" Then
            ' Checking the unit price on the last row adds an empty row while there are fewer than
            ' five. For example, leaving the price of row 3 adds row 4.
            If rw = Grid.MaxRows - 1 And Grid.MaxRows < MAXROWCOUNT Then
                Grid.Rows.Add()
            End If
        End If
        ' With SwEnter at 0, a failed check still returns True. Only Enter-driven checks (1),
        ' whole-grid checks (2) or silent checks (3) can block, and only they show MSG.
        If bln = False And SwEnter > 0 Then
            If Trim(MSG) <> "" Then
                MsgBox(MSG, MsgBoxStyle.Exclamation, Me.Text)
            End If
            Return bln
        End If
        Return True
    End Function
    Private Sub CompGoukei()
        Dim Suryo As Integer
        Dim Kingaku As Decimal

        For i = 0 To Grid.Rows.Count - 1
            ' Totals are rebuilt from every row each time, so deleted or pasted rows are
            ' reflected.
            Suryo += CIntX(Grid(COL_SURYO, i).EditedFormattedValue)
            Kingaku += CDecX(Grid(COL_KINGAKU, i).EditedFormattedValue)
        Next
        txtSumSuryo.Value = Suryo
        txtSumKingaku.Value = Kingaku
    End Sub
    Private Sub CompKingaku()
        Dim SubRow As Integer = Grid.CurrentCell.RowIndex
        ' EditedFormattedValue includes a value still being typed. For example, quantity 3 and
        ' price 1,200 give an amount of 3,600.
        Dim Suryo As Decimal = CDecX(Grid(COL_SURYO, SubRow).EditedFormattedValue)
        Dim Tanka As Decimal = CDecX(Grid(COL_TANKA, SubRow).EditedFormattedValue)
        Grid(COL_KINGAKU, SubRow).Value = Tanka * Suryo
        CompGoukei()
    End Sub

#End Region
    Private Sub UpdateData()
        Dim DT As DataTable = DJUCHU

        Dim Datarows() As DataRow
        Dim DR As DataRow
        Dim RenbanS As Integer = 0


        If radUpdate.Checked Then
            ' Editing replaces the order: every existing row with this number is removed, then the
            ' grid rows are added again.
            Datarows = DT.Select("JUCHUNO=" & CIntX(txtJuchuNo.Value))
            For Each DR In Datarows
                DT.Rows.Remove(DR)
            Next
        Else
            ' Create and reference modes both take the next number. It starts from 0 at InitApp,
            ' so the first saved order in a session gets 1.
            JUCHUNO += 1
            txtJuchuNo.Value = JUCHUNO
        End If

        For i = 0 To Grid.RowCount - 1
            If CStrX(Grid(COL_SYOHINCD, i).Value) = "" Then Continue For
            RenbanS += 1
            DT.Rows.Add()
            DR = DT.Rows(DT.Rows.Count - 1)


            If radCreate.Checked Then
                DR("KBN") = "新規"
            ElseIf radUpdate.Checked Then
                DR("KBN") = "修正"
            Else
                DR("KBN") = "参照"
            End If

            DR("JUCHUNO") = txtJuchuNo.Value
            DR("JUCHUD") = txtJuchuD.Text
            DR("CHIKU") = cmbChiku.Text
            DR("TANTOCD") = CIntX(txtTantoCD.Value)
            DR("TANTONM") = txtTantoName.Text
            DR("JUCHUCD") = CIntX(txtJuchuCD.Value)
            DR("JUCHUNM") = txtJuchuName.Text
            DR("KENMEI") = txtKenmei.Text
            DR("LINENO") = RenbanS

            DR("SYOHINCD") = CStrX(Grid(COL_SYOHINCD, i).Value)
            DR("HINMEI") = CStrX(Grid(COL_HINMEI, i).Value)
            DR("SURYO") = CIntX(Grid(COL_SURYO, i).Value)
            DR("TANNI") = CStrX(Grid(COL_TANNI, i).Value)
            DR("TANKA") = CIntX(Grid(COL_TANKA, i).Value)
            DR("KINGAKU") = CDecX(Grid(COL_KINGAKU, i).Value)
            ' Order totals are repeated on every detail row.
            DR("SUMSURYO") = CDecX(txtSumSuryo.Value)
            DR("SUMKINGAKU") = CDecX(txtSumKingaku.Value)
            If chkDonichiFlg.Checked Then
                DR("DONICHIFLG") = "TRUE"
            Else
                DR("DONICHIFLG") = "FALSE"
            End If
            DR("NOKI") = txtNoki.Text


            DR("BIKO1") = txtBiko1.Text
            DR("BIKO2") = txtBiko2.Text
            DR("BIKO3") = txtBiko3.Text
            DR = Nothing
        Next

    End Sub
    Private Sub SetFormLock(ByVal inLockKbn As Boolean)
        For Each ctl As Control In Me.Controls
            If Not TypeOf ctl Is System.Windows.Forms.Label And Not TypeOf ctl Is System.Windows.Forms.MenuStrip Then
                ' Labels, the menu, the order number, the mode panel, and Cancel and Exit keep
                ' their state. Everything else follows inLockKbn.
                If Not ctl Is txtJuchuNo And Not ctl Is Panel1 And Not ctl Is btnCancel And Not ctl Is btnExit Then
                    ctl.Enabled = inLockKbn
                End If
            End If
        Next
    End Sub
    Private Sub InitCmbChiku()
        cmbChiku.DataSource = MCHIKU
        cmbChiku.DisplayMember = "CHIKU"
    End Sub
    Private Function GetClipView(ByVal rowIndex As Integer) As ClipView
        If Grid.Rows Is Nothing Or rowIndex < 0 Or rowIndex >= Grid.RowCount Then
            Return New ClipView()
        End If
        Dim DetailClip As New ClipView()
        DetailClip.SYOHINCD = CStrX(Grid(COL_SYOHINCD, rowIndex).EditedFormattedValue)
        DetailClip.HINMEI = CStrX(Grid(COL_HINMEI, rowIndex).EditedFormattedValue)
        DetailClip.SURYO = CIntX(Grid(COL_SURYO, rowIndex).EditedFormattedValue)
        DetailClip.TANNI = CStrX(Grid(COL_TANNI, rowIndex).EditedFormattedValue)
        DetailClip.TANKA = CIntX(Grid(COL_TANKA, rowIndex).EditedFormattedValue)
        DetailClip.KINGAKU = CDecX(Grid(COL_KINGAKU, rowIndex).EditedFormattedValue)
        Return DetailClip
    End Function
    Private Function CreatePrintDt() As Boolean
        Dim DR As DataRow
        Dim RenbanS As Integer = 0

        Try
            '印刷DT作成
            ' The print table takes DJUCHU's columns but is filled from the screen, so printing
            ' and preview show unsaved input.
            PrintDt = DJUCHU.Clone

            For i = 0 To Grid.RowCount - 1
                If CStrX(Grid(COL_SYOHINCD, i).Value) = "" Then Continue For
                RenbanS += 1
                PrintDt.Rows.Add()
                DR = PrintDt.Rows(PrintDt.Rows.Count - 1)

                If radCreate.Checked Then
                    DR("KBN") = "新規"
                ElseIf radUpdate.Checked Then
                    DR("KBN") = "修正"
                Else
                    DR("KBN") = "参照"
                End If

                DR("JUCHUNO") = txtJuchuNo.Value
                DR("JUCHUD") = txtJuchuD.Text
                DR("CHIKU") = cmbChiku.Text
                DR("TANTOCD") = CIntX(txtTantoCD.Value)
                DR("TANTONM") = txtTantoName.Text
                DR("JUCHUCD") = CIntX(txtJuchuCD.Value)
                DR("JUCHUNM") = txtJuchuName.Text
                DR("KENMEI") = txtKenmei.Text
                DR("LINENO") = RenbanS

                DR("SYOHINCD") = CStrX(Grid(COL_SYOHINCD, i).Value)
                DR("HINMEI") = CStrX(Grid(COL_HINMEI, i).Value)
                DR("SURYO") = CIntX(Grid(COL_SURYO, i).Value)
                DR("TANNI") = CStrX(Grid(COL_TANNI, i).Value)
                DR("TANKA") = CIntX(Grid(COL_TANKA, i).Value)
                DR("KINGAKU") = CDecX(Grid(COL_KINGAKU, i).Value)
                DR("SUMSURYO") = CDecX(txtSumSuryo.Value)
                DR("SUMKINGAKU") = CDecX(txtSumKingaku.Value)
                If chkDonichiFlg.Checked Then
                    DR("DONICHIFLG") = "TRUE"
                Else
                    DR("DONICHIFLG") = "FALSE"
                End If
                DR("NOKI") = txtNoki.Text


                DR("BIKO1") = txtBiko1.Text
                DR("BIKO2") = txtBiko2.Text
                DR("BIKO3") = txtBiko3.Text
                DR = Nothing
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
    Private Sub PrintMain(ByVal aMode As Boolean)

        ' True prints straight away with no printer dialog. False opens the preview window
        ' modally.
        If aMode Then
            Dim rpt As GrapeCity.ActiveReports.SectionReport = New arMain1
            rpt.Run(False)
            rpt.Document.Printer.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
            GrapeCity.ActiveReports.PrintExtension.Print(rpt.Document, False, False, False)
        Else
            Dim frm As New frmPreview()
            frm.ShowDialog()
        End If

    End Sub


End Class
