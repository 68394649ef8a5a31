' Drives the header key fields of the 振替 slip entry form and two event handlers of the detail grid
' mrsMeisai. Pressing Enter in txtDenp is the main step. In 新規 mode it validates the header,
' rejects a slip number that already exists, locks the header selectors and hands focus to the
' grid. In 検索 or 削除 mode it runs a lighter check and loads one slip. Code text boxes, picker
' combos and search dialogs all feed the same lookup tables, and a name label follows each code
' box. The shared flag mblnChk_Cancel is set True while code fills or focuses controls, which
' makes the lock date checks and fncGetNM skip their checks, and it is cleared afterwards.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region " 振替伝票のコントロール([伝票日付],[伝票番号]を除く) "

    ''' <summary>
    ''' Only Enter does anything here. Modes other than 新規, 検索 and 削除 fall through the Select with
    ''' no effect.
    ''' </summary>
    Private Sub txtDenp_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDenp.KeyDown

        Dim strMsg As String = ""

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        Select Case genmMode
            Case 処理Mode.新規
                ' A blank slip number in 新規 mode is filled from gobjCommDB's counter before
                ' validation, so fncCheck_HeddaKeyValue sees a non-empty 伝票番号.
                If txtDenp.Text = "" Then
                    ''IDOTZテーブルの伝票番号(SEQ)を取得
                    gobjCommDB.pfcGetIdotzSEQ_999()
                    txtDenp.Text = gobjCommDB.mintIdotzSEQ_999.ToString
                    txtDenp.Refresh()
                End If

                ' On failure fncCheck_HeddaKeyValue has already shown its message and moved focus,
                ' except for a slip number of zero, which returns False silently.
                If fncCheck_HeddaKeyValue() = False Then Exit Sub

                ' A count above zero means the slip already exists. The header stays editable so
                ' the user can change the key and press Enter again.
                If fncGetDenpCount(True) > 0 Then
                    strMsg = "既にこの伝票はあります。 処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Only these five controls are locked once the header is accepted. 担当者, the dates,
                ' 備考 and txtDenp stay editable.
                With Me
                    .cboKUBUN.Enabled = False
                    .txt振替種別.Enabled = False
                    .cbo振替種別.Enabled = False
                    .txtTenpo.Enabled = False
                    .cboTenpo.Enabled = False
                End With

                ' An empty grid gets one row so that focus has a cell to land on. A grid that
                ' already has rows is left as it is.
                If mrsMeisai.RowCount = 0 Then
                    mrsMeisai.RowCount = 1
                    SelectionActions.MoveToFirstCell.Execute(mrsMeisai)
                End If

                sub処理区分Fkey設定(genmMode)   'Fキーのセット(新規ﾓｰﾄﾞ)

                mrsMeisai.Focus()

                Exit Sub

            ' Search and delete skip the registration lookups and accept a blank 担当者 or 伝票日付. The
            ' slip is displayed only when fncGet_1伝票 returns True.
            Case 処理Mode.検索, 処理Mode.削除

                If fncCheck_HeddaKey検索() = False Then Exit Sub
                If fncGet_1伝票(False) = True Then sub表示_1伝票()
                Exit Sub

        End Select

    End Sub

    Private Sub txt振替種別_Validated(sender As Object, e As EventArgs) Handles txt振替種別.Validated

        ' The label shows whatever fncGetNM_MyTable returns for the integer code, including its
        ' "未登録" text when the code is not in gdtbSNAME.
        lbl振替種別NM.Text = fncGetNM_MyTable(gdtbSNAME, fncCheck_CInt(txt振替種別.Text))
        lbl振替種別NM.Refresh()

    End Sub

    'txtTenpo
    Private Sub txtTenpo_Validated(sender As Object, e As EventArgs) Handles txtTenpo.Validated

        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
        lblTenpoNM.Refresh()

    End Sub

    Private Sub txtTanto_Validated(sender As Object, e As EventArgs) Handles txtTanto.Validated

        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
        lblTantoNM.Refresh()

    End Sub

    'txt処理日
    Private Sub txtSDate_Validated(sender As Object, e As EventArgs) Handles txtSDate.Validated

        ' True means a lock message was already shown, so focus is pulled back to the date box.
        If CheckLockSDate() Then
            txtSDate.Focus()    'setfocusでは入らなかった
        End If

    End Sub

    ''' <summary>
    ''' Returns True, after showing a message, only when all of these hold: the box is non-empty,
    ''' the 処理日 lock switch is off, gintLockDate is positive, mblnChk_Cancel is False, and the
    ''' entered value is at or below gintLockDate or above gintLockDateEnd. A value equal to
    ''' gintLockDate is rejected, one above it passes, and one above gintLockDateEnd is rejected
    ''' again.
    ''' </summary>
    Private Function CheckLockSDate() As Boolean

        Dim strMsg As String

        '処理日なので定放日テーブル(MSETH)はチェックしない
        If txtSDate.Text = "" Then
            Return False
        ElseIf (gblnEnableLockDate_SDate = False And gintLockDate > 0) AndAlso
                ((fncCheck_CInt(txtSDate.Text) <= gintLockDate) Or (fncCheck_CInt(txtSDate.Text) > gintLockDateEnd)) AndAlso
                (mblnChk_Cancel = False) Then

            ' gintLockDate is split by Substring into year, month and day, so it must have at
            ' least eight digits or the call throws. The start of the message is the day after the
            ' lock date, which is the first value the comparison allows.
            Dim strBuf As String = CStr(gintLockDate)
            Dim dteDate As Date = CDate(strBuf.Substring(0, 4) & "/" & strBuf.Substring(4, 2) & "/" & strBuf.Substring(6, 2))
            strBuf = CStr(dteDate.AddDays(1))
            ' The start date comes from CStr of a Date and so follows the current culture's date
            ' format. The end date is the raw integer formatted with the 0000/00/00 pattern.
            strMsg = "仕入ロック日 " + strBuf + " ～ " +
                Format(gintLockDateEnd, "0000/00/00") + " 以外は入力出来ません"

            MessageBox.Show(strMsg, "確認",
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return True

        End If

        Return False

    End Function


    'txt伝票日付
    Private Sub txtDDate_Validated(sender As Object, e As EventArgs) Handles txtDDate.Validated

        If CheckLockDDate() Then
            txtDDate.Focus()    'setfocusでは入らなかった
        End If

    End Sub

    ''' <summary>
    ''' Same rule and message as CheckLockSDate, but switched by gblnEnableLockDate_DDate so that
    ''' the 伝票日付 lock can be lifted on its own.
    ''' </summary>
    Private Function CheckLockDDate() As Boolean

        Dim strMsg As String

        '一時的にロックをはずしてみる為
        If txtDDate.Text = "" Then
            Return False
        ElseIf (gblnEnableLockDate_DDate = False And gintLockDate > 0) AndAlso
                 ((fncCheck_CInt(txtDDate.Text) <= gintLockDate) Or (fncCheck_CInt(txtDDate.Text) > gintLockDateEnd)) AndAlso
                (mblnChk_Cancel = False) Then

            Dim strBuf As String = CStr(gintLockDate)
            Dim dteDate As Date = CDate(strBuf.Substring(0, 4) & "/" & strBuf.Substring(4, 2) & "/" & strBuf.Substring(6, 2))
            strBuf = CStr(dteDate.AddDays(1))
            strMsg = "仕入ロック日 " + strBuf + " ～ " +
                Format(gintLockDateEnd, "0000/00/00") + " 以外は入力出来ません"

            MessageBox.Show(strMsg, "確認",
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns 0 when the check is skipped or the box is empty, 1 when the code is found (strNM is
    ''' set and mblnERR_On is cleared), and -1 when the code is not registered. strNM keeps its old
    ''' value unless the result is 1.
    ''' </summary>
    Private Function fncGetNM(ByVal bln未登録_許可 As Boolean, ByVal sender As Object, ByRef strNM As String, ByVal dtb As DataTable) As Integer

        Dim oRet As Object
        Dim txtTextBox As NnsTextBox.NnsTextBox
        Dim strTMP As String = ""

        txtTextBox = CType(sender, NnsTextBox.NnsTextBox)

        fncGetNM = 0
        ' The error flag starts True, so the skip path and the empty path both leave it set.
        mblnERR_On = True

        ' This branch is left empty on purpose. During a cancel, or when the control already
        ' reports its own error, nothing is looked up and the result stays 0.
        If mblnChk_Cancel Or txtTextBox.NnsErrValue = True Then

        ElseIf txtTextBox.Text = "" Then
            txtTextBox.Focus()
            mblnERR_On = True

        Else
            oRet = txtTextBox.Text
            strTMP = fncGetNM_MyTable(dtb, oRet)

            ' "未登録" is the not-found marker returned by fncGetNM_MyTable. When bln未登録_許可 is True,
            ' an unknown code clears the error flag but still returns -1.
            If strTMP <> "未登録" Then
                txtTextBox.Text = oRet.ToString
                mblnERR_On = False
                strNM = strTMP
                fncGetNM = 1
            Else
                fncGetNM = -1

                If bln未登録_許可 = True Then
                    mblnERR_On = False

                Else
                    txtTextBox.SelectAll()
                    txtTextBox.Focus()
                    mblnERR_On = True

                End If

            End If

        End If

        ' The cancel flag is cleared on every path, so each time it is set it suppresses only one
        ' call.
        mblnChk_Cancel = False

    End Function


    'コントロールキーを初期化する
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)

        Dim intLoop As Integer

        ' Walks KeyCtrl from 区分 to 伝票番号. An item is reset when its intInit is positive, or for
        ' every item when bln初期化 is True. mblnChk_Cancel stays True while values are written so
        ' that checks reading it skip.
        For intLoop = KeyCtrl.区分 To KeyCtrl.伝票番号
            If gudt項目Data(intLoop).intInit > 0 Or bln初期化 = True Then

                mblnChk_Cancel = True

                Select Case intLoop
                    Case KeyCtrl.区分      '処理区分
                        ' strNewSet holds the default list index for the 区分 combo.
                        cboKUBUN.SelectedIndex = fncCheck_CInt(gudt項目Data(intLoop).strNewSet)

                    Case KeyCtrl.伝票印刷      '伝票区分
                        ' The print box ends up checked only if the default is True and the box is
                        ' visible. strNewSet must be convertible by CBool.
                        chkPrint.Checked = CBool(gudt項目Data(intLoop).strNewSet) And chkPrint.Visible

                    Case KeyCtrl.振替種別      '振替種別
                        mctrlKey(intLoop).Text = gudt項目Data(intLoop).strNewSet
                        ' The 振替種別 code is restored, but its name label is cleared rather than
                        ' looked up, unlike 店舗 and 担当者.
                        lbl振替種別NM.Text = ""

                    Case KeyCtrl.店舗      '店舗
                        ' When gintIni処理店舗 equals 99999, the store code and its name are both left
                        ' blank.
                        If gintIni処理店舗 <> 99999 Then
                            mctrlKey(intLoop).Text = gintIni処理店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(intLoop).Text = ""
                            lblTenpoNM.Text = ""
                        End If

                    Case KeyCtrl.担当者      '担当者
                        mctrlKey(intLoop).Text = glngIni担当者.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

                    Case KeyCtrl.処理日付, KeyCtrl.伝票日付   '処理日, 伝票日付
                        ' For the two date fields, strNewSet works only as a switch. If
                        ' fncCheck_CInt gives 0 the box is cleared; any other value fills in
                        ' today's date as yyyy/MM/dd.
                        If fncCheck_CInt(gudt項目Data(intLoop).strNewSet) = 0 Then
                            mctrlKey(intLoop).Text = ""
                        Else
                            mctrlKey(intLoop).Text = Format(Today, "yyyy/MM/dd")
                        End If

                    Case Else
                        ' The remaining key controls take strNewSet verbatim as their text.
                        mctrlKey(intLoop).Text = gudt項目Data(intLoop).strNewSet

                End Select

            End If

        Next intLoop

        mblnChk_Cancel = False

    End Sub

    Private Sub subSetFocus_KeyControl()

        Dim intLoop As Integer

        ' The cancel flag is held True while focus moves, so the lock checks and fncGetNM skip
        ' their work for this programmatic change. The first item in KeyCtrl order with intFocus
        ' above zero gets focus; if none has it, focus goes to 区分.
        mblnChk_Cancel = True

        For intLoop = KeyCtrl.区分 To KeyCtrl.伝票番号
            If gudt項目Data(intLoop).intFocus > 0 Then
                mctrlKey(intLoop).Focus()
                mblnChk_Cancel = False
                Exit Sub
            End If
        Next

        mctrlKey(KeyCtrl.区分).Focus()
        mblnChk_Cancel = False

    End Sub


    Private Function fncCheck_HeddaKeyValue() As Boolean

        Dim strMsg As String = ""
        Dim intLoop As Integer

        For intLoop = KeyCtrl.振替種別 To KeyCtrl.伝票番号
            If intLoop <> KeyCtrl.備考 AndAlso mctrlKey(intLoop).Text = "" Then
                ' The message is picked by the offset intLoop - 4. An empty control whose offset
                ' has no Case leaves strMsg blank; the loop still exits, and checking goes on to
                ' the registration stage.
                Select Case intLoop - 4
                    Case 0
                        strMsg = "振替種別の入力がありません"
                    Case 1
                        strMsg = "店舗番号の入力がありません"
                    Case 2
                        strMsg = "担当者の入力がありません"
                    Case 4
                        strMsg = "処理日の入力がありません"
                    Case 5
                        strMsg = "伝票日付の入力がありません"
                    Case 6
                        strMsg = "伝票番号の入力がありません"
                End Select
                Exit For
            End If
        Next

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認",
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' intLoop still holds the index where the loop stopped, so focus lands on the empty
            ' control.
            mctrlKey(intLoop).Focus()
            Return False
        End If


        ' Every field is non-empty by this point, but CInt throws on text that is not numeric.
        ' Only the first unregistered code is reported, because each later test also requires
        ' strMsg to be "". intLoop is reused to choose which control gets focus.
        If "未登録" = fncGetNM_MyTable(gdtbSNAME, CInt(txt振替種別.Text)) Then
            strMsg = "振替種別の登録がありません"
            intLoop = KeyCtrl.振替種別
        End If


        If strMsg = "" AndAlso _
           "未登録" = fncGetNM_MyTable(gdtbTENPO, CInt(txtTenpo.Text)) Then
            strMsg = "店舗番号の登録がありません"
            intLoop = KeyCtrl.店舗
        End If


        If strMsg = "" AndAlso _
           "未登録" = fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) Then
            strMsg = "担当者番号の登録がありません"
            intLoop = KeyCtrl.担当者
        End If


        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認",
               MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(intLoop).Focus()
            Return False
        End If


        ' A slip number that trims to zero, such as "0" or "000", fails with no message.
        If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function


    'ヘッダーキー検索用チェック
    Private Function fncCheck_HeddaKey検索() As Boolean

        Dim strMsg As String = ""
        Dim intLoop As Integer

        For intLoop = KeyCtrl.振替種別 To KeyCtrl.伝票番号
            If intLoop <> KeyCtrl.備考 AndAlso mctrlKey(intLoop).Text = "" Then
                ' This uses the same offsets as fncCheck_HeddaKeyValue. Continue For skips the 担当者
                ' and 伝票日付 slots, so those may be blank here, and no registration lookup follows.
                Select Case intLoop - 4
                    Case 0
                        strMsg = "振替種別の入力がありません"
                    Case 1
                        strMsg = "店舗番号の入力がありません"
                    Case 2
                        Continue For
                    Case 4
                        strMsg = "処理日の入力がありません"
                    Case 5
                        Continue For
                    Case 6
                        strMsg = "伝票番号の入力がありません"
                End Select
                Exit For
            End If
        Next

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認",
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(intLoop).Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub cboKUBUN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKUBUN.SelectedIndexChanged

        ' Nothing happens until gdtbSNAME_11 has been set, even when SelectedIndex is changed from
        ' code such as subInit_KeyControl.
        If gdtbSNAME_11 Is Nothing Then Exit Sub
        subSetcbo振替種別()

    End Sub

    Private Sub KeyControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
  cboKUBUN.GotFocus, txtTenpo.GotFocus, chkPrint.GotFocus, txtTanto.GotFocus, _
  txt振替種別.GotFocus, txtDenp.GotFocus, txtDDate.GotFocus, _
  txtSDate.GotFocus, txtBiko.GotFocus


        ' The flag works once: a True value makes this focus change keep the current guide
        ' message, and the flag is cleared for the next one.
        If gblnFlgGuidMsg残す = True Then
            gblnFlgGuidMsg残す = False
            Exit Sub
        End If

        ' Each handled control's Tag must hold a numeric index into gudt項目Data. That entry's
        ' strMemo1 becomes the guide text.
        Dim intTAG As Integer = CInt(CType(sender, Control).Tag)
        CntFP.mcntFPstrMsg = gudt項目Data(intTAG).strMemo1
        CntFP.cntsubFP_Disp(5)

    End Sub

