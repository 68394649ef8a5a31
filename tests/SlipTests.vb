' Slips kept in IDOTZ: F12 registers, F11 finds through the slip search dialog, F7 changes, F8
' deletes (also by typing the key), F6 returns to 新規.
Public Class SlipTests
    Inherits FormTest

    ''' <summary>
    ''' Today as a yyyyMMdd integer, the same form as the S_DATE, DDATE and DELDATE values that the
    ''' tests write and compare.
    ''' </summary>
    Private ReadOnly Today8 As Integer = CInt(Date.Today.ToString("yyyyMMdd"))
    ''' <summary>The rows the slip search dialog listed (its visible columns); Nothing until it is answered.</summary>
    Private Listed As List(Of String)

    Private Function Grid() As GrapeCity.Win.MultiRow.GcMultiRow
        Return Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai")
    End Function

    Private Function Texts(ParamArray names As String()) As String()
        Return names.Select(Function(s) Ctl(Of Control)(s).Text).ToArray()
    End Function

    ''' <summary>Stores a slip of store 1, processed today, as IDOTZ rows made from the products:
    ''' lines = JAN, quantity, JAN, quantity …; the last line gets 振替種別 intFrLast, the others 1.</summary>
    Private Sub Slip(intDenp As Integer, intSeq As Integer, lines As Long(), Optional intFrLast As Integer = 1,
                     Optional intDDate As Integer = 0, Optional intKubn As Integer = 11, Optional intDelDate As Integer = 0)
        ' Each pass takes one JAN/quantity pair. For {A, 3, B, 2}, i=0 writes GYO 1 with quantity
        ' 3 and FRKUBN 1. Then i=2 writes GYO 2 with quantity 2, and because i+2 equals the length
        ' of 4 it gets intFrLast. Columns come from the SYOHN row of store 1 with that CD, so a
        ' JAN missing there inserts nothing. DKEI and UKEI are the unit prices times the quantity,
        ' and MEMO becomes 'memo' followed by the slip number, e.g. memo5. BGYO is not written,
        ' and the tests read it back as 0.
        For i = 0 To lines.Length - 1 Step 2
            Exec("INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, SEQ, KUBN, DDATE, DENP, GYO, TANTO, BUMON, SIIRE, JAN, TAXKUBN," &
                 " KOSU, DKIN, DKINS, UKIN, UKINS, DKEI, UKEI, FRKUBN, HINBAN, MEMO, DENPR, DELDATE, MKUBN)" &
                 " SELECT 1, @p0, 1, @p1, @p2, @p3, @p4, @p5, 2, BUMON, SIIRE, CD, SIRTAX, @p6, DKIN, DKINS, UKIN, UKINS," &
                 " DKIN * @p6, UKIN * @p6, @p7, HINBAN, 'memo' || @p4, 1, @p8, SETKUB FROM SYOHN WHERE KAISYA = 1 AND TENPO = 1 AND CD = @p9",
                 Today8, intSeq, intKubn, If(intDDate = 0, Today8, intDDate), intDenp, i \ 2 + 1, lines(i + 1),
                 If(i + 2 = lines.Length, intFrLast, 1), intDelDate, lines(i))
        Next
    End Sub

    ''' <summary>GYO, BGYO, JAN and quantity of the live rows of slip intDenp (0: of every slip).</summary>
    Private Function LiveRows(Optional intDenp As Integer = 0) As String()
        ' "@p0 IN (0, DENP)" is true for every row when intDenp is 0 and otherwise keeps only that
        ' slip. Rows with a nonzero DELDATE are left out, and each row becomes its values joined
        ' by spaces, e.g. "2 1 <JAN> 4".
        Return Query("SELECT GYO, BGYO, JAN, KOSU FROM IDOTZ WHERE DELDATE = 0 AND @p0 IN (0, DENP) ORDER BY GYO, BGYO", intDenp).Rows _
            .Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function

    ''' <summary>Lets the screen work until the condition holds (keys may arrive late on a busy machine).</summary>
    Private Sub WaitFor(cond As Func(Of Boolean))
        ' Polls every 100 ms for at most 20 seconds and never fails by itself; if the condition is
        ' still false, the assertion that follows reports it.
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do Until Ui.Run(cond) OrElse sw.ElapsedMilliseconds > 20000
            Ui.Pump(100)
        Loop
        ' One more pump lets the screen finish the work that arrives together with the awaited
        ' change.
        Ui.Pump(100)
    End Sub

    Private Sub Press(strKey As String, until As Func(Of Boolean))
        Ui.Keys("key " & strKey)
        WaitFor(until)
    End Sub

    Private Sub Press(strKey As String, strMode As String)
        ' Waits until the mode label shows the expected mode name.
        Press(strKey, Function() Ctl(Of Control)("lbl処理区分").Text = strMode)
    End Sub

    ''' <summary>
    ''' Builds a wait condition on part of the status bar text, e.g. "しました" after a successful F12.
    ''' </summary>
    Private Function Status(strPart As String) As Func(Of Boolean)
        Return Function() StatusText().Contains(strPart)
    End Function

    ''' <summary>F11, answering the slip search dialog: notes its rows and chooses slip intDenp
    ''' (cancels when it is not listed).</summary>
    Private Sub Search(intDenp As Integer)
        ' Cleared first so that the wait at the end returns only after this search's dialog has
        ' been answered.
        Listed = Nothing
        Ui.Dialog = Function(f As Form)
                        If Not TypeOf f Is FrmDENP_Get.mFrmDENP_Get Then Return False
                        Dim dgv = Ui.Find(Of DataGridView)(f, "dgvList")
                        Dim rows = dgv.Rows.Cast(Of DataGridViewRow)().ToList()
                        ' Search(0) is used to cancel on purpose while still recording what the
                        ' dialog listed.
                        Dim row = rows.FirstOrDefault(Function(r) CInt(r.Cells("DENP").Value) = intDenp)
                        If row IsNot Nothing Then dgv.CurrentCell = row.Cells(0)
                        Ui.Find(Of Button)(f, If(row Is Nothing, "btnCancel", "btnOK")).PerformClick()
                        ' Recorded after the button click; only the first seven columns, as
                        ' formatted text, go into Listed.
                        Listed = rows.Select(Function(r) String.Join(" ", Enumerable.Range(0, 7).Select(Function(c) r.Cells(c).FormattedValue))).ToList()
                        Return True
                    End Function
        Press("F11", Function() Listed IsNot Nothing)
    End Sub

    ''' <summary>Accepts a new slip's header as typed: 振替種別 1, 店舗 1, the memo, Enter through
    ''' the dates and on the empty 伝票番号; then enters the lines (JAN, quantity …).</summary>
    Private Sub EnterSlip(strMemo As String, ParamArray lines As Long())
        Focus("txt振替種別")
        ' 振替種別 1, Return, store 1, then two Returns to reach the memo field.
        Ui.Keys("type 1") : Ui.Keys("key Return") : Ui.Keys("type 1") : Ui.Keys("key Return Return")
        If strMemo <> "" Then Ui.Keys("type " & strMemo)
        Ui.Keys("key Return Return Return Return")
        ' The four Returns should carry focus into the detail grid; entry of the lines waits for
        ' that.
        WaitFor(Function() Grid().ContainsFocus)
        For i = 0 To lines.Length - 1 Step 2
            ' JAN, Return, quantity, then three Returns to leave the line so that the next one
            ' starts on a new row.
            Ui.Keys("type " & lines(i)) : Ui.Keys("key Return")
            Ui.Keys("type " & lines(i + 1)) : Ui.Keys("key Return Return Return")
        Next
        ' The grid holds one row per line plus the empty new row, e.g. two lines give 3 rows.
        WaitFor(Function() Grid().RowCount = lines.Length \ 2 + 1)
    End Sub

    <Fact>
    Public Sub Register_F12StoresTheLinesWithTheSetComponents()
        Open()
        Focus("chkPrint")
        ' Space toggles the print box; the slip is expected to be stored with DENPR 1.
        Ui.Keys("key space")
        EnterSlip("gift", 4901234000018, 3, 4901234001008, 2)
        ' The first F12 asks for confirmation. Answering No must write nothing and leave the two
        ' lines and the new row in the grid.
        Answers.Enqueue(DialogResult.No)
        Press("F12", Function() Messages.Count > 0)
        Assert.Contains("新規登録処理", Messages.Single())
        Assert.Empty(LiveRows())
        Assert.Equal(3, Grid().RowCount)

        ' The second F12 should register slip 1 and then clear both the grid and the slip number.
        Press("F12", Status("しました"))
        Assert.Equal("伝票番号 :   1 を新規登録しました。", StatusText())
        Assert.Equal({0, ""}, {Grid().RowCount, Ctl(Of Control)("txtDenp").Text})
        ' the set line (2 sets) is kept with its components: 2 towels and 1 soap per set
        Assert.Equal({"1 0 4901234000018 3", "2 0 4901234001008 2", "2 1 4901234001015 4", "2 2 4901234001022 2"}, LiveRows())
        ' A single distinct row means all four stored rows share the same header values, including
        ' the screen's own PGMID.
        Dim dtb = Query("SELECT DISTINCT KAISYA, S_DATE, TENPO, SEQ, KUBN, DENP, TNMTNO, PGMID, MEMO, DENPR, TANTO FROM IDOTZ")
        Assert.Equal({1L, CLng(Today8), 1L, 1L, 11L, 1L, 1L, "H0407MH", "gift", 1L, 1L}, dtb.Rows.Cast(Of DataRow)().Single().ItemArray)
        ' Each entered line gets FRKUBN 1, while each generated set component (BGYO above 0) gets
        ' 0.
        Assert.Equal({1, 1, 0, 0}, Codes("SELECT FRKUBN FROM IDOTZ ORDER BY GYO, BGYO"))
    End Sub

    <Fact>
    Public Sub Register_RefusesAnEmptyGridAndANumberAlreadyUsed()
        Open()
        ' With no lines, the grid has only its new row, and F12 refuses it.
        EnterSlip("")
        Press("F12", Function() Messages.Count > 0)
        Assert.StartsWith("データが完全に入力されていません。", Messages.Single())
        Messages.Clear()
        Ui.Keys("type 4901234000032") : Ui.Keys("key Return") : Ui.Keys("type 1") : Ui.Keys("key Return")
        ' Slip 1 is written straight to IDOTZ after the screen has taken its number, so F12 finds
        ' the number already used. The row written here stays the only live row.
        Slip(1, 1, {4901234000018, 1})
        Press("F12", Function() Messages.Count > 0)
        Assert.StartsWith("既にこの伝票はあります。", Messages.Single())
        Assert.Equal({"1 0 4901234000018 1"}, LiveRows())
    End Sub

    <Fact>
    Public Sub Change_F11ShowsTheChosenSlipAndF12ReplacesItsLines()
        ' Env.Reset followed by Open(blnReset:=False) keeps the rows inserted below.
        Env.Reset()
        Slip(5, 1, {4901234000018, 3, 4901234001008, 2})
        Exec("INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, SEQ, KUBN, DDATE, DENP, GYO, BGYO, JAN, KOSU) VALUES (1, @p0, 1, 1, 11, @p0, 5, 2, 1, 4901234001015, 4)", Today8)
        ' Slips 8 (deleted), 9 (振替種別 88) and 10 (区分 12) must stay out of the list. Only slips 6
        ' and 5 qualify.
        Slip(6, 2, {4901234000070, 1})
        Slip(8, 3, {4901234000070, 1}, intDelDate:=Today8)
        Slip(9, 4, {4901234000070, 1}, intFrLast:=88)
        Slip(10, 5, {4901234000070, 1}, intKubn:=12)
        Open(blnReset:=False)
        Press("F7", "変更")
        Search(5)
        ' live slips of 区分 11 whose 振替種別 is offered, newest number first
        Dim strDay = Date.Today.ToString("yyyy/MM/dd")
        Assert.Equal({strDay & " " & strDay & " 6 1 本店 1 店間移動 山田 太郎 1", strDay & " " & strDay & " 5 1 本店 1 店間移動 山田 太郎 5"}, Listed)
        ' The memo "memo5" comes from Slip's 'memo' || DENP.
        Assert.Equal({"5", "1", "1", "店間移動", "2", "memo5"}, Texts("txtDenp", "txtTenpo", "txt振替種別", "lbl振替種別NM", "txtTanto", "txtBiko"))
        Assert.True(Ctl(Of CheckBox)("chkPrint").Checked)
        Assert.Equal({3, "ボールペン 黒", "タオルギフトセット"}, {CObj(Grid().RowCount), Grid()(0, "NM_JAN").Value, Grid()(1, "NM_JAN").Value})
        ' Total quantity 3 + 2 = 5. Component rows are not counted as separate lines.
        Assert.Equal({"5", "3,360"}, Texts("lblTkosu", "lblTUkei"))
        ' In change mode the key fields of the slip are locked.
        Assert.Equal({False, False, False, False, False}, {"cboKUBUN", "txt振替種別", "txtTenpo", "txtSDate", "txtDenp"}.Select(Function(s) Ctl(Of Control)(s).Enabled).ToArray())

        ' Return moves into the first line's quantity, and typing 7 replaces its 3.
        Ui.Keys("key Return") : Ui.Keys("type 7") : Ui.Keys("key Return")
        Press("F12", Status("しました"))
        Assert.Equal("伝票番号 :   5 を変更登録しました。", StatusText())
        ' the set line's components are made anew, not added to the old ones
        Assert.Equal({"1 0 4901234000018 7", "2 0 4901234001008 2", "2 1 4901234001015 4", "2 2 4901234001022 2"}, LiveRows(5))
        ' The changed slip keeps its SEQ, so no second sequence is made.
        Assert.Equal({1}, Codes("SELECT DISTINCT SEQ FROM IDOTZ WHERE DENP = 5"))
    End Sub

    <Fact>
    Public Sub Modes_CancelledSearchKeepsTheScreenAndF6ReturnsToNew()
        Env.Reset()
        Slip(5, 1, {4901234000018, 3})
        Open(blnReset:=False)
        For Each strMode In {"変更", "削除"}
            ' In each mode the typed store narrows the search: store 1 lists slip 5 in change
            ' mode, and store 2 lists nothing in delete mode.
            Press(If(strMode = "変更", "F7", "F8"), strMode)
            ' the search is narrowed to the typed store
            Dim strTenpo As String = If(strMode = "変更", "1", "2")
            Focus("txtTenpo")
            Ui.Keys("type " & strTenpo)
            ' Cancelling must keep the mode and the typed store, and must load no slip.
            Search(0)
            Assert.Equal(If(strMode = "変更", 1, 0), Listed.Count)
            Assert.Equal({strMode, strTenpo, ""}, Texts("lbl処理区分", "txtTenpo", "txtDenp"))
            Assert.Equal(0, Grid().RowCount)
            Press("F6", "新規")
            ' After F6 the F11 search key is off again.
            Assert.False(KeyOn(11))
        Next
    End Sub

    <Fact>
    Public Sub Delete_F11ShowsTheSlipReadOnlyAndF12MarksItDeleted()
        Env.Reset()
        Slip(5, 1, {4901234000018, 3, 4901234000032, 2})
        Open(blnReset:=False)
        Press("F8", "削除")
        Search(5)
        Assert.Equal(3, Grid().RowCount)
        Assert.True(Grid().ReadOnly)
        Assert.Equal(" F12実行で、この伝票を削除します。", StatusText())
        ' The focused control sits inside a container, so focus is read from the container's own
        ' ActiveControl.
        Assert.Equal("btnF12", Ui.Run(Function() CType(frm.ActiveControl, ContainerControl).ActiveControl.Name))
        Press("F12", Status("しました"))
        Assert.Equal("伝票番号 :   5 を削除しました。", StatusText())
        Assert.Empty(LiveRows())
        ' Deleting marks every row of the slip with today's DELDATE instead of removing it.
        Assert.Equal({Today8}, Codes("SELECT DISTINCT DELDATE FROM IDOTZ"))
        ' F8 switches F11 back on. The deleted slip must then be missing from the list.
        Press("F8", Function() KeyOn(11))
        Search(5)
        Assert.Empty(Listed)
    End Sub

    <Fact>
    Public Sub Delete_TypedKeyFindsOneSlipAndRefusesMissingSeveralAndOthersSlips()
        Env.Reset()
        Slip(5, 1, {4901234000018, 3})
        ' Two slips numbered 7 with different DDATE and SEQ make that number ambiguous.
        Slip(7, 2, {4901234000018, 1}, intDDate:=20260101)
        Slip(7, 3, {4901234000018, 1}, intDDate:=20260102)
        Slip(9, 4, {4901234000018, 1, 4901234000032, 1}, intFrLast:=88)
        Slip(10, 5, {4901234000018, 1}, intFrLast:=91)
        Open(blnReset:=False)
        Press("F8", "削除")
        Focus("txt振替種別")
        ' 振替種別 1 and store 1, so that the header accepts a typed slip number.
        Ui.Keys("type 1") : Ui.Keys("key Return") : Ui.Keys("type 1") : Ui.Keys("key Return")
        WaitFor(Function() Ctl(Of Control)("txtTanto").Focused)
        ' Number 4 does not exist, 7 is duplicated, and 9 and 10 carry 振替種別 88 and 91. The
        ' expected message is picked by the number's position in the same array.
        For Each n In {4, 7, 9, 10}
            Messages.Clear()
            Focus("txtDenp")
            ' ctrl+a and BackSpace clear the previous number before the next one is typed.
            Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type " & n)
            Press("Return", Function() Messages.Count > 0)
            Assert.StartsWith({"この振替伝票はありません。", "この振替伝票は複数あります。", "この伝票は商品組替で作成されたものです。",
                               "この伝票は歩積み崩しで作成されたものです。"}(Array.IndexOf({4, 7, 9, 10}, n)), Messages.Single())
        Next
        Focus("txtDenp")
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 5")
        ' Slip 5 loads straight into the grid without the search dialog.
        Press("Return", Function() Grid().RowCount > 0)
        Assert.Equal({"ボールペン 黒", "3"}, {Grid()(0, "NM_JAN").Value, Ctl(Of Control)("lblTkosu").Text})
        Assert.Equal(" F12実行で、この伝票を削除します。", StatusText())
        Press("F12", Status("しました"))
        Assert.Equal("伝票番号 :   5 を削除しました。", StatusText())
        Assert.Equal(0, LiveRows(5).Length)
    End Sub

End Class
