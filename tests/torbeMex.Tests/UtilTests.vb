Imports Brivevik.Common

''' <summary>Brivevik.Common.Util as a caller uses it.</summary>
Public Class UtilTests
    <Fact>
    Public Sub ShiftJisByteStrings()
        ' Byte counts follow Shift_JIS, with 2 bytes for each full-width character and 1 for each
        ' ASCII one: 2 + 2 + 3 = 7. MidB from byte 3 for 3 bytes gives 注A, and LeftB of 3 bytes
        ' cuts 注 in half, leaving a space for that byte.
        Assert.Equal(7, Util.SJISLenB("受注ABC"))
        Assert.Equal("注A", Util.SJISMidB("受注ABC", 3, 3))
        Assert.Equal("受 ", Util.SJISLeftB("受注ABC", 3))
        Assert.Equal("BC", Util.SJISRightB("受注ABC", 2))
        ' Positions are 1-based bytes. The four bytes of あい put the first b at byte 5, and a
        ' search starting at byte 6 finds the next b at byte 8.
        Assert.Equal(5, Util.SeekStrB("あいbあb", "b"))
        Assert.Equal(8, Util.SeekStrB("あいbあb", "b", 6))
        Assert.Equal("あい", Util.DivideStrB("あいう", 3, 0))
        Assert.Equal("う", Util.DivideStrB("あいう", 3, 1))
        Assert.Equal("abXXc", Util.InsertStrB("abc", "XX", 2))
        ' MoveStrLeft drops the leading space and pads to 5 bytes. MoveStrRight pads on the left
        ' to 4 bytes, 2 for あ plus 2 spaces, and gives an empty string when the text needs more
        ' bytes than allowed.
        Assert.Equal("ab   ", Util.MoveStrLeft(" ab ", 5))
        Assert.Equal("  あ", Util.MoveStrRight("あ", 4))
        Assert.Equal("", Util.MoveStrRight("あいう", 4))
    End Sub

    <Fact>
    Public Sub Conversions()
        ' GetNumStr keeps only half-width digits, minus signs and points, so a full-width １ is
        ' dropped along with the letters.
        Assert.Equal("ＡＢ１", Util.ChangeStrWide("AB1"))
        Assert.Equal("AB1", Util.ChangeStrNarrow("ＡＢ１"))
        Assert.Equal("ABC", Util.ChangeStrUpper("abC"))
        Assert.Equal("abc", Util.ChangeStrLower("AbC"))
        Assert.Equal("1-2.3", Util.GetNumStr("1-2.3円"))
        Assert.Equal("12", Util.GetNumStr("１a12"))
    End Sub

    <Fact>
    Public Sub IniFilesWriteReadRemoveAndDefaults()
        Dim ini As String = IO.Path.Combine(IO.Path.GetTempPath(), "util_test.ini")
        IO.File.Delete(ini)
        Try
            ' A missing file gives the default. Section and key names match without regard to
            ' case.
            Assert.Equal("def", Util.GetIni(ini, "Option", "CsvRead", "def"))
            Assert.NotEqual(0, Util.WriteIni(ini, "Option", "CsvRead", "TRUE"))
            Util.WriteIni(ini, "Option", "Name", "受注入力")
            Assert.NotEqual(0, Util.WriteIni(ini, "Other", "CsvRead", "x"))
            Assert.Equal("TRUE", Util.GetIni(ini, "option", "csvread"))
            Assert.Equal("受注入力", Util.GetIni(ini, "Option", "Name"))
            Assert.Equal("", Util.GetIni(ini, "Missing", "CsvRead"))
            Util.WriteIni(ini, "Option", "CsvRead", "FALSE")
            Assert.Equal("FALSE", Util.GetIni(ini, "Option", "CsvRead"))
            ' A Nothing value removes one key, and a Nothing key removes the whole section,
            ' leaving other sections alone.
            Util.WriteIni(ini, "Option", "Name", Nothing)
            Assert.Equal("gone", Util.GetIni(ini, "Option", "Name", "gone"))
            Util.WriteIni(ini, "Option", Nothing, Nothing)
            Assert.Equal("gone", Util.GetIni(ini, "Option", "CsvRead", "gone"))
            Assert.Equal("x", Util.GetIni(ini, "Other", "CsvRead"))
            ' Reading back a 2000-character value returns 1023 characters.
            Util.WriteIni(ini, "Long", "Value", New String("a"c, 2000))
            Assert.Equal(1023, Util.GetIni(ini, "Long", "Value").Length)
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub Dates()
        Assert.Equal(#3/1/2024#, Util.StartOfMonth(#3/15/2024#))
        Assert.Equal(#2/29/2024#, Util.EndOfMonth(#2/10/2024#))
        Assert.Equal("R06/03/05", Util.FormatDate(#3/5/2024#, "gee/MM/dd"))
        Assert.Equal("令和 6年 3月 5日", Util.FormatDate(#3/5/2024#, "gggze年zM月zd日"))
        Dim ok As Boolean
        Assert.Equal(#3/5/2024#, Util.String2Date("20240305", 0, ok))
        Assert.True(ok)
        ' A date that cannot exist sets ok to False.
        Util.String2Date("2024/02/30", 0, ok)
        Assert.False(ok)
        Assert.Equal(#3/1/2024#, Util.String2Month("2024/3", 0, ok))
        Assert.True(ok)
        ' A six-digit number reads as a two-digit year, month and day in the 2000s, and an
        ' eight-digit number as a full year.
        Assert.Equal(#10/1/2019#, Util.Number2Date(191001))
        Assert.Equal(#3/5/2024#, Util.Number2Date(20240305))
    End Sub

    <Fact>
    Public Sub Numbers()
        ' A positive digit count clears places left of the point, and a negative one keeps that
        ' many decimals. Mode 0 moves -1.5 toward zero to -1, while mode 2 takes halves away from
        ' zero, to 3 and -3.
        Assert.Equal(1200D, Util.Round(1234.567D, 2, 0))
        Assert.Equal(1234.57D, Util.Round(1234.567D, -2, 1))
        Assert.Equal(3D, Util.Round(2.5D, 0, 2))
        Assert.Equal(-3D, Util.Round(-2.5D, 0, 2))
        Assert.Equal(-1D, Util.Round(-1.5D, 0, 0))
        Assert.Equal(1234.5, Util.String2Double("1,234.5"))
        Assert.Equal(12.5D, Util.String2Decimal("12.5"))
        Assert.Equal(0, Util.String2Int("abc"))
        Assert.Equal("42", Util.Number2String(42))
        ' With 2 decimals, 12.34 becomes the digits 1234 zero-filled to 10 characters. The last
        ' digit carries the positive zoned sign, so 4 is written as D.
        Assert.Equal("000000123D", Util.EOSCvtZONEtoASCII(12.34D, 2, 10))
    End Sub

    <Fact>
    Public Sub Csv()
        ' Fields are quoted unless False is passed.
        Assert.Equal("""a"",""b""", Util.String2Csv({"a", "b"}, ","))
        Assert.Equal("a|b", Util.String2Csv({"a", "b"}, "|", False))
        Dim fields() As String = Nothing
        ' A quoted field may hold the separator, a trailing separator yields a final empty field,
        ' and a quote inside an unquoted field is kept as text.
        Assert.True(Util.Csv2String("1,""x,y"",", ",", fields))
        Assert.Equal({"1", "x,y", ""}, fields)
        Assert.True(Util.Csv2String("1,2""", ",", fields))
        Assert.Equal({"1", "2"""}, fields)
        Assert.True(Util.Csv2String("1,a""b""", ",", fields))
        Assert.Equal({"1", "a""b"""}, fields)
    End Sub

    <Fact>
    Public Sub WriteLogRotatesToBak()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "utillog")
        IO.Directory.CreateDirectory(dir)
        Dim log As String = IO.Path.Combine(dir, "app.log")
        Try
            ' With a limit of 10 bytes, the first two writes (6 bytes, then 12 more) both land in
            ' app.log. The third sees 18 bytes, more than 10, moves the file to app.bak and starts
            ' app.log anew.
            Assert.Equal("", Util.WriteLog(log, "first" & vbLf, 10))
            Assert.Equal("", Util.WriteLog(log, "second line" & vbLf, 10))
            Assert.Equal("", Util.WriteLog(log, "third" & vbLf, 10))
            Assert.Equal("third" & vbLf, IO.File.ReadAllText(log))
            Assert.Equal("first" & vbLf & "second line" & vbLf, IO.File.ReadAllText(IO.Path.Combine(dir, "app.bak")))
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AddressLoginNameAndShell()
        Assert.NotEqual("", Util.GetIPAddress())
        Assert.StartsWith(Environment.UserName, Util.GetLoginName())
        ' WaitShell returns 1 for a program that runs and 9 for one that cannot be started.
        Assert.Equal(1, Util.WaitShell("true"))
        Assert.Equal(9, Util.WaitShell("no-such-program-here"))
    End Sub
End Class