#End Region

#Region "+ 振替種別 "

    Private Sub txt振替種別_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt振替種別.KeyDown

        Dim lngOutCode As Long


        ' Home opens the master search. A result of -1 or lower means nothing was picked, and the
        ' label is rebuilt from the current text. The label is refreshed on every key.
        If e.KeyCode = Keys.Home Then
            lngOutCode = fnc検索ByMasterGet(13, lbl振替種別NM)

            If lngOutCode > -1 Then
                txt振替種別.Text = lngOutCode.ToString
            Else
                lbl振替種別NM.Text = fncGetNM_MyTable(gdtbSNAME, fncCheck_CInt(txt振替種別.Text))
            End If

        End If

        lbl振替種別NM.Refresh()

    End Sub

    Private Sub txt振替種別_DoubleClick(sender As Object, e As EventArgs) Handles txt振替種別.DoubleClick, lbl振替種別.Click

        Dim lngOutCode As Long

        ' The dialog is skipped once the header is locked. A successful pick moves focus on to
        ' txtTenpo; otherwise focus stays in the code box.
        If txt振替種別.Enabled = True Then
            lngOutCode = fnc検索ByMasterGet(13, lbl振替種別NM)

            If lngOutCode > -1 Then
                txt振替種別.Text = lngOutCode.ToString
                txtTenpo.Focus()
            Else
                lbl振替種別NM.Text = fncGetNM_MyTable(gdtbSNAME, fncCheck_CInt(txt振替種別.Text))
                txt振替種別.Focus()
            End If


            lbl振替種別NM.Refresh()

        End If

    End Sub

    Private Sub txtTenpo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo.KeyDown

        Dim lngOutCode As Long

        ' Follows the same Home-key search pattern as 振替種別, using the store table and label.
        If e.KeyCode = Keys.Home Then
            lngOutCode = fnc検索ByMasterGet(3, lblTenpoNM)

            If lngOutCode > -1 Then
                txtTenpo.Text = lngOutCode.ToString
            Else
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
            End If

        End If

        lblTenpoNM.Refresh()

    End Sub

    Private Sub txtTenpo_DoubleClick(sender As Object, e As EventArgs) Handles txtTenpo.DoubleClick, lblTenpoCD.Click

        Dim lngOutCode As Long

        ' On a successful pick, focus moves on to txtTanto.
        If txtTenpo.Enabled = True Then
            lngOutCode = fnc検索ByMasterGet(3, lblTenpoNM)

            If lngOutCode > -1 Then
                txtTenpo.Text = lngOutCode.ToString
                txtTanto.Focus()
            Else
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
                txtTenpo.Focus()
            End If


            lblTenpoNM.Refresh()

        End If

    End Sub

    Private Sub txtTanto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTanto.KeyDown

        Dim lngOutCode As Long

        ' Unlike the other two code boxes, this one refreshes its label only inside the Home
        ' branch.
        If e.KeyCode = Keys.Home Then
            lngOutCode = fnc検索ByMasterGet(14, lblTantoNM)

            If lngOutCode > -1 Then
                txtTanto.Text = lngOutCode.ToString
            Else
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
            End If

            lblTantoNM.Refresh()

        End If

    End Sub

    Private Sub txtTanto_DoubleClick(sender As Object, e As EventArgs) Handles txtTanto.DoubleClick, lblTantoCD.Click

        Dim lngOutCode As Long

        ' On a successful pick, focus moves on to txtBiko.
        If txtTanto.Enabled = True Then
            lngOutCode = fnc検索ByMasterGet(14, lblTantoNM)

            If lngOutCode > -1 Then
                txtTanto.Text = lngOutCode.ToString
                txtBiko.Focus()
            Else
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
                txtTanto.Focus()
            End If

            lblTantoNM.Refresh()

        End If

    End Sub

