' Pickers and passwords: master search, product picker, calendar, slip-change and staff passwords,
' opened from the screen as the program does and answered the way a user would.
Public Class PickerTests
    Inherits FormTest

    ''' <summary>
    ''' Answers still to give, in order; Answer fills it and Press waits for it to empty.
    ''' </summary>
    Private ReadOnly mTodo As New Queue(Of Action(Of Form))
    ''' <summary>Each dialog answered: its title and what it showed on opening (codes, or date and week start).</summary>
    Private ReadOnly Shown As New List(Of String)

    ''' <summary>Answers the next dialogs in turn (the answer runs after the dialog has opened).</summary>
    Private Sub Answer(ParamArray acts() As Action(Of Form))
        For Each a In acts : mTodo.Enqueue(a) : Next
        ' Ui's timer calls this for each modal form that is not a message box; returning False
        ' when nothing is queued makes Ui cancel the form and log it as unanswered.
        Ui.Dialog = Function(f)
                        If mTodo.Count = 0 Then Return False
                        Dim act = mTodo.Dequeue()
                        ' Recorded before the answer runs, so Shown holds what the dialog showed
                        ' on opening.
                        Shown.Add(f.Text & ":" & Showing(f))
                        ' BeginInvoke runs the answer after the timer tick, inside the dialog's
                        ' own message loop.
                        f.BeginInvoke(New MethodInvoker(Sub() act(f)))
                        Return True
                    End Function
    End Sub

    ''' <summary>Presses keys, then waits until the answered dialogs have closed.</summary>
    Private Sub Press(strKeys As String)
        Ui.Keys(strKeys)
        ' Waits up to 15 s for two checks in a row, 150 ms apart, with no queued answer and no
        ' visible modal form.
        Dim tEnd = Now.AddSeconds(15), intQuiet = 0
        Do While Now < tEnd AndAlso intQuiet < 2      ' twice quiet: the code after ShowDialog has run too
            Threading.Thread.Sleep(150)
            Dim blnBusy = mTodo.Count > 0 OrElse Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f.Modal))
            intQuiet = If(blnBusy, 0, intQuiet + 1)
        Loop
        Ui.Pump(100)
    End Sub

    Private Shared Function Showing(f As Form) As String
        Dim dgv = f.Controls.Find("dgvList", True)
        ' A list dialog gives its CD codes joined by commas; the calendar gives e.g. "2026/03/15
        ' Monday".
        If dgv.Length = 1 Then Return List(CType(dgv(0), DataGridView))
        Dim cal = f.Controls.Find("mclMCalender1", True)
        If cal.Length = 1 Then Return CType(cal(0), MonthCalendar).SelectionStart.ToString("yyyy/MM/dd ") & CType(cal(0), MonthCalendar).FirstDayOfWeek.ToString
        Return ""
    End Function

    Private Shared Function List(dgv As DataGridView) As String
        Return String.Join(",", dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("CD").Value.ToString))
    End Function

    Private Shared Sub Click(f As Form, strName As String)
        Ui.Find(Of Button)(f, strName).PerformClick()
    End Sub

    ''' <summary>Chooses the row of the code (cancels when it is not listed); prep runs first.</summary>
    Private Shared Function Row(strCD As String, Optional prep As Action(Of Form) = Nothing) As Action(Of Form)
        Return Sub(f)
                   If prep IsNot Nothing Then prep(f)
                   Dim dgv = Ui.Find(Of DataGridView)(f, "dgvList")
                   ' The row is chosen by the text of its CD cell; a code that is not listed
                   ' cancels the dialog.
                   Dim drw = dgv.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) r.Cells("CD").Value.ToString = strCD)
                   If drw Is Nothing Then Click(f, "btnCancel") : Return
                   dgv.CurrentCell = drw.Cells("CD")
                   Click(f, "btnOK")
               End Sub
    End Function

    Private Shared ReadOnly Cancel As Action(Of Form) = Sub(f) Click(f, "btnCancel")

    Private Shared Function Pass(strPass As String) As Action(Of Form)
        Return Sub(f)
                   Ui.Find(Of TextBox)(f, "txtPass").Text = strPass
                   Click(f, "btnOK")
               End Sub
    End Function

    Private Shared Function Day(dt As Date) As Action(Of Form)
        Return Sub(f)
                   Ui.Find(Of MonthCalendar)(f, "mclMCalender1").SetDate(dt)
                   Click(f, "btnOK")
               End Sub
    End Function

    Private Function Active() As String
        Return Ui.Run(Function() frm.ActiveControl.Name)
    End Function

    Private Function Txt(strName As String) As String
        Return Ctl(Of Control)(strName).Text
    End Function

    ''' <summary>Clicks (or double-clicks) the middle of a control with the mouse.</summary>
    Private Sub MouseOn(strName As String, Optional intClicks As Integer = 1)
        Dim rc As Rectangle = Ui.Run(Function() Ctl(Of Control)(strName).RectangleToScreen(Ctl(Of Control)(strName).ClientRectangle))
        ' --repeat with an 80 ms delay turns intClicks 2 into a double-click.
        Press("mousemove " & rc.Left + rc.Width \ 2 & " " & rc.Top + rc.Height \ 2 & " click --repeat " & intClicks & " --delay 80 1")
    End Sub

    <Fact>
    Public Sub MasterSearch_OpensFromHomeDoubleClickAndCaption()
        Open()
        ' Home on 店舗: the store list of the company within the range it shows, here narrowed to 2..3
        Focus("txtTenpo")
        ' The prep records the range on opening ("0-999"), then narrows 開始 to 2 and records the
        ' list again ("2,3").
        Answer(Row("2", Sub(f)
                            Shown.Add(Ui.Find(Of TextBox)(f, "txtFrom").Text & "-" & Ui.Find(Of TextBox)(f, "txtTo").Text)
                            Ui.Find(Of TextBox)(f, "txtFrom").Text = "2"
                            Shown.Add(List(Ui.Find(Of DataGridView)(f, "dgvList")))
                        End Sub))
        Press("key Home")
        Assert.Equal({"店舗検索:1,2,3", "0-999", "2,3"}, Shown)
        ' After the choice the name fills in and focus moves on to 担当者.
        Assert.Equal({"2", "駅前店", "txtTanto"}, {Txt("txtTenpo"), Txt("lblTenpoNM"), Active()})

        ' double-click on 振替種別 lists その他名 9 (区分 11); its caption under 区分 12 lists 10
        Shown.Clear()
        Answer(Row("3"))
        MouseOn("txt振替種別", 2)
        Assert.Equal({"3", "紛失", "txtTenpo"}, {Txt("txt振替種別"), Txt("lbl振替種別NM"), Active()})
        ' Index 1 switches 区分, so the caption lists the other SNAME group, as Shown checks below.
        Ui.Run(Sub() Ctl(Of ComboBox)("cboKUBUN").SelectedIndex = 1)
        Answer(Row("8"))
        MouseOn("lbl振替種別")
        Assert.Equal({"8", "誤入力訂正"}, {Txt("txt振替種別"), Txt("lbl振替種別NM")})
        Assert.Equal({"振替種別検索:" & String.Join(",", Codes("SELECT SUB FROM SNAME WHERE MAIN = 9 ORDER BY SUB")),
                      "振替種別検索:" & String.Join(",", Codes("SELECT SUB FROM SNAME WHERE MAIN = 10 ORDER BY SUB"))}, Shown)

        ' 担当者: cancelling keeps the typed code and shows its name; the caption opens the staff list
        Shown.Clear()
        Focus("txtTanto")
        ' The typed 2 is left in place when the list is cancelled.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 2")
        Answer(Cancel)
        Press("key Home")
        Assert.Equal({"2", "山田 太郎", "txtTanto"}, {Txt("txtTanto"), Txt("lblTantoNM"), Active()})
        Answer(Row("1"))
        MouseOn("lblTantoCD")
        Assert.Equal({"1", "管理者", "txtBiko"}, {Txt("txtTanto"), Txt("lblTantoNM"), Active()})
        ' The Home key and the caption both list staff 1 and 2.
        Assert.Equal({"担当者検索:1,2", "担当者検索:1,2"}, Shown)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>Header accepted in 新規 (振替種別 1, 店舗 1, Enter on an empty 伝票番号): the JAN cell is current.</summary>
    Private Sub ToGrid()
        Focus("txt振替種別")
        Ui.Keys("type 1") : Ui.Keys("key Return")
        Ui.Keys("type 1") : Ui.Keys("key Return")
        Focus("txtDenp")
        ' Clearing 伝票番号 first makes the Enter start a new slip.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("key Return")
    End Sub

    <Fact>
    Public Sub ProductPicker_HomeOrDoubleClickOnJanFillsTheLine()
        Open()
        ToGrid()
        Dim grid = Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai")
        ' a double-click on the JAN cell opens the picker too; cancelling leaves the cell empty
        Dim rc As Rectangle = Ui.Run(Function() grid.EditingControl.RectangleToScreen(grid.EditingControl.ClientRectangle))
        Answer(Cancel)
        Press("mousemove " & rc.Left + 20 & " " & rc.Top + rc.Height \ 2 & " click --repeat 2 --delay 80 1")
        Assert.Equal("JAN", Ui.Run(Function() grid.CurrentCell.Name))
        ' Val of an empty or missing value is 0.
        Assert.Equal(0L, CLng(Val(Ui.Run(Function() grid(0, "JAN").Value))))
        Answer(Row("4901234000032"))
        Press("key Home")
        Assert.Equal({"4901234000032", "ノート A5", "NT-A5", "文具", "100", "200"}, Ui.Run(Function() {"JAN", "NM_JAN", "HINBAN_CD", "ITEM", "DKIN", "UKIN"}.Select(Function(c) CStr(grid(0, c).Value)).ToArray()))
        ' Without the lock the picker lists the products of store 1 of company 1.
        Dim strAll = String.Join(",", Query("SELECT CD FROM SYOHN WHERE KAISYA = 1 AND TENPO = 1 ORDER BY CD").Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        Assert.Equal({"商品検索:" & strAll, "商品検索:" & strAll}, Shown)
        Assert.Equal("KOSU", Ui.Run(Function() grid.CurrentCell.Name))
    End Sub

    <Fact>
    Public Sub ProductPicker_ListsStoreZeroUnderTheLockAndNarrowsByTheText()
        Env.Reset()
        Exec("UPDATE KAISYA SET SYOHN_TENPO_LOCK = 1")
        Open(blnReset:=False)
        ToGrid()
        ' The filter text is set before the list is recorded, so the second Shown entry is the
        ' narrowed list of two towels.
        Answer(Row("4901234001015", Sub(f)
                                        Ui.Find(Of TextBox)(f, "txtFilter").Text = "タオル"
                                        Shown.Add(List(Ui.Find(Of DataGridView)(f, "dgvList")))
                                    End Sub))
        Press("key Home")
        Dim strZero = String.Join(",", Query("SELECT CD FROM SYOHN WHERE TENPO = 0 ORDER BY CD").Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        Assert.Equal({"商品検索:" & strZero, "4901234001008,4901234001015"}, Shown)
        Dim grid = Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai")
        Assert.Equal({"4901234001015", "ハンドタオル"}, Ui.Run(Function() {CStr(grid(0, "JAN").Value), CStr(grid(0, "NM_JAN").Value)}))
    End Sub

    <Fact>
    Public Sub Calendar_OpensAtTheFieldsDateAndFillsTheChoice()
        ' Setting 1 makes the calendar start its week on Monday, as every Shown entry checks.
        Open(Sub(ini) ini.Xml週開始曜日 = "1")
        Focus("txtSDate")
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 20260315")
        Answer(Day(#2026/03/20#))
        Press("key Home")
        Assert.Equal({"2026/03/20", "txtDDate"}, {Txt("txtSDate"), Active()})
        Answer(Day(#2026/04/01#))
        MouseOn("txtDDate", 2)
        Assert.Equal({"2026/04/01", "txtDenp"}, {Txt("txtDDate"), Active()})
        Answer(Day(#2026/02/27#))
        MouseOn("lblSDate")
        Assert.Equal({"2026/02/27", "txtDDate"}, {Txt("txtSDate"), Active()})
        ' cancelling leaves the field; a field that holds no date opens at the company's start date
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 20261340")
        Answer(Cancel)
        MouseOn("lblDDate")
        Assert.Equal({"20261340", "txtDDate"}, {Txt("txtDDate"), Active()})
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type /")
        Answer(Cancel)
        Press("key Home")
        Assert.Equal({"/", "txtDDate"}, {Txt("txtDDate"), Active()})
        ' The calendar opens at the field's date, at today for 日付 before it was changed, and at
        ' 2026/01/01 for both texts that hold no date.
        Assert.Equal({"2026/03/15", Today.ToString("yyyy/MM/dd"), "2026/03/20", "2026/01/01", "2026/01/01"}.Select(Function(d) "年月日の選択:" & d & " Monday"), Shown)
    End Sub

    <Fact>
    Public Sub SlipChangePassword_GuardsF7AndF8()
        Open(Sub(ini) ini.Xml伝票変更Pass = "4321")
        ' Each step is key, password, expected 処理区分; a wrong password leaves the mode as it was.
        For Each strStep In {"F7 1111 新規", "F7 4321 変更", "F8 4322 変更", "F8 4321 削除"}
            Dim str() = strStep.Split(" "c)
            Answer(Pass(str(1)))
            Press("key " & str(0))
            Assert.Equal(str(2), Txt("lbl処理区分"))
        Next
        Assert.Equal({"パスワードが違います", "パスワードが違います"}, Messages)
        ' One password dialog for each of the four steps.
        Assert.Equal(4, Shown.Count)
    End Sub

    <Fact>
    Public Sub StaffKey_AsksTheStaffPasswordThenSignsIn()
        Open()
        Dim hp = Ctl(Of cntHaedPanel.cntHeadPanel)("CntHP")
        ' a wrong password: the message and the staff search again (cancelled here)
        Answer(Row("2"), Pass("1111"), Cancel)
        Press("key shift+F1")
        Assert.Equal({"パスワードが違います。担当者入力できません"}, Messages)
        Assert.Equal({"担当者検索:1,2", "担当者パスワード:", "担当者検索:1,2"}, Shown)
        ' After the refusal the head panel still shows the signed-in staff's name.
        Assert.Equal("管理者", hp.mcntHP_NAME(9))
        Answer(Row("2"), Pass("1234"))
        Press("key shift+F1")
        Assert.Equal({"00002", "山田 太郎"}, {hp.mcntHP_NAME(8), hp.mcntHP_NAME(9)})
        Press("key F1")
        ' F1 writes the signed-in staff to the settings file.
        Assert.Contains("<Xml担当者>2</Xml担当者>", IO.File.ReadAllText(IniFile))
    End Sub

    <Fact>
    Public Sub Start_WithAnUnregisteredStaffOpensTheStaffSearch()
        Env.Reset(Sub(ini) ini.Xml担当者 = "9")
        ' Queued before Open, since the staff search and password open while the screen starts.
        Answer(Row("2"), Pass("1234"))
        Open(blnReset:=False)
        Dim hp = Ctl(Of cntHaedPanel.cntHeadPanel)("CntHP")
        Assert.Equal({"担当者検索:1,2", "担当者パスワード:"}, Shown)
        Assert.Equal({"2", "山田 太郎", "2"}, {hp.mcntHP_NAME(8), hp.mcntHP_NAME(9), Txt("txtTanto")})
    End Sub

End Class
