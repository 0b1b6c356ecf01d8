Imports torbeMex

''' <summary>What frmMain and frmDisp do, through their own handlers and sample data.</summary>
Public Class ProgramTests
    ''' <summary>
    ''' Returns the lines saved in the shared DJUCHU table for one order number, sorted by LINENO so
    ''' that index 0 is the first line. An unused number gives an empty array.
    ''' </summary>
    Private Shared Function Rows(ByVal no As Integer) As DataRow()
        Return MyModule.DJUCHU.Select("JUCHUNO=" & no, "LINENO")
    End Function

    ''' <summary>
    ''' Clicks the update button and answers both the confirmation box and the box that follows it
    ''' with OK. If more boxes open, Answering reuses the last answer for them.
    ''' </summary>
    Private Shared Sub Save(ByVal frm As frmMain)
        Ui.Answering(Sub() frm.btnUpdate.PerformClick(), DialogResult.OK, DialogResult.OK)
    End Sub

    ''' <summary>
    ''' Checks the state the form starts in: create mode, today's date in yyyy/MM/dd form, and the
    ''' district master loaded in table order with its first row preselected. The grid holds a
    ''' single empty row, and DJUCHU holds the eight lines of the built-in sample data.
    ''' </summary>
    <Fact>
    Public Sub StartOpensNewOrderWithToday()
        Dim frm As frmMain = Ui.StartMain()
        Try
            Assert.True(frm.radCreate.Checked)
            Assert.Equal(Format(Now, "yyyy/MM/dd"), frm.txtJuchuD.Text)
            Assert.Equal({"東京", "大阪", "名古屋"}, MyModule.MCHIKU.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
            Assert.Equal("東京", frm.cmbChiku.Text)
            Assert.Equal(1, frm.Grid.MaxRows)
            Assert.Equal(8, MyModule.DJUCHU.Rows.Count)
        Finally
            Ui.CloseMain(frm)
        End Try
        ' CloseMain answered the exit prompt inside Finally, so Messages now holds only that
        ' prompt. This proves that closing asks exactly once.
        Assert.Equal({"終了します。よろしいですか？"}, Ui.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub ListWindowOpensWithArgumentOneAndIsRefreshedAfterSave()
        Dim frm As frmMain = Ui.StartMain()
        Try
            ' Writing 1 into the private Commands field and running InitApp again makes frmMain
            ' open the default frmDisp instance, whose grid starts with no rows.
            frm.GetType().GetField("Commands", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, 1)
            Ui.CallPrivate(frm, "InitApp")
            Assert.True(Global.torbeMex.My.MyProject.Forms.frmDisp.Visible)
            Assert.Equal(0, Global.torbeMex.My.MyProject.Forms.frmDisp.Grid.MaxRows)
            Ui.EnterCell(frm, 0, 0, "AMC001")
            Ui.EnterCell(frm, 2, 0, "2")
            ' After the save, the list window gains the new line without being reopened, with the
            ' product code in its column 10.
            Save(frm)
            Assert.Equal(1, Global.torbeMex.My.MyProject.Forms.frmDisp.Grid.MaxRows)
            Assert.Equal("AMC001", Global.torbeMex.My.MyProject.Forms.frmDisp.Grid(10, 0).Value)
        Finally
            ' Disposing the default instance lets a later test that reaches My.Forms.frmDisp get a
            ' fresh window.
            Global.torbeMex.My.MyProject.Forms.frmDisp.Dispose()
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub NewOrderLooksUpMastersComputesAmountsAndSavesUnderNextNumber()
        Dim frm As frmMain = Ui.StartMain()
        Try
            ' EnterText returns True only when validation lets focus leave the box. A known staff
            ' code fills the name box from the master.
            Assert.True(Ui.EnterText(frm, frm.txtTantoCD, "1"))
            Assert.Equal("鈴木　一郎", frm.txtTantoName.Text)
            Assert.True(Ui.EnterText(frm, frm.txtJuchuCD, "2"))
            Assert.Equal("株式会社　二番街", frm.txtJuchuName.Text)
            ' A known product code in column 0 fills the name (column 1), the unit (column 3) and
            ' the master price (column 4).
            Assert.True(Ui.EnterCell(frm, 0, 0, "TSC002"))
            Assert.Equal({"粉チーズ極上", "本", "1000"}, {CStr(frm.Grid(1, 0).Value), CStr(frm.Grid(3, 0).Value), CStr(frm.Grid(4, 0).Value)})
            Assert.True(Ui.EnterCell(frm, 2, 0, "3"))
            Assert.True(Ui.EnterCell(frm, 4, 0, "1200"))
            ' The amount in column 5 is the quantity times the typed price, 3 × 1200 = 3600, not
            ' the master price of 1000.
            Assert.Equal(3600D, CDec(frm.Grid(5, 0).Value))
            ' Entering a price on the last line appends one empty line, so the grid now has two
            ' rows.
            Assert.True(2 = frm.Grid.MaxRows, "rows after price: " & frm.Grid.MaxRows)
            Ui.EnterCell(frm, 0, 1, "AMC001")
            Ui.EnterCell(frm, 2, 1, "2")
            Assert.Equal(5D, CDec(frm.txtSumSuryo.Value))
            Assert.Equal(4200D, CDec(frm.txtSumKingaku.Value))
            Save(frm)
            Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages.ToArray())
            ' With this data, the first new order is stored under number 1, one DJUCHU row per
            ' grid line, each marked 新規.
            Dim saved As DataRow() = Rows(1)
            Assert.True(2 = saved.Length, "saved: " & saved.Length)
            Assert.Equal({"新規", "TSC002", "3600"}, {CStr(saved(0)("KBN")), CStr(saved(0)("SYOHINCD")), CStr(saved(0)("KINGAKU"))})
            ' Header fields such as the staff name are copied onto every line row, not only onto
            ' the first one.
            Assert.Equal("鈴木　一郎", saved(1)("TANTONM"))
            ' After a save the form is ready for another order. One typed code then saves as a
            ' one-line order under number 2, so the number advances with each save.
            Ui.EnterCell(frm, 0, 0, "S1")
            Save(frm)
            Assert.Single(Rows(2))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub GridCellsEditWithTheKeyFilterOfTheirColumn()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.Grid.Focus()
            frm.Grid.CurrentCell = frm.Grid(2, 0)
            frm.Grid.BeginEdit(True)
            ' The editing control carries its column's key mask in Tag. The quantity column uses
            ' "99999", and GridText_KeyPress marks a letter as handled so it is dropped, while a
            ' digit passes through.
            Dim ctl As GridTextEditingControl = Assert.IsType(Of GridTextEditingControl)(frm.Grid.EditingControl)
            Assert.Equal("99999", CStr(ctl.Tag))
            Dim letter As New KeyPressEventArgs("a"c)
            Ui.CallPrivate(frm, "GridText_KeyPress", ctl, letter)
            Assert.True(letter.Handled)
            Dim digit As New KeyPressEventArgs("7"c)
            Ui.CallPrivate(frm, "GridText_KeyPress", ctl, digit)
            Assert.False(digit.Handled)
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EnterOnThePriceOfATypedLineMovesToTheNextLine()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.Grid.Focus()
            Application.DoEvents()
            ' Four Enters, with product code 1 and quantity 4 typed along the way, walk the editor
            ' across the first line to the price column.
            Ui.TypeInCell(frm, "1")
            Ui.TypeInCell(frm, Nothing)
            Ui.TypeInCell(frm, "4")
            Ui.TypeInCell(frm, Nothing)
            Assert.Equal(New Point(4, 0), frm.Grid.CurrentCellAddress)
            ' Enter on the price of a line that has a code moves to the code column of the next
            ' line. The amount is 4 × 1,230 = 4,920, shown with separators and carried into the
            ' total.
            Ui.TypeInCell(frm, Nothing)
            Assert.Equal(New Point(0, 1), frm.Grid.CurrentCellAddress)
            Assert.Equal({"1", "袋", "1,230", "4,920"}, {CStr(frm.Grid(0, 0).FormattedValue), CStr(frm.Grid(3, 0).FormattedValue), CStr(frm.Grid(4, 0).FormattedValue), CStr(frm.Grid(5, 0).FormattedValue)})
            Assert.Equal(4920D, CDec(frm.txtSumKingaku.Value))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub UnknownCodesAskAndNoKeepsTheField()
        Dim frm As frmMain = Ui.StartMain()
        Try
            Dim ok As Boolean
            ' An unknown staff code asks whether to continue, and No keeps focus in the box.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtTantoCD, "99"), DialogResult.No)
            Assert.False(ok)
            Assert.Equal({"指定された担当者コードは未登録です。続行しますか？"}, Ui.Messages.ToArray())
            ' Yes accepts the unknown customer code and leaves its name empty.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtJuchuCD, "98"), DialogResult.Yes)
            Assert.True(ok)
            Assert.Equal("", frm.txtJuchuName.Text)
            Ui.Answering(Sub() ok = Ui.EnterCell(frm, 0, 0, "NONE"), DialogResult.No)
            Assert.False(ok)
            Assert.Equal({"指定された商品コードは未登録です。続行しますか？"}, Ui.Messages.ToArray())
            ' A quantity of 100 raises the stock warning and No keeps the cell. A quantity of 99
            ' is accepted without any box.
            Ui.Answering(Sub() ok = Ui.EnterCell(frm, 2, 0, "100"), DialogResult.No)
            Assert.False(ok)
            Assert.Equal({"在庫が不足しています。続行しますか？"}, Ui.Messages.ToArray())
            Ui.Answering(Sub() ok = Ui.EnterCell(frm, 2, 0, "99"), DialogResult.No)
            Assert.True(ok)
            Assert.Empty(Ui.Messages)
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub OrderDateAndDeliveryDateRules()
        Dim frm As frmMain = Ui.StartMain()
        Try
            Dim ok As Boolean
            ' An empty order date is refused with a single OK box.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtJuchuD, ""), DialogResult.OK)
            Assert.False(ok)
            Assert.Equal({"受注日を入力して下さい"}, Ui.Messages.ToArray())
            frm.txtJuchuD.Text = "2024/03/06"
            ' A delivery date earlier than the order date is refused outright. The same date only
            ' asks, and No keeps focus.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtNoki, "2024/03/05"), DialogResult.OK)
            Assert.False(ok)
            Assert.Equal({"受注日より前の日付は入力できません。"}, Ui.Messages.ToArray())
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtNoki, "2024/03/06"), DialogResult.No)
            Assert.False(ok)
            Assert.Equal({"納期に受注日と同じ日付が指定されています。続行しますか？"}, Ui.Messages.ToArray())
            ' Weekend delivery dates are refused while chkDonichiFlg is clear. Only the message is
            ' checked for the Sunday case.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtNoki, "2024/03/09"), DialogResult.OK)
            Assert.False(ok)
            Assert.Equal({"土曜日が指定されています"}, Ui.Messages.ToArray())
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtNoki, "2024/03/10"), DialogResult.OK)
            Assert.Equal({"日曜日が指定されています"}, Ui.Messages.ToArray())
            ' With the flag set, a weekend date passes, and so does a weekday.
            frm.chkDonichiFlg.Checked = True
            Assert.True(Ui.EnterText(frm, frm.txtNoki, "2024/03/10"))
            Assert.True(Ui.EnterText(frm, frm.txtNoki, "2024/03/11"))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub SaveChecksEveryBoxFirstAndRecoversFromAFailedUpdate()
        Dim frm As frmMain = Ui.StartMain()
        Try
            Ui.EnterCell(frm, 0, 0, "TSC002")
            ' Save runs the box checks before writing anything, so an empty order date stops it
            ' with no rows stored.
            frm.txtJuchuD.Text = ""
            Save(frm)
            Assert.Equal({"受注日を入力して下さい"}, Ui.Messages.ToArray())
            Assert.Empty(Rows(1))
            frm.txtJuchuD.Text = "2024/03/06"
            ' A read-only KENMEI column makes writing the table throw. The second box is then an
            ' error instead of the success message, and the form must come back enabled with the
            ' default cursor.
            MyModule.DJUCHU.Columns("KENMEI").ReadOnly = True
            Save(frm)
            Assert.Equal(2, Ui.Messages.Count)
            Assert.NotEqual("登録しました。", Ui.Messages(1))
            Assert.True(frm.Enabled)
            Assert.Equal(Cursors.Default, frm.Cursor)
        Finally
            ' Clearing ReadOnly here keeps the failure from spreading into later tests that share
            ' DJUCHU.
            MyModule.DJUCHU.Columns("KENMEI").ReadOnly = False
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EditLoadsAnOrderAndReplacesItsRows()
        Dim frm As frmMain = Ui.StartMain()
        Try
            ' Update mode loads an existing order: its header, five lines, the total of 6,035,500
            ' and the weekend flag.
            frm.radUpdate.Checked = True
            Assert.True(Ui.EnterText(frm, frm.txtJuchuNo, "9003"))
            Assert.Equal("2019/02/05", frm.txtJuchuD.Text)
            Assert.Equal("株式会社　ロボティック・プロセス・オートメーション・システム", frm.txtJuchuName.Text)
            Assert.Equal(5, frm.Grid.MaxRows)
            Assert.Equal(6035500D, CDec(frm.txtSumKingaku.Value))
            Assert.True(frm.chkDonichiFlg.Checked)
            ' After the last line is removed and the order saved, exactly four rows remain, all
            ' marked 修正. The stored lines are replaced by the grid's lines, not merged with them.
            frm.Grid.Rows.RemoveAt(4)
            Save(frm)
            Dim saved As DataRow() = Rows(9003)
            Assert.Equal(4, saved.Length)
            Assert.All(saved, Sub(r) Assert.Equal("修正", r("KBN")))
            frm.radUpdate.Checked = True
            Dim ok As Boolean
            ' An order number that does not exist is refused with an OK box and keeps focus.
            Ui.Answering(Sub() ok = Ui.EnterText(frm, frm.txtJuchuNo, "77"), DialogResult.OK)
            Assert.False(ok)
            Assert.Equal({"指定された受注No.は存在しません"}, Ui.Messages.ToArray())
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ALoadedCodeStaysThroughEditing()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.radUpdate.Checked = True
            Ui.EnterText(frm, frm.txtJuchuNo, "9001")
            ' Focusing the grid opens the editor on the first cell with the loaded code. Moving
            ' the current cell away commits the editor, and neither that nor the save may change
            ' the code.
            frm.Grid.Focus()
            Application.DoEvents()
            Assert.Equal("AMC001", frm.Grid.EditingControl.Text)
            frm.Grid.CurrentCell = frm.Grid(2, 1)
            Assert.Equal("AMC001", frm.Grid(0, 0).Value)
            Save(frm)
            Assert.Equal("AMC001", Rows(9001)(0)("SYOHINCD"))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub LoadedLinesAreDrawnInTheGrid()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.radUpdate.Checked = True
            Ui.EnterText(frm, frm.txtJuchuNo, "9003")
            ' Renders the grid to a bitmap and counts dark pixels inside the name cell of the
            ' second line. Each side is inset by 2 pixels to skip the grid lines, and more than 20
            ' dark pixels means text was drawn.
            Dim cell As Rectangle = frm.Grid.GetCellDisplayRectangle(1, 1, False)
            Using bmp As New Bitmap(frm.Grid.Width, frm.Grid.Height)
                frm.Grid.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                Dim dark As Integer = 0
                For x As Integer = cell.Left + 2 To cell.Right - 3
                    For y As Integer = cell.Top + 2 To cell.Bottom - 3
                        If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then dark += 1
                    Next
                Next
                Assert.True(dark > 20, "text pixels in 大自然水's cell: " & dark)
            End Using
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ReferenceSavesACopyUnderANewNumber()
        Dim frm As frmMain = Ui.StartMain()
        Try
            ' Reference mode saves the loaded lines as a new order, number 1, marked 参照. The
            ' original order keeps its two lines and their 新規 mark.
            frm.radReference.Checked = True
            Assert.True(Ui.EnterText(frm, frm.txtJuchuNo, "9001"))
            Save(frm)
            Dim copy As DataRow() = Rows(1)
            Assert.Equal(2, copy.Length)
            Assert.All(copy, Sub(r) Assert.Equal("参照", r("KBN")))
            Assert.Equal(2, Rows(9001).Length)
            Assert.Equal("新規", Rows(9001)(0)("KBN"))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RowMenuInsertsDeletesCopiesAndPastesWithinFiveLines()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.radUpdate.Checked = True
            Ui.EnterText(frm, frm.txtJuchuNo, "9001")
            frm.Grid.CurrentCell = frm.Grid(0, 0)
            ' Insert adds an empty line above the current one, giving 3 rows.
            frm.cmnuInsert.PerformClick()
            Assert.Equal(3, frm.Grid.MaxRows)
            Assert.True(String.IsNullOrEmpty(CStr(frm.Grid(0, 0).Value)))
            frm.Grid.ClearSelection()
            frm.Grid.Rows(1).Selected = True
            frm.Grid.Rows(2).Selected = True
            ' The two loaded lines are copied and pasted at the top, giving 5 rows. The total of
            ' 46,000 counts the two loaded lines twice, 2 × 23,000.
            frm.cmnuCopy.PerformClick()
            frm.Grid.CurrentCell = frm.Grid(0, 0)
            frm.cmnuPaste.PerformClick()
            Assert.Equal(5, frm.Grid.MaxRows)
            Assert.Equal(46000D, CDec(frm.txtSumKingaku.Value))
            ' A second paste would pass five lines, so it is refused with a box.
            Ui.Answering(Sub() frm.cmnuPaste.PerformClick(), DialogResult.OK)
            Assert.Equal({"５行を超えるため、貼り付けることはできません"}, Ui.Messages.ToArray())
            frm.Grid.ClearSelection()
            frm.Grid.Rows(0).Selected = True
            frm.cmnuDelete.PerformClick()
            Assert.Equal(4, frm.Grid.MaxRows)
            ' Deleting from four rows leaves 1 row, not 0, because the grid keeps one empty line.
            ' The total then drops to 0.
            For i As Integer = 1 To 4
                frm.Grid.ClearSelection()
                frm.Grid.Rows(0).Selected = True
                frm.cmnuDelete.PerformClick()
            Next
            Assert.Equal(1, frm.Grid.MaxRows)
            Assert.Equal(0D, CDec(frm.txtSumKingaku.Value))
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RightClickOnARowHeaderOpensTheMenuAndDeletesTheSelectedLines()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.radUpdate.Checked = True
            Ui.EnterText(frm, frm.txtJuchuNo, "9003")
            frm.Grid.Focus()
            Application.DoEvents()
            frm.Grid.ClearSelection()
            frm.Grid.Rows(0).Selected = True
            frm.Grid.Rows(2).Selected = True
            ' A right-click on the header of row 3, at x = 10 and 5 pixels below the row's top,
            ' leaves the selection of rows 0 and 2 as it was. The menu opens with Insert and Paste
            ' disabled.
            Dim click As New MouseEventArgs(MouseButtons.Right, 1, 10, frm.Grid.GetRowDisplayRectangle(3, False).Top + 5, 0)
            Ui.CallPrivate(frm.Grid, "OnMouseDown", click)
            Ui.CallPrivate(frm.Grid, "OnMouseClick", click)
            Assert.True(frm.ContextMenuStrip1.Visible)
            Assert.False(frm.cmnuInsert.Enabled)
            Assert.False(frm.cmnuPaste.Enabled)
            frm.ContextMenuStrip1.Close()
            ' Delete removes both selected lines. The three remaining lines give 60,021 pieces and
            ' 6,002,100, and the editor is moved onto the current cell.
            frm.cmnuDelete.PerformClick()
            Assert.Equal({"ABW002", "AJW004", "AJW005-HB1"}, Enumerable.Range(0, frm.Grid.MaxRows).Select(Function(r) CStr(frm.Grid(0, r).Value)).ToArray())
            Assert.Equal(60021D, CDec(frm.txtSumSuryo.Value))
            Assert.Equal(6002100D, CDec(frm.txtSumKingaku.Value))
            Assert.True(frm.Grid.GetCellDisplayRectangle(frm.Grid.CurrentCellAddress.X, frm.Grid.CurrentCellAddress.Y, False).Contains(frm.Grid.EditingControl.Location), "the editor stands on its cell")
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CancelClearsAfterConfirmationAndExitAsks()
        Dim frm As frmMain = Ui.StartMain()
        Try
            frm.txtKenmei.Text = "件名"
            ' A Cancel answer to the cancel prompt keeps the typed text, while OK clears it.
            Ui.Answering(Sub() frm.btnCancel.PerformClick(), DialogResult.Cancel)
            Assert.Equal("件名", frm.txtKenmei.Text)
            Ui.Answering(Sub() frm.btnCancel.PerformClick(), DialogResult.OK)
            Assert.Equal({"入力中の内容をキャンセルします。よろしいですか？"}, Ui.Messages.ToArray())
            Assert.Equal("", frm.txtKenmei.Text)
            ' Cancel on the exit prompt keeps the form open. F12 raises the same prompt through
            ' frmMain_KeyDown.
            Ui.Answering(Sub() frm.btnExit.PerformClick(), DialogResult.Cancel)
            Assert.True(frm.Visible)
            Ui.Answering(Sub() Ui.CallPrivate(frm, "frmMain_KeyDown", frm, New KeyEventArgs(Keys.F12)), DialogResult.Cancel)
            Assert.Equal({"終了します。よろしいですか？"}, Ui.Messages.ToArray())
            Assert.True(frm.MoveNextByEnter)
        Finally
            Ui.CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CsvOptionLoadsTheFilesAndFallsBackOnABrokenOne()
        ' Writes STDPRG.INI with CsvRead=TRUE next to the program and copies the sample CSV files
        ' into TempCsv there. It remembers what existed beforehand so that Finally removes only
        ' what this test made.
        Dim dir As String = Application.StartupPath
        Dim ini As String = IO.Path.Combine(dir, "STDPRG.INI")
        Dim csv As String = IO.Path.Combine(dir, "TempCsv")
        Dim source As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TempCsv")
        Dim hadIni As Boolean = IO.File.Exists(ini), hadCsv As Boolean = IO.Directory.Exists(csv)
        Try
            IO.File.WriteAllText(ini, "[Option]" & vbLf & "CsvRead=TRUE" & vbLf)
            IO.Directory.CreateDirectory(csv)
            For Each f As String In IO.Directory.GetFiles(source)
                IO.File.Copy(f, IO.Path.Combine(csv, IO.Path.GetFileName(f)), True)
            Next
            IO.File.WriteAllText(IO.Path.Combine(csv, "MCHIKU.csv"), "札幌" & vbLf & "福岡" & vbLf)
            ' With the CSV option on, CreateTempDt loads the tables from the files: the overriding
            ' two districts, 3 products and 2 order lines.
            MyModule.CreateTempDt()
            Assert.Equal(2, MyModule.MCHIKU.Rows.Count)
            Assert.Equal("福岡", MyModule.MCHIKU.Rows(1)(0))
            Assert.Equal(3, MyModule.MSYOHIN.Rows.Count)
            Assert.Equal(2, MyModule.DJUCHU.Rows.Count)
            ' A staff file with a non-numeric code makes CreateTempDt fall back to the built-in
            ' data for every table, back to 3 districts and 8 order lines.
            IO.File.WriteAllText(IO.Path.Combine(csv, "MTANTO.csv"), "x,名前" & vbLf)
            MyModule.CreateTempDt()
            Assert.Equal(3, MyModule.MCHIKU.Rows.Count)
            Assert.Equal(8, MyModule.DJUCHU.Rows.Count)
        Finally
            If Not hadIni Then IO.File.Delete(ini)
            If Not hadCsv AndAlso IO.Directory.Exists(csv) Then IO.Directory.Delete(csv, True)
            ' Reloads the tables after the INI and folder are removed, so later tests see the
            ' built-in data.
            MyModule.CreateTempDt()
        End Try
    End Sub
End Class
