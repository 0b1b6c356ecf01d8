Imports Brivevik.Control

''' <summary>The BrivevikControl library, used from a caller's form.</summary>
Public Class ControlTests
    ''' <summary>
    ''' A key counts as accepted when Handled is still False on a new KeyPressEventArgs after it has
    ''' gone through Ui.CallPrivate with "OnChar". The same args object is read back, so any change
    ''' made to it is visible to the caller.
    ''' </summary>
    Private Shared Function KeyAccepted(ByVal box As TextBox, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Ui.CallPrivate(box, "OnChar", e)
        Return Not e.Handled
    End Function

    ''' <summary>
    ''' Puts the control on a new Form and shows it, so the control has a parent and a created
    ''' window before the test uses it. The same control is returned, so a test can build and host
    ''' it in one expression.
    ''' </summary>
    Private Shared Function Hosted(Of T As Control)(ByVal ctl As T) As T
        Dim frm As New Form()
        frm.Controls.Add(ctl)
        frm.Show()
        Return ctl
    End Function

    <Fact>
    Public Sub EnterMovesToTheNextControlAndClearTextBoxReachesContainersOnlyWhenAsked()
        Dim frm As New USForm With {.MoveNextByEnter = True}
        Dim tb1 As New TextBox With {.TabIndex = 0}, tb2 As New TextBox With {.TabIndex = 1, .Text = "b"}
        Dim inner As New TextBox With {.Text = "c"}
        Dim pnl As New Panel With {.TabIndex = 2}
        pnl.Controls.Add(inner)
        frm.Controls.AddRange(New Control() {tb1, tb2, pnl})
        frm.Show()
        Try
            frm.ActiveControl = tb1
            ' Enter is sent as both the key-down and the key-press of tb1, as a real keystroke
            ' would send it. The assert then expects focus on tb2, which has the next TabIndex.
            Ui.CallPrivate(frm, "ControlKeyDown", tb1, New KeyEventArgs(Keys.Enter))
            Ui.CallPrivate(frm, "ControlKeyPress", tb1, New KeyPressEventArgs(ChrW(13)))
            Assert.Same(tb2, frm.ActiveControl)
            ' Without an argument, only the form's own text boxes are cleared: tb2 loses "b",
            ' while inner, which sits in the panel, keeps "c". Passing True reaches into the panel
            ' as well.
            frm.ClearTextBox()
            Assert.Equal("", tb2.Text)
            Assert.Equal("c", inner.Text)
            frm.ClearTextBox(True)
            Assert.Equal("", inner.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FormBoundsAndColumnWidthsSurviveARestartOfTheirProgram()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim ini As String = IO.Path.Combine(dir, "IniCaller.INI")
        ' The INI is deleted first, so the read run can find only what the write run stored. It is
        ' deleted again in Finally, so later runs start without it.
        IO.File.Delete(ini)
        Try
            Run(dir, "write")
            Dim text As String = IO.File.ReadAllText(ini)
            ' Bounds (40, 60, 500, 300) are stored as 60,40,300,500, that is top, left, height and
            ' width, followed by a 0. The grid's entry holds its two column widths in column
            ' order.
            Assert.Contains("frmCaller=60,40,300,500,0", text)
            Assert.Contains("gridCaller=120,45", text)
            ' A second process reads the file back. Rectangle.ToString of the restored bounds and
            ' the widths after AdjustColWidth must match what the first process set.
            Assert.Equal("{X=40,Y=60,Width=500,Height=300} 120,45", Run(dir, "read"))
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub

    Private Shared Function Run(ByVal dir As String, ByVal arg As String) As String
        ' UseShellExecute must be False for RedirectStandardOutput to work. IniCaller.exe is
        ' expected in the test's base directory and is run through mono.
        Dim psi As New ProcessStartInfo("mono", "IniCaller.exe " & arg) With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            ' Standard output is read to its end before WaitForExit, so the child cannot block on
            ' a full pipe. Trim drops the newline that WriteLine adds.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    <Fact>
    Public Sub RowsAndCells()
        ' With AllowUserToAddRows False, the grid has no extra new-row line, so MaxRows counts
        ' only real rows.
        Dim grid As USGrid = Hosted(New USGrid With {.AllowUserToAddRows = False})
        grid.Columns.Add("a", "a")
        grid.Columns.Add("b", "b")
        grid.Columns(1).ReadOnly = True
        grid.MaxRows = 3
        Assert.Equal(3, grid.MaxRows)
        ' MaxRows 3 makes three rows. InsertRow adds one and DeleteRow(0) removes it again.
        ' DeleteRow(7) names no row, so it returns False and the count stays at 3.
        Assert.True(grid.InsertRow())
        Assert.True(grid.DeleteRow(0))
        Assert.False(grid.DeleteRow(7))
        Assert.Equal(3, grid.MaxRows)
        ' Cell methods take the column first and the row second, as ActivateCell(0, 2) landing on
        ' row 2 shows. An out-of-range cell such as (5, 5) reads as "".
        Assert.True(grid.SetTextToCell(0, 1, "x"))
        Assert.Equal("x", grid.GetTextFromCell(0, 1))
        Assert.True(grid.SetValueToCell(0, 2, 12))
        Assert.Equal(12, grid.GetValueFromCell(0, 2))
        Assert.Equal("", grid.GetTextFromCell(5, 5))
        ' -1 stands for every column or every row. (-1, -1) colours all cells, while (1, -1)
        ' colours only column 1 in each row, which row 2 checks for both columns.
        Assert.True(grid.SetBackColorToCell(-1, -1, Color.Red))
        Assert.True(grid.Rows.Cast(Of DataGridViewRow)().All(Function(r) r.Cells(0).Style.BackColor = Color.Red AndAlso r.Cells(1).Style.BackColor = Color.Red))
        Assert.True(grid.SetForeColorToCell(1, -1, Color.Blue))
        Assert.Equal(Color.Blue, grid.Rows(2).Cells(1).Style.ForeColor)
        Assert.NotEqual(Color.Blue, grid.Rows(2).Cells(0).Style.ForeColor)
        ' Column 1 was made ReadOnly above, so it counts as locked and column 0 does not.
        Assert.True(grid.IsLockCell(1, 0))
        Assert.False(grid.IsLockCell(0, 0))
        grid.ActivateCell(0, 2)
        Assert.Equal(2, grid.CurrentCell.RowIndex)
        Dim mode As DataGridViewEditMode = grid.EditMode
        ' Activating row 9, past the last row, must leave EditMode unchanged.
        grid.ActivateCell(0, 9)
        Assert.Equal(mode, grid.EditMode)
        Assert.True(grid.DeleteAllRows())
        Assert.Equal(0, grid.MaxRows)
    End Sub

    <Fact>
    Public Sub ActiveColoursSelectAllEssentialMarkAndLock()
        Dim tb As USTextBox = Hosted(New USTextBox With {.Text = "abc", .IsEssential = True})
        ' OnEnter switches the box to ActiveBackColor. The full selection of "abc" is checked only
        ' after Application.DoEvents has run the pending messages.
        Ui.CallPrivate(tb, "OnEnter", EventArgs.Empty)
        Assert.Equal(tb.ActiveBackColor, tb.BackColor)
        Application.DoEvents()
        Assert.Equal(3, tb.SelectionLength)
        tb.Text = ""
        ' Leaving an empty box with IsEssential restores the Window colour. It also sets the
        ' required-entry message on the private _erpShowError provider, which is read here through
        ' reflection.
        Ui.CallPrivate(tb, "OnLeave", EventArgs.Empty)
        Assert.Equal(SystemColors.Window, tb.BackColor)
        Dim erp As ErrorProvider = CType(GetType(USTextBox).GetField("_erpShowError", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tb), ErrorProvider)
        Assert.Equal("この項目は必須入力項目です", erp.GetError(tb))
        tb.Text = "x"
        ' LockText(True, True) makes the box ReadOnly and takes it out of the tab order. As
        ' asserted, it also empties the text and uses ReadOnlyBackColor.
        tb.LockText(True, True)
        Assert.True(tb.ReadOnly)
        Assert.False(tb.TabStop)
        Assert.Equal("", tb.Text)
        Assert.Equal(tb.ReadOnlyBackColor, tb.BackColor)
    End Sub

    <Fact>
    Public Sub NumberKeysRangeFormatAndMinusColour()
        Dim tb As USNumberTextBox = Hosted(New USNumberTextBox With {.MaxValue = 9999, .MinValue = 0})
        ' With MinValue 0, letters, the minus sign and the dot are all refused.
        Assert.False(KeyAccepted(tb, "a"c))
        Assert.False(KeyAccepted(tb, "-"c))
        Assert.False(KeyAccepted(tb, "."c))
        tb.Text = "999"
        tb.SelectionStart = 3
        ' A key is judged by the text it would make at the caret. 999 plus 9 gives 9999, which is
        ' within MaxValue, while 9999 plus 1 would give 99991 and is refused.
        Assert.True(KeyAccepted(tb, "9"c))
        tb.Text = "9999"
        tb.SelectionStart = 4
        Assert.False(KeyAccepted(tb, "1"c))
        Dim hundred As USNumberTextBox = Hosted(New USNumberTextBox With {.MinValue = 100, .MaxValue = 999})
        ' An empty box with MinValue 100 still accepts 1, so a value below the minimum is allowed
        ' while it is being typed.
        Assert.True(KeyAccepted(hundred, "1"c))
        tb.DisplayFormat = "#,##0"
        ' DisplayFormat "#,##0" shows 1234 as 1,234. 12345 is above MaxValue 9999, so setting it
        ' leaves the text empty.
        tb.Value = 1234
        Assert.Equal("1,234", tb.Text)
        tb.Value = 12345
        Assert.Equal("", tb.Text)
        Dim neg As USNumberTextBox = Hosted(New USNumberTextBox With {.MinValue = -100, .MinusForeColor = True})
        ' MinValue -100 lets the minus sign through. After Leave, "-5" gives Value -5 and, with
        ' MinusForeColor set, red text.
        Assert.True(KeyAccepted(neg, "-"c))
        neg.Text = "-5"
        Ui.CallPrivate(neg, "OnLeave", EventArgs.Empty)
        Assert.Equal(-5D, CDec(neg.Value))
        Assert.Equal(Color.Red, neg.ForeColor)
    End Sub

    <Fact>
    Public Sub StringFilterConversionSpaceAndByteLength()
        Dim tb As USStringTextBox = Hosted(New USStringTextBox With {.AllowFormat = "A9"})
        Dim e As New KeyPressEventArgs("a"c)
        ' AllowFormat "A9" accepts a, but rewrites KeyChar to upper-case A in the same args. It
        ' refuses the hiragana あ.
        Ui.CallPrivate(tb, "OnChar", e)
        Assert.False(e.Handled)
        Assert.Equal("A"c, e.KeyChar)
        Assert.False(KeyAccepted(tb, "あ"c))
        tb.AllowSpace = False
        Assert.False(KeyAccepted(tb, " "c))
        Dim jp As USStringTextBox = Hosted(New USStringTextBox With {.LengthAsByte = True, .MaxLength = 5})
        ' With LengthAsByte, each kana counts as two bytes. あいう would need 6 of the 5 allowed
        ' bytes, so the text is cut to あい (4 bytes) and, as asserted, a space fills the last byte.
        jp.Text = "あいう"
        Assert.Equal("あい ", jp.Text)
        jp.Text = "あい"
        jp.SelectionStart = 2
        ' At the caret after あい, one a brings the total to exactly 5 bytes and is accepted. After
        ' あいa, another a would make 6 bytes and is refused.
        Assert.True(KeyAccepted(jp, "a"c))
        jp.Text = "あいa"
        jp.SelectionStart = 3
        Assert.False(KeyAccepted(jp, "a"c))
    End Sub

    <Fact>
    Public Sub DateCompletionFormatsMaskAndRange()
        Dim tb As USDateTextBox = Hosted(New USDateTextBox With {.DisplayFormat = "yyyy/MM/dd", .MinDate = "2020/01/01", .MaxDate = "2030/12/31"})
        ' On Leave, a date typed without leading zeros is padded to the display format: 2024/3/5
        ' becomes 2024/03/05. A date before MinDate is not kept as typed.
        tb.Text = "2024/3/5"
        Ui.CallPrivate(tb, "OnLeave", EventArgs.Empty)
        Assert.Equal("2024/03/05", tb.Text)
        tb.Text = "2019/12/31"
        Assert.NotEqual("2019/12/31", tb.Text)
        Assert.False(KeyAccepted(tb, "x"c))
        ' The era pattern gee shows 2024 as R06, the sixth year of Reiwa.
        tb.DisplayFormat = "gee/MM/dd"
        tb.Text = "2024/3/5"
        Ui.CallPrivate(tb, "OnLeave", EventArgs.Empty)
        Assert.Equal("R06/03/05", tb.Text)
        Dim masked As USDateTextBox = Hosted(New USDateTextBox With {.DisplayFormat = "yyyy/MM/dd", .Masked = True})
        masked.SelectionStart = 0
        ' With Masked set, typing the eight digits from position 0 fills the mask, and the slashes
        ' are stepped over.
        For Each c As Char In "20240305"
            KeyAccepted(masked, c)
        Next
        Assert.Equal("2024/03/05", masked.Text)
        masked.Select(5, 2)
        ' Delete on the selected month blanks it back to underscores and keeps the caret at 5.
        ' Leave keeps the incomplete date as it is, and text that is no date turns into the empty
        ' mask.
        Ui.CallPrivate(masked, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal("2024/__/05", masked.Text)
        Assert.Equal(5, masked.SelectionStart)
        Ui.CallPrivate(masked, "OnLeave", EventArgs.Empty)
        Assert.Equal("2024/__/05", masked.Text)
        masked.Text = "x"
        Assert.Equal("____/__/__", masked.Text)
    End Sub

    <Fact>
    Public Sub MonthFormatAndRange()
        Dim tb As USMonthTextBox = Hosted(New USMonthTextBox With {.DisplayFormat = "yyyy/MM", .MinMonth = "2020/01"})
        tb.Text = "2024/3"
        Ui.CallPrivate(tb, "OnLeave", EventArgs.Empty)
        Assert.Equal("2024/03", tb.Text)
        tb.Text = "2019/12"
        Assert.NotEqual("2019/12", tb.Text)
        Assert.False(KeyAccepted(tb, "x"c))
        Dim masked As USMonthTextBox = Hosted(New USMonthTextBox With {.Masked = True, .Text = "2024/03", .ReadOnly = True})
        masked.Select(5, 2)
        ' The box is ReadOnly, so Delete leaves the month at 03.
        Ui.CallPrivate(masked, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal("2024/03", masked.Text)
    End Sub

    <Fact>
    Public Sub ReadOnlyBoxesStillRaiseLeave()
        ' Each of the four box types must raise Leave exactly once from OnLeave, even while
        ' ReadOnly. The type name labels a failing case.
        For Each tb As TextBox In {New USNumberTextBox(), New USStringTextBox(), New USDateTextBox(), New USMonthTextBox()}
            Dim left As Integer = 0
            AddHandler Hosted(tb).Leave, Sub() left += 1
            tb.ReadOnly = True
            Ui.CallPrivate(tb, "OnLeave", EventArgs.Empty)
            Assert.True(1 = left, tb.GetType().Name)
        Next
    End Sub
End Class