#End Region

#Region " 振替種別 "

    Private Sub cbo振替種別_DropDown(sender As Object, e As EventArgs) Handles cbo振替種別.DropDown
        ' The combo is widened over the name label while open so full names show. Closing the
        ' list subtracts the same width.
        cbo振替種別.Width += lbl振替種別NM.Width
    End Sub

    Private Sub cbo振替種別_DropDownClosed(sender As Object, e As EventArgs) Handles cbo振替種別.DropDownClosed
        ' Subtracting the same width restores the combo's size. Focus skips txtTenpo when it is
        ' locked.
        cbo振替種別.Width -= lbl振替種別NM.Width

        If txtTenpo.Enabled = True Then
            txtTenpo.Focus()
        Else
            txtTanto.Focus()
        End If

    End Sub

    Private Sub cbo振替種別_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbo振替種別.SelectionChangeCommitted

        ' SelectedIndex is used directly as a row index into gdtbSNAME, so the list must be in the
        ' same order as that table's rows.
        txt振替種別.Text = gdtbSNAME.Rows(cbo振替種別.SelectedIndex).Item("CD").ToString
        lbl振替種別NM.Text = gdtbSNAME.Rows(cbo振替種別.SelectedIndex).Item("NM").ToString

        If txtTenpo.Enabled = True Then
            txtTenpo.Focus()
        Else
            txtTanto.Focus()
        End If

    End Sub

