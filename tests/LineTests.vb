' Slip lines in 新規: product lookup, prices, tax, 歩積み and the footer totals, entered with real
' keys into the grid's editing control after the header is accepted.
Public Class LineTests
    Inherits FormTest

    ''' <summary>
    ''' Set by StartSlip, which each test in this class must call before using Click, Cur, Cells or
    ''' Register.
    ''' </summary>
    Private grid As GrapeCity.Win.MultiRow.GcMultiRow

    ''' <summary>Opens the screen, types 振替種別 1 and 店舗 1 and presses Enter on the empty 伝票番号.</summary>
    Private Sub StartSlip(Optional change As Action(Of clsCommDB.mclsXml初期設定) = Nothing, Optional blnReset As Boolean = True)
        ' With blnReset False, Open keeps the rows a test has already changed through Env.Reset
        ' and Exec.
        Open(change, blnReset)
        Focus("txt振替種別")
        ' Each Return moves focus on, so the first "type 1" goes into 振替種別 and the second into 店舗.
        Ui.Keys("type 1") : Ui.Keys("key Return")
        Ui.Keys("type 1") : Ui.Keys("key Return")
        Focus("txtDenp")
        ' Only after Enter on the empty 伝票番号 is the header accepted and the grid found below
        ' usable.
        Ui.Keys("key Return")
        grid = Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai")
    End Sub

    ''' <summary>Replaces the current cell's text and presses Enter.</summary>
    Private Sub Put(strValue As String)
        ' The cell is cleared with ctrl+a BackSpace, and a leading minus is sent as its own key:
        ' "-1" becomes "key ctrl+a BackSpace minus type 1".
        Ui.Keys("key ctrl+a BackSpace" & If(strValue.StartsWith("-"), " minus", "") & " type " & strValue.TrimStart("-"c)) : Ui.Keys("key Return")
    End Sub

    ''' <summary>A line: JAN, 数量, then Enter over 上代 and 下代 to the next row.</summary>
    Private Sub Line(strJAN As String, Optional strKOSU As String = "1")
        ' The two extra Returns step over 上代 and 下代, leaving the JAN cell of the next row current.
        Put(strJAN) : Put(strKOSU) : Ui.Keys("key Return Return")
    End Sub

    Private Sub Click(intRow As Integer, strCell As String)
        ' The row's top is the summed column header heights plus intRow rows of the template's
        ' height, so this holds only while every row has that height and the grid is not scrolled;
        ' the centre of the cell is then taken to screen coordinates for xdotool.
        Dim pt As Point = Ui.Run(Function()
                                     Dim c = grid(intRow, strCell)
                                     Dim y = grid.Template.ColumnHeaders.Sum(Function(s) s.Height) + intRow * grid.Template.Row.Height
                                     Return grid.PointToScreen(New Point(c.Location.X + c.Size.Width \ 2, y + c.Location.Y + c.Size.Height \ 2))
                                 End Function)
        Ui.Keys("mousemove " & pt.X & " " & pt.Y & " click 1")
    End Sub

    Private Function Cur() As String
        ' Gives "row:cell name", e.g. "1:KOSU" for the quantity of the second row.
        Return Ui.Run(Function() grid.CurrentRow.Index & ":" & grid.CurrentCell.Name)
    End Function

    Private Function Cells(intRow As Integer, ParamArray names As String()) As String()
        Return names.Select(Function(s) CStr(grid(intRow, s).Value)).ToArray()
    End Function

    ''' <summary>数量計, 原価計, 売価計.</summary>
    Private Function Footer() As String()
        ' Label texts as shown, with thousands separators, e.g. "2,700".
        Return {"lblTkosu", "lblTDkei", "lblTUkei"}.Select(Function(s) Ctl(Of Label)(s).Text).ToArray()
    End Function

    ''' <summary>F12 (confirmed) and the registered lines.</summary>
    Private Function Register(strColumns As String) As DataRow()
        ' F12's confirmation is answered by Ui's default button, since Answers is empty.
        Ui.Keys("key F12")
        Return Query("SELECT " & strColumns & " FROM IDOTZ ORDER BY GYO").Rows.Cast(Of DataRow)().ToArray()
    End Function

    <Fact>
    Public Sub Jan_WrongCheckDigitUnknownProductAndZeroStay()
        StartSlip()
        Assert.Equal("0:JAN", Cur())
        ' Both codes are refused, so the two messages arrive in this order and the cursor never
        ' leaves JAN.
        Put("4901234000019")
        Put("4901234002012")        ' kept under store 0 only: not a product of store 1
        Assert.Equal({"商品コードのチェックディジット エラー", "商品未登録"}, Messages)
        Assert.Equal("0:JAN", Cur())
        Messages.Clear()
        Line("4901234000018")
        ' Zero on the JAN of the new empty row moves on to 数量, while the same zero on a filled
        ' line below keeps both the cursor and the code.
        Put("0")                    ' the last, empty row: accepted
        Assert.Equal("1:KOSU", Cur())
        Click(0, "JAN")
        Put("0")
        Assert.Equal("0:JAN", Cur())
        Assert.Empty(Messages)
        Assert.Equal("4901234000018", CStr(grid(0, "JAN").Value))
    End Sub

    <Fact>
    Public Sub Jan_KnownProductFillsTheLineKeepsTheQuantityAndAddsARow()
        StartSlip()
        ' 3 × 下代 900 = 2,700 and 3 × 上代 1980 = 5,940 in the footer once 数量 is 3.
        Put("4901234000049")
        Assert.Equal({"Tシャツ 白 M", "大阪衣料", "TS-100", "衣料", "春夏", "白", "M", "900", "1980"},
                     Cells(0, "NM_JAN", "SIIRE_NM", "HINBAN_CD", "ITEM", "KISETU", "COLOR", "SIZE_A", "DKIN", "UKIN"))
        Assert.Equal(2, grid.RowCount)
        Assert.Equal("0:KOSU", Cur())
        Put("3")
        Assert.Equal({"3", "2,700", "5,940"}, Footer())
        Click(0, "JAN")
        ' A new code on a filled line keeps 数量 3: 4500 / 3 = 1500 and 9840 / 3 = 3280 per item,
        ' and no row is added.
        Put("4901234000063")
        Assert.Equal({"ポロシャツ 紺 L", "紺", "L", "3", "4500", "9840"}, Cells(0, "NM_JAN", "COLOR", "SIZE_A", "KOSU", "DKEI", "UKEI"))
        Assert.Equal({"3", "4,500", "9,840"}, Footer())
        Assert.Equal(2, grid.RowCount)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Jan_SameProductOnAnotherLineIsRefused()
        StartSlip()
        Line("4901234000018")
        Line("4901234000025")
        ' The third row repeats the code held on the second row (2行目), so the cursor stays on row
        ' index 2.
        Put("4901234000025")
        Assert.Equal({"既に同じ商品コードが 2行目に在ります。"}, Messages)
        Assert.Equal("2:JAN", Cur())
    End Sub

    <Fact>
    Public Sub Jan_StoreLockReadsTheProductsOfStore0()
        Env.Reset()
        ' With the lock set, a product kept only under store 1 is unknown, while one under store 0
        ' is found.
        Exec("UPDATE KAISYA SET SYOHN_TENPO_LOCK = 1")
        StartSlip(blnReset:=False)
        Put("4901234000032")        ' ノート A5: store 1 only
        Assert.Equal({"商品未登録"}, Messages)
        Put("4901234002012")
        Assert.Equal({"卓上カレンダー", "300"}, Cells(0, "NM_JAN", "DKIN"))
        Assert.Equal("0:KOSU", Cur())
    End Sub

    <Fact>
    Public Sub Jan_CheckDigitsOfEan8AndMasterErrors()
        Env.Reset()
        ' @p0 and @p1 take the two codes; the first gets 税区分 5, the second department 99.
        Exec("INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, BUMON, SIRTAX) VALUES (1, 1, @p0, '税区分5', 1, 5), (1, 1, @p1, '部門なし', 99, 0)", 4901234009998L, 4901234008885L)
        StartSlip(blnReset:=False)
        ' The four codes give the four messages in order: check digit, not registered, tax class,
        ' department.
        For Each strJAN In {"49012348", "49012347", "4901234009998", "4901234008885"}
            Put(strJAN)
        Next
        Assert.Equal({"商品コードのチェックディジット エラー", "商品未登録", "税区分不正", "部門未登録"}, Messages)
        Assert.Equal("0:JAN", Cur())
    End Sub

    <Fact>
    Public Sub Prices_RecomputeLineAndFooterTotalsTaxAndRebate()
        StartSlip()
        ' 2 × 1000 = 2,000 and 2 × 2000 = 4,000; a new 上代 2500 gives 5,000, a new 下代 1105 gives
        ' 2,210.
        Put("4901234000100")        ' クッキー詰合せ 1000 / 2000, 歩積み 10 % and 100 yen
        Put("2")
        Assert.Equal({"2", "2,000", "4,000"}, Footer())
        Put("2500")
        Assert.Equal({"2", "2,000", "5,000"}, Footer())
        Put("1105")
        Assert.Equal({"2210", "5000"}, Cells(0, "DKEI", "UKEI"))
        Assert.Equal({"2", "2,210", "5,000"}, Footer())
        Assert.Equal("1:JAN", Cur())
        Click(0, "KOSU")
        ' A negative quantity turns the totals negative and paints 数量 and 下代計 red, but not JAN.
        Put("-1")
        Assert.Equal({"-1", "-1,105", "-2,500"}, Footer())
        Assert.Equal({Color.Red, Color.Red, Color.Black}, {"KOSU", "DKEI", "JAN"}.Select(Function(s) grid(0, s).Style.ForeColor).ToArray())
        ' 下代 1105 and 上代 2500 at 10 % truncated; 歩積み: (1105 - 100) × 90 % = 904.5 → 904, the rest 101
        Dim r = Register("KOSU, DKIN, DKINS, UKINS, DKEI, SDKIN, SDKINS, BUDUMI_PKIN, BUDUMI_KIN, SDKEI, BUDUMI_PKEI")
        Assert.Single(r)
        ' Values follow the column list: 税込 下代 1105 × 1.1 = 1215.5 → 1215, 歩積み後 税込 904 × 1.1 =
        ' 994.4 → 994, and the line totals take the sign of 数量 -1.
        Assert.Equal({-1D, 1105D, 1215D, 2750D, -1105D, 904D, 994D, 101D, 100D, -904D, -101D}, r(0).ItemArray.Select(Function(v) CDec(v)).ToArray())
    End Sub

    <Fact>
    Public Sub Tax_RateSwitchesAtZDateThroughTheDepartmentAndRounds()
        ' Dates are compared as yyyyMMdd integers, so ZDATE tomorrow keeps the earlier rate and
        ' ZDATE today applies the new one.
        Dim intToday = CInt(Today.ToString("yyyyMMdd"))
        Dim intTomorrow = CInt(Today.AddDays(1).ToString("yyyyMMdd"))
        ' 端数処理, ZDATE, then per line JAN, 上代, 下代 and the stored UKINS, DKINS (and TAXKUBN)
        For Each c In {New Object() {0, intTomorrow, "4901234000018", "124", "123", "133,132,0", "4901234000094", "150", "95", "150,95,2"},
                       New Object() {1, intToday, "4901234000018", "124", "121", "137,134,0", "4901234000070", "800", "121", "840,128,1"},
                       New Object() {2, intToday, "4901234000018", "124", "125", "136,138,0"}}
            Env.Reset()
            Exec("UPDATE KAISYA SET HASU = @p0", c(0))
            Exec("UPDATE TAXMF SET ZDATE = @p0", c(1))
            ' Tax code 2 has ZDATE 0, so its 5 % applies whatever the date.
            Exec("INSERT INTO TAXMF (KAISYA, CD, ZDATE, RITU1, RITU2) VALUES (1, 2, 0, 5, 5)")
            Exec("UPDATE BUMON SET TAXNO = 2 WHERE CD = 3")     ' マグカップ's department: 5 %
            StartSlip(blnReset:=False)
            ' Each line takes four entries: JAN, then 数量 1, 上代 and 下代; the fourth item of each
            ' group is the expected stored row.
            For i = 2 To c.Length - 1 Step 4
                Put(CStr(c(i))) : Put("1") : Put(CStr(c(i + 1))) : Put(CStr(c(i + 2)))
            Next
            Dim r = Register("UKINS, DKINS, TAXKUBN")
            ' (Length - 2) \ 4 counts the lines: 10 items give 2 lines, 6 give 1.
            Assert.Equal(Enumerable.Range(0, (c.Length - 2) \ 4).Select(Function(i) CStr(c(5 + i * 4))).ToArray(),
                         r.Select(Function(x) String.Join(",", x.ItemArray.Select(Function(v) CDec(v).ToString()))).ToArray())
            ' The screen is closed so that the next case's Open starts on the reset database.
            Ui.Run(Sub() frm.Close())
        Next
    End Sub

    <Fact>
    Public Sub Lines_DeleteBoxTakesTheLineOutOfTheTotals()
        StartSlip()
        Line("4901234000018", "2")
        Line("4901234000032")
        Assert.Equal({"3", "220", "440"}, Footer())
        Click(0, "chkDelete")
        Assert.Equal({"1", "100", "200"}, Footer())
        Click(2, "JAN")
        ' The ticked line is left out of the duplicate check, so the code is accepted on row 2.
        Put("4901234000018")        ' the ticked line no longer holds the code
        Assert.Equal("2:KOSU", Cur())
        ' Row 2 is ticked before row 0 is unticked, so only one live line holds the code at any
        ' time and the totals come back to the first values.
        Click(2, "chkDelete")
        Click(0, "chkDelete")
        Assert.Equal({"3", "220", "440"}, Footer())
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Lines_StopAtTheMaximum()
        Env.Reset()
        ' With MAX_GYO 2 the second line is registered, but moving on to a third is refused with
        ' the message and the cursor stays on row 1.
        Exec("UPDATE KAISYA SET MAX_GYO = 2")
        StartSlip(blnReset:=False)
        Line("4901234000018")
        Line("4901234000025")
        Assert.Equal({"登録は最大 2行までです。  追加出来ません。"}, Messages)
        Assert.Equal("1:JAN", Cur())
        Assert.Equal(3, grid.RowCount)
    End Sub

    <Fact>
    Public Sub Cost_HiddenWhenTheSettingIsZero()
        ' Here Put("150") lands on 上代, since 下代 is skipped when hidden.
        StartSlip(Sub(ini) ini.Xml下代表示 = "0")
        Put("4901234000018") : Put("2") : Put("150")
        Assert.Equal("1:JAN", Cur())
        Click(0, "DKIN")
        Assert.Equal("1:JAN", Cur())
        Assert.Equal("", CStr(grid.Template.ColumnHeaders(0).Cells.Single(Function(x) x.Name = "ColumnHeader_DKIN").Value))
        Assert.Equal({"0", "0"}, Cells(0, "DKIN", "DKEI"))     ' the template's value, not the product's
        Assert.False(Ctl(Of Label)("lblTDkei").Visible)
        ' 売価計 300 is 2 × 150, the 上代 typed above.
        Assert.Equal({"2", "300"}, {Footer()(0), Footer()(2)})
    End Sub

End Class
