' The screen opens signed in over the stand-ins; header entry, F3, F1 and key movement.
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub Start_SignsInShowsHeaderMastersAndKeys()
        Env.Reset()
        ' Level 5 for staff 1 should be written back to the settings when F1 closes the screen.
        Exec("UPDATE TANTO SET LEVEL = 5 WHERE CD = 1")
        Open(blnReset:=False)
        Dim hp = Ctl(Of cntHaedPanel.cntHeadPanel)("CntHP")
        ' Only these head panel slots are checked, namely 0, 1, 2, 4, 6, 8 and 9.
        Assert.Equal({"振替伝票入力", "H0407MH", "Ver 1.0.0.0", "1", "1", "1", "管理者"},
                     {hp.mcntHP_NAME(0), hp.mcntHP_NAME(1), hp.mcntHP_NAME(2), hp.mcntHP_NAME(4), hp.mcntHP_NAME(6), hp.mcntHP_NAME(8), hp.mcntHP_NAME(9)})
        Assert.Equal("", Ctl(Of Label)("lblPrinter").Text)
        Assert.Empty(Messages)

        ' 振替種別 follows 区分: main key 9 for 11, 10 for 12, without 88 and 91
        Assert.Equal(Codes("SELECT SUB FROM SNAME WHERE MAIN = 9 AND SUB NOT IN (88, 91) ORDER BY SUB"), ComboCodes("cbo振替種別"))
        ' Index 1 selects 区分 12, which reloads the 振替種別 combo.
        Ui.Run(Sub() Ctl(Of ComboBox)("cboKUBUN").SelectedIndex = 1)
        Assert.Equal(Codes("SELECT SUB FROM SNAME WHERE MAIN = 10 AND SUB <> 88 ORDER BY SUB"), ComboCodes("cbo振替種別"))
        Assert.Equal(Codes("SELECT CD FROM TENPO ORDER BY CD"), ComboCodes("cboTenpo"))
        Assert.Equal(Codes("SELECT CD FROM TANTO ORDER BY CD"), ComboCodes("cboTanto"))

        Assert.Equal({"F1" & vbCrLf & "終了", "F3" & vbCrLf & "中止", "F6" & vbCrLf & "新規", "F12" & vbCrLf & "実行"}, {KeyText(1), KeyText(3), KeyText(6), KeyText(12)})
        ' F11 and F12 start switched off. They come on only in a mode that needs them.
        Assert.Equal({True, True, True, True, True, True, False, False}, {1, 3, 6, 7, 8, 9, 11, 12}.Select(Function(n) KeyOn(n)).ToArray())
        ' Holding Shift swaps the captions, and releasing it restores the normal ones.
        Ui.Keys("keydown Shift_L")
        Assert.Equal({"F1 " & vbCrLf & "担当者", "F3 " & vbCrLf & "印刷ｸﾘｱ", "F5 " & vbCrLf & "設定"}, {KeyText(1), KeyText(3), KeyText(5)})
        Ui.Keys("keyup Shift_L")
        Assert.Equal("F1" & vbCrLf & "終了", KeyText(1))

        ' each header field shows its guide text when it gets focus
        Focus("txtTenpo")
        Assert.StartsWith("店舗番号を入力して下さい", StatusText())
        Focus("txtSDate")
        Assert.StartsWith("処理日付を入力して下さい", StatusText())

        ' F1 closes and writes the signed-in staff and level back to the settings
        Ui.Keys("key F1")
        ' F1 may either dispose or hide the form, so both count as closed.
        Assert.True(Ui.Run(Function() frm.IsDisposed OrElse Not frm.Visible))
        Dim strIni = IO.File.ReadAllText(IniFile)
        Assert.Contains("<Xml担当者>1</Xml担当者>", strIni)
        Assert.Contains("<Xml担当Level>5</Xml担当Level>", strIni)
    End Sub

    <Fact>
    Public Sub Start_HidesItemsOfLevelZero()
        Env.Reset()
        ' Setting the 備考 level field to 0000 in the screen file before start hides both its text
        ' box and its label. Other items stay visible.
        IO.File.WriteAllText(ScreenFile, IO.File.ReadAllText(ScreenFile).Replace("備考,0001,", "備考,0000,"))
        Open(blnReset:=False)
        Assert.False(Ctl(Of Control)("txtBiko").Visible)
        Assert.False(Ctl(Of Control)("lblBiko").Visible)
        Assert.True(Ctl(Of Control)("txtTanto").Visible)
    End Sub

    <Fact>
    Public Sub Start_EndsWhenTheCompanyIsMissing()
        ' Company 9 has no company data. RunProgram returns the program's output, which must carry
        ' the error.
        Env.Reset(Sub(ini) ini.Xml会社 = "9")
        Dim strOut = RunProgram()
        Assert.NotNull(strOut)
        Assert.Contains("会社管理情報がありません", strOut)
        Assert.Contains("<Xml担当者>1</Xml担当者>", IO.File.ReadAllText(IniFile))
    End Sub

    <Fact>
    Public Sub Start_EndsWhenTheScreenDefinitionIsBroken()
        Env.Reset()
        ' Cutting fields out of the 店舗 item makes the definition unreadable, so the start fails
        ' with a settings error.
        IO.File.WriteAllText(ScreenFile, IO.File.ReadAllText(ScreenFile).Replace("店舗,0001,0001,0003,", "店舗,0001,"))
        Dim strOut = RunProgram()
        Assert.NotNull(strOut)
        Assert.Contains("運用設定情報の取得エラー", strOut)
    End Sub

    <Fact>
    Public Sub HeaderEntry_CodesShowNamesAndCombosFillCodes()
        Open()
        Focus("txt振替種別")
        ' 振替種別 2 shows its name. Store 9, which does not exist, shows 未登録.
        Ui.Keys("type 2") : Ui.Keys("key Return")
        Assert.Equal("破損", Ctl(Of Label)("lbl振替種別NM").Text)
        Ui.Keys("type 9") : Ui.Keys("key Return")
        Assert.Equal("未登録", Ctl(Of Label)("lblTenpoNM").Text)
        Focus("cboTanto")
        ' the combo is widened while its list is open and keeps its own width once a choice is made
        Dim intWidth As Integer = Ui.Run(Function() Ctl(Of ComboBox)("cboTanto").Width), intChosen As Integer = -1
        Ui.Run(Sub() AddHandler Ctl(Of ComboBox)("cboTanto").SelectionChangeCommitted, Sub() intChosen = Ctl(Of ComboBox)("cboTanto").Width)
        Dim rc As Rectangle = Ui.Run(Function() Ctl(Of ComboBox)("cboTanto").RectangleToScreen(Ctl(Of ComboBox)("cboTanto").ClientRectangle))
        ' The first click lands 6 px inside the right edge at half height to open the list. After
        ' half a second, the second click lands one and a half box heights below the box, where
        ' staff 2 is expected.
        Ui.Keys("mousemove " & rc.Right - 6 & " " & rc.Top + rc.Height \ 2 & " click 1 sleep 0.5 mousemove " & rc.Left + 20 & " " & rc.Bottom + rc.Height * 3 \ 2 & " click 1")
        Assert.Equal("2", Ctl(Of Control)("txtTanto").Text)
        Assert.Equal(Query("SELECT NM FROM TANTO WHERE CD = 2").Rows(0)(0), Ctl(Of Label)("lblTantoNM").Text)
        ' The width seen when the choice is committed must equal the width from before the list
        ' opened.
        Assert.Equal(intWidth, intChosen)
    End Sub

    <Fact>
    Public Sub HeaderEntry_DatesAreFormattedCheckedAndLocked()
        Env.Reset()
        Exec("UPDATE KAISYA SET LOCKDATE = 20261130")
        Open(blnReset:=False)
        Focus("txtSDate")
        ' A date after the lock date is accepted and shown with slashes.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 20261210") : Ui.Keys("key Return")
        Assert.Equal("2026/12/10", Ctl(Of Control)("txtSDate").Text)
        Assert.Empty(Messages)
        Focus("txtSDate")
        ' Month 13 is rejected as an invalid date.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 20261340") : Ui.Keys("key Return")
        Assert.Equal({"入力の日付が正しくありません"}, Messages)
        Messages.Clear()
        ' The lock date itself is refused with a message naming the lock date.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 20261130") : Ui.Keys("key Return")
        Assert.Single(Messages)
        Assert.Contains("仕入ロック日", Messages(0))
        Assert.Contains("以外は入力出来ません", Messages(0))
    End Sub

    <Fact>
    Public Sub HeaderEntry_SlipNumberChecksTheHeaderThenLocksItAndEntersTheGrid()
        Open()
        Focus("txtDenp")
        ' With everything empty, the missing 振替種別 is the first thing reported.
        Ui.Keys("key Return")
        Assert.Equal({"振替種別の入力がありません"}, Messages)
        Focus("txt振替種別")
        Ui.Keys("type 1") : Ui.Keys("key Return")
        ' Store 7 does not exist, so leaving the slip number reports the store instead.
        Ui.Keys("type 7") : Ui.Keys("key Return")
        Messages.Clear()
        Focus("txtDenp")
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("key Return")
        Assert.Equal({"店舗番号の登録がありません"}, Messages)
        Focus("txtTenpo")
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("type 1") : Ui.Keys("key Return")
        Messages.Clear()
        Focus("txtDenp")
        ' An empty slip number is filled with a number (3 with this data), and focus goes into the
        ' grid.
        Ui.Keys("key ctrl+a BackSpace") : Ui.Keys("key Return")
        Assert.Empty(Messages)
        Assert.Equal("3", Ctl(Of Control)("txtDenp").Text)
        ' Once the number is set, the header keys are locked until a reset.
        Assert.Equal({False, False, False}, {"cboKUBUN", "txt振替種別", "txtTenpo"}.Select(Function(s) Ctl(Of Control)(s).Enabled).ToArray())
        Dim grid = Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai")
        Assert.Equal(1, grid.RowCount)
        Assert.Equal("JAN", Ui.Run(Function() grid.CurrentCell.Name))
        Assert.True(Ui.Run(Function() grid.ContainsFocus))

        ' F3 resets the screen to its defaults
        Ui.Keys("key F3")
        Assert.True(Ctl(Of Control)("cboKUBUN").Enabled)
        Assert.Equal({"", "", ""}, {"txt振替種別", "txtTenpo", "txtDenp"}.Select(Function(s) Ctl(Of Control)(s).Text).ToArray())
        Assert.Equal(0, grid.RowCount)
    End Sub

    <Fact>
    Public Sub Keys_UpDownAndEnterMoveBetweenFields()
        Open()
        Focus("cboKUBUN")
        ' Return from the 区分 combo moves to the print check box.
        Ui.Keys("key Return")
        Assert.Equal("chkPrint", Ui.Run(Function() frm.ActiveControl.Name))
        Focus("txtTenpo")
        ' Down and Up move between header fields: store to staff and back.
        Ui.Keys("key Down")
        Assert.Equal("txtTanto", Ui.Run(Function() frm.ActiveControl.Name))
        Ui.Keys("key Up")
        Assert.Equal("txtTenpo", Ui.Run(Function() frm.ActiveControl.Name))
        Focus("txt振替種別")
        ' Up on the first field leaves focus where it is.
        Ui.Keys("key Up")
        Assert.Equal("txt振替種別", Ui.Run(Function() frm.ActiveControl.Name))
    End Sub

End Class