#End Region

#Region " 店舗 "

    Private Sub cboTenpo_DropDown(sender As Object, e As EventArgs) Handles cboTenpo.DropDown
        ' Widens the combo over the name label while the list is open; closing it subtracts the
        ' same width.
        cboTenpo.Width += lblTenpoNM.Width
    End Sub

    Private Sub cboTenpo_DropDownClosed(sender As Object, e As EventArgs) Handles cboTenpo.DropDownClosed
        cboTenpo.Width -= lblTenpoNM.Width
        txtTanto.Focus()
    End Sub

    Private Sub cboTenpo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboTenpo.SelectionChangeCommitted

        ' The combo's index must match the row order of gdtbTENPO.
        txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("CD").ToString
        lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("NM").ToString

        txtTanto.Focus()

    End Sub

#End Region

#Region " 担当者 "

    Private Sub cboTanto_DropDown(sender As Object, e As EventArgs) Handles cboTanto.DropDown
        ' Widens the combo while the list is open, with the matching shrink on close.
        cboTanto.Width += lblTantoNM.Width
    End Sub

    Private Sub cboTanto_DropDownClosed(sender As Object, e As EventArgs) Handles cboTanto.DropDownClosed
        cboTanto.Width -= lblTantoNM.Width
        txtBiko.Focus()
    End Sub

    Private Sub cboTanto_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboTanto.SelectionChangeCommitted

        ' The combo's index must match the row order of gdtbTANTO.
        txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("CD").ToString
        lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("NM").ToString

        txtBiko.Focus()

    End Sub

#End Region

#Region " txt処理日 "

    Private Sub txtSDate_DoubleClick(sender As Object, e As EventArgs) Handles txtSDate.DoubleClick

        ' Double-click, a label click and Home all open the calendar. Focus moves on to txtDDate
        ' only when fncShowCalendar returns True.
        If fncShowCalendar(sender, Me) Then
            txtDDate.Focus()    'setfocusでは入らなかった
        End If

    End Sub

    Private Sub lblSDate_Click(sender As Object, e As EventArgs) Handles lblSDate.Click

        If fncShowCalendar(txtSDate, Me) Then
            txtDDate.Focus()
        End If

    End Sub


    Private Sub txtSDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSDate.KeyDown

        If e.KeyCode = Keys.Home Then
            If fncShowCalendar(sender, Me) Then
                txtDDate.Focus()    'setfocusでは入らなかった
            End If

        End If

    End Sub

#End Region

#Region " txt伝票日付 "

    Private Sub txtDDate_DoubleClick(sender As Object, e As EventArgs) Handles txtDDate.DoubleClick
        ' Same calendar pattern; on True, focus moves on to txtDenp.
        If fncShowCalendar(sender, Me) Then
            txtDenp.Focus()
        End If
    End Sub

    Private Sub lblDDate_Click(sender As Object, e As EventArgs) Handles lblDDate.Click

        If fncShowCalendar(txtDDate, Me) Then
            txtDenp.Focus()
        End If

    End Sub

    Private Sub txtDDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDDate.KeyDown

        If e.KeyCode = Keys.Home Then
            If fncShowCalendar(txtDDate, Me) Then
                txtDenp.Focus()
            End If
        End If

    End Sub

#End Region

#Region " クリック選択 "

    Private Sub mrsMeisai_CellContentClick(sender As Object, e As CellEventArgs) Handles mrsMeisai.CellContentClick

        Dim intRow As Integer = e.RowIndex

        If e.CellName = "chkDelete" Then
            ' CInt treats an unset value as 0, so the first click checks the row. The grid is
            ' zero-based and gudtMeisai is one-based, so grid row 0 updates gudtMeisai(1). Totals
            ' are recalculated after each toggle.
            If CInt(mrsMeisai.Item(intRow, "chkDelete").Value) = 0 Then
                mrsMeisai.Item(intRow, "chkDelete").Value = 1
                gudtMeisai(intRow + 1).intchkDelete = 1
            Else
                mrsMeisai.Item(intRow, "chkDelete").Value = 0
                gudtMeisai(intRow + 1).intchkDelete = 0
            End If
            subTotal_Mrs()

        End If

    End Sub

    Private Sub mrsMeisai_CellEnter(sender As Object, e As CellEventArgs) Handles mrsMeisai.CellEnter

        Dim strMSG As String
        Dim nudPARA As NumericUpDown

        ' With gintMAX伝票行 = 10, rows 0 to 9 are allowed and entering row 10 moves the user back.
        ' The handler does not exit afterwards, so the guide text below is still set.
        If gintMAX伝票行 <= e.RowIndex Then
            strMSG = "登録は最大 " & gintMAX伝票行 & "行までです。  追加出来ません。"
            MessageBox.Show(strMSG, "確認",
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            SelectionActions.MoveToPreviousRow.Execute(mrsMeisai)

        End If

        ' Selecting from 0 for 100 characters selects the whole numeric value, so typing replaces
        ' it.
        nudPARA = TryCast(mrsMeisai.EditingControl, NumericUpDown)
        If nudPARA IsNot Nothing Then
            nudPARA.Select(0, 100)
        End If

        ' A cell name not listed here keeps the previous guide message, which is shown again
        ' anyway.
        Select Case mrsMeisai.CurrentCell.Name

            Case "JAN"
                CntFP.mcntFPstrMsg = "商品コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で商品検索"
            Case "KOSU"
                CntFP.mcntFPstrMsg = "数量を確認、入力して下さい"
            Case "UKIN"
                CntFP.mcntFPstrMsg = "上代を確認、入力して下さい"
            Case "DKIN"
                CntFP.mcntFPstrMsg = "下代を確認、入力してください"
            Case "chkDelete"
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If
        End Select

        CntFP.cntsubFP_Disp(5)

    End Sub

#End Region

End Class
