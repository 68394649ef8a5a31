' Validates and stores edits made in the slip detail grid mrsMeisai, and keeps the arrays
' gudtMeisai and gudtIniValue in step with it, with grid row r held in element r+1 of each. A
' product code reaches the JAN cell by typing, or from the product selection dialog opened with
' Home or a double-click. On cell validation the code is checked, the product and its department
' are read from the masters, and the row's array element is filled and redisplayed. Quantity and
' price edits recompute that element's tax-included prices and line totals before the row and the
' totals are redrawn.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region "伝票明細関連"

    ''' <summary>
    ''' Of the keys listed, only Home does any work, and only in the JAN cell; the other cases are
    ''' empty and fall through.
    ''' </summary>
    Private Sub EditingControl_KeyDown(sender As Object, e As KeyEventArgs)
        ' Without a current row there is no cell name to test, so the key is ignored.
        If mrsMeisai.CurrentRow Is Nothing Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Left
            Case Keys.Right
            Case Keys.Up
            Case Keys.Down
            ' Home in the JAN cell opens the product dialog as a single-selection search limited
            ' to this company and to the store typed in txtTenpo.
            Case Keys.Home

                'JAN参照
                If mrsMeisai.CurrentCell.Name = "JAN" Then

                    'ベース画面へフォーカスを移さないよう変更
                    Dim objF As New frmSYOHN_SELECT.mFrmSYOHN_SELECT
                    With objF
                        .CommDB = gobjCommDB
                        .mintInKaisya = gintIni会社
                        .mintInTENPO = Val(txtTenpo.Text)
                        .mblnMultiSelect = False    '複数選択
                        .mbln初期表示 = False
                        .mblnTaxMode = True
                        .mintSyohnTenpoLock = gintSyohnTenpoLock
                    End With

                    ' The dialog is modal, so the result flags below are read only after it
                    ' closes; Refresh repaints the form once the dialog is gone.
                    objF.ShowDialog()
                    Me.Refresh()
                    ' Only a confirmed selection changes the cell; the code of the first selected
                    ' item is used because multi-select is off.
                    If objF.mblnOutFlag = True Then
                        ' The new code is written to the editor, not to the cell, so it still goes
                        ' through the grid's validation as a typed value would; the editor must be
                        ' a NumericUpDownEditingControl or the cast throws.
                        CType(sender, NumericUpDownEditingControl).Value = objF.mudtOutSYOHN(0).lngCD
                        'フィールドセット後にNextCellできず（Canceled=True?）JAN場所でなくJAN隣りへ
                        SelectionActions.MoveToNextCell.Execute(mrsMeisai)

                        'イベント内で処理を実行する場合、
                        'このプロパティ値（e.Handled）を True に設定しなければならない。
                        e.Handled = True

                    End If
                    ' The dialog is disposed whether or not a product was chosen.
                    objF.Dispose()

                End If

            Case Keys.Enter
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' A double-click does the same product lookup as Home in KeyDown but leaves e unchanged; any
    ''' cell other than JAN is ignored.
    ''' </summary>
    Private Sub EditingControl_DoubleClick(sender As Object, e As EventArgs)

        Select Case mrsMeisai.CurrentCell.Name
            Case "JAN"

                'ベース画面へフォーカスを移さないよう変更
                Dim objF As New frmSYOHN_SELECT.mFrmSYOHN_SELECT
                With objF
                    .CommDB = gobjCommDB
                    .mintInKaisya = gintIni会社
                    .mintInTENPO = Val(txtTenpo.Text)
                    .mblnMultiSelect = False    '複数選択
                    .mbln初期表示 = False
                    .mblnTaxMode = True
                    .mintSyohnTenpoLock = gintSyohnTenpoLock
                End With

                objF.ShowDialog()
                Me.Refresh()
                If objF.mblnOutFlag = True Then
                    CType(sender, NumericUpDownEditingControl).Value = objF.mudtOutSYOHN(0).lngCD
                    'フィールドセット後にNextCellできず（Canceled=True?）JAN場所でなくJAN隣りへ
                    SelectionActions.MoveToNextCell.Execute(mrsMeisai)


                End If
                objF.Dispose()
        End Select
    End Sub

    Private Sub mrsMeisai_CellLeave(sender As Object, e As CellEventArgs) Handles mrsMeisai.CellLeave

    End Sub

    ''' <summary>
    ''' The row index is taken before validation, because fncCheckSet_MrsValue can add a row to the
    ''' grid.
    ''' </summary>
    Private Sub mrsMeisai_CellValidating(sender As Object, e As CellValidatingEventArgs) Handles mrsMeisai.CellValidating
        Dim intROW As Integer
        intROW = mrsMeisai.CurrentRow.Index

        ' On success the row's array element is shown again in full and the totals are recomputed,
        ' so a new JAN fills its product columns here.
        If fncCheckSet_MrsValue(sender, e) = True Then

            '値の再表示
            subDisp_MeisaiArray(intROW)     ' 商品情報列の表示
            subTotal_Mrs()                  ' 計欄の再表示

        Else
            ' Cancelling keeps focus in the bad cell; when mblnChk_Cancel is True the edit is let
            ' go so the user can leave.
            If mblnChk_Cancel = False Then
                e.Cancel = True
            End If
        End If
    End Sub

    '機能：変更されたセルの値チェック・データセット
    '戻値：True=OK/False=NG
    Private Function fncCheckSet_MrsValue(sender As Object, e As CellValidatingEventArgs) As Boolean
        ' Returns False to keep the user in the cell. Messages are shown here or by the checks it
        ' calls, except when a zero JAN is left on a row other than the last.
        Dim intROW As Integer
        intROW = mrsMeisai.CurrentRow.Index

        Dim strErr As String = ""
        Dim intSameRow As Integer
        Dim lngJAN As Long
        Dim decDKIN As Decimal
        Dim decUKIN As Decimal

        '------------------------------------------------------
        '   エリアのサイズ確認
        '------------------------------------------------------
        If gudtMeisai.Length <= mrsMeisai.RowCount Then
            ' Grows both arrays together once they are no larger than the row count. ReDim sets
            ' the upper bound, so with 10 rows and length 10 both become length 16, leaving room
            ' for element RowCount+1 used by an added row.
            ReDim Preserve gudtMeisai(mrsMeisai.RowCount + 5)
            ReDim Preserve gudtIniValue(mrsMeisai.RowCount + 5)
        End If

        '------------------------------------------------------
        '   チェックとデータセット
        '------------------------------------------------------
        Select Case mrsMeisai.CurrentCell.Name

            '------------------------------------------------------
            '   ＪＡＮコード
            '------------------------------------------------------
            Case "JAN"

                lngJAN = CLng(e.FormattedValue)
                'JANを入れずに抜けた場合
                If lngJAN = 0 Then
                    '最終行なら ok
                    If intROW = mrsMeisai.RowCount - 1 Then
                        ' A blank code is accepted only on the last row, which is the empty input
                        ' row; elsewhere the user must enter a code.
                        Return True
                    Else
                        Return False
                    End If
                End If

                'JAN Check
                If fncCheckJAN_Tool(lngJAN.ToString, mblnChk_Cancel) = False Then
                    ' fncCheckJAN_Tool is also handed mblnChk_Cancel, which decides both whether
                    ' the cell is cancelled and whether messages appear.
                    Return False

                Else    '（重複ＯＫならば）
                    ' fncCheckSameJAN gives the index of another row with this code, or -1; the
                    ' message shows it 1-based, so index 2 reads as row 3.
                    intSameRow = fncCheckSameJAN(lngJAN, intROW)
                    If intSameRow > -1 Then
                        strErr = "既に同じ商品コードが " & (intSameRow + 1).ToString & "行目に在ります。"
                        MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    '前回と同じJANならば
                    If gudtMeisai(intROW + 1).lngJAN = lngJAN AndAlso gudtMeisai(intROW + 1).intERR = 0 Then
                        ' Re-entering an unchanged code on a row without an error skips the master
                        ' read, so the quantity and prices already edited on that row are kept.
                        Return True
                    End If

                    '商品マスタから取得
                    strErr = fncCell_JAN(intROW, lngJAN)

                    ' A master read error still leaves the row unchanged in colour and size; the
                    ' message is shown only when the cancel flag is off.
                    If strErr <> "" Then
                        If mblnChk_Cancel = False Then
                            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        Return False

                    Else
                        'マスタあり（商品ar情報をセット）
                        '色替え なし前提 黄色に色戻し
                        If mrsMeisai.Rows(intROW).Cells(0).Style.BackColor = Color.Orange Then
                            '色変更
                            ChangeRowColor(intROW, Color.GreenYellow)
                            'エラーナッシング
                            gudtMeisai(intROW + 1).intERR = 0
                        End If
                        '最終行の場合
                        If intROW + 1 = mrsMeisai.RowCount Then
                            ' A valid code on the last row adds a new blank row while the count is
                            ' within gintMAX伝票行; with a limit of 10, a count of 10 becomes 11.
                            If mrsMeisai.RowCount <= gintMAX伝票行 Then
                                Me.mrsMeisai.RowCount = Me.mrsMeisai.RowCount + 1
                            End If
                        End If
                    End If
                End If

            '------------------------------------------------------
            '   個数
            '------------------------------------------------------
            Case "KOSU"
                '値の大きさCHK&Set
                If CheckMaxValue(CDec(e.FormattedValue), gudtMeisai(intROW + 1).decDKIN, gudtMeisai(intROW + 1).decUKIN) = False Then
                    ' The size check uses the new quantity with the prices already stored, and the
                    ' quantity is stored even when unchanged.
                    Return False
                End If
                subCell_KOSU(intROW, CDec(e.FormattedValue))

            '------------------------------------------------------
            '   下代
            '------------------------------------------------------
            Case "DKIN"
                decDKIN = CDec(e.FormattedValue)
                ' A price is checked and stored only if it differs from the array value, so
                ' leaving an unchanged cell keeps the derived values as they are.
                If gudtMeisai(intROW + 1).decDKIN <> decDKIN Then

                    '値の大きさCHK&Set
                    If CheckMaxValue(gudtMeisai(intROW + 1).decKOSU, decDKIN, gudtMeisai(intROW + 1).decUKIN) = False Then
                        Return False
                    End If
                    subCell_DKIN(intROW, decDKIN)
                End If

            '------------------------------------------------------
            '   売単価
            '------------------------------------------------------
            Case "UKIN"

                decUKIN = CDec(e.FormattedValue)
                If gudtMeisai(intROW + 1).decUKIN <> decUKIN Then

                    '値の大きさCHK&Set
                    If CheckMaxValue(gudtMeisai(intROW + 1).decKOSU, gudtMeisai(intROW + 1).decDKIN, decUKIN) = False Then
                        Return False
                    End If
                    subCell_UKIN(intROW, decUKIN)
                End If

            ' Any other cell is accepted without checks or storage.
            Case Else
        End Select

        Return True

    End Function

    ''' <summary>
    ''' The limits are the Maximum values of the DKEI and UKEI cells in the grid template. Absolute
    ''' values are used, so a negative quantity or price is held to the same bound.
    ''' </summary>
    Private Function CheckMaxValue(ByVal decKOSU As Decimal, ByVal decDKIN As Decimal, ByVal decUKIN As Decimal) As Boolean
        Dim strErr As String

        If Math.Abs(decKOSU * decDKIN) > Template_F0407MH1.DKEI.Maximum Or Math.Abs(decKOSU * decUKIN) > Template_F0407MH1.UKEI.Maximum Then
            strErr = "大き過ぎる値です。" & vbCrLf & "再入力出来ない時は DELｷｰで一旦削除してから再入力して下さい。"
            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns an empty string on success, or the message to show.
    ''' </summary>
    Private Function fncCell_JAN(ByVal intMRow As Integer, lngJan As Long) As String
        Dim strErr As String = ""

        ' The product record is replaced by a one-element array holding the key, which fnc商品_get
        ' fills in place.
        gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
        With gobjSYOHN.mudtSYOHN(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
            .mlngCD = lngJan
        End With
        If gobjSYOHN.fnc商品_get() = False Then
            Return gstrMsg商品未登録
        End If

        ' The department is read using the department code from the product just loaded.
        gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
        gobjBumon.mudtBUMON(0).mintCD = gobjSYOHN.mudtSYOHN(0).mintBUMON
        If gobjBumon.fnc部門_get() = False Then
            Return gstrMsg部門未登録
        End If

        With gobjSYOHN.mudtSYOHN(0)
            ' A product tax class of 9 takes the department's class. The record passed to
            ' subSet_MeisaiArray carries the substituted value into intTAXKUBN and intSIRTAX.
            If .mintSIRTAX = 9 Then
                .mintSIRTAX = gobjBumon.mudtBUMON(0).mintSIRTAX
            End If

            ' Classes 0 and 2 store the tax-excluded price as the base price and class 1 stores
            ' the tax-included one; any other class leaves those two fields unchanged.
            Select Case .mintSIRTAX
                Case 0 ' 外税なら内税=外税（単価）
                    gudtIniValue(intMRow + 1).decDKINN = .mdecDKIN
                    gudtIniValue(intMRow + 1).decUKINN = .mdecUKIN

                Case 1 ' 内税なら内税=内税（単価）
                    gudtIniValue(intMRow + 1).decDKINN = .mdecDKINS
                    gudtIniValue(intMRow + 1).decUKINN = .mdecUKINS

                Case 2 ' 非課税なら内税=外税（単価）
                    gudtIniValue(intMRow + 1).decDKINN = .mdecDKIN
                    gudtIniValue(intMRow + 1).decUKINN = .mdecUKIN

                ' An invalid tax class still fills the row below; the message is returned, and the
                ' caller then keeps the user in the cell.
                Case Else
                    strErr = gstrMsg税区分不正
            End Select

            ' These master prices are kept so that subCell_DKIN and subCell_UKIN can restore the
            ' master tax-included price when the user types the master price back in.
            gudtIniValue(intMRow + 1).decDKIN = .mdecDKIN
            gudtIniValue(intMRow + 1).decUKIN = .mdecUKIN
            gudtIniValue(intMRow + 1).decDKINS = .mdecDKINS 'マイナスの可能性があるため必ず値をセット
            gudtIniValue(intMRow + 1).decUKINS = .mdecUKINS 'マイナスの可能性があるため必ず値をセット
            gudtIniValue(intMRow + 1).decSDKIN = .mdecSDKIN
            gudtIniValue(intMRow + 1).decSDKINS = .mdecSDKINS
            gudtIniValue(intMRow + 1).decBUDUMI_PKIN = .mdecBUDUMI_PKIN
            gudtIniValue(intMRow + 1).decBUDUMI_KIN = .mdecBUDUMI_KIN

            '部門のサイズ区分は現在未使用（常に０）
            Call subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0), gobjBumon.mudtBUMON(0).mintSIZEKUBN)
            Return strErr
        End With
    End Function

    ''' <summary>
    ''' Recomputes each line total as unit price times the new quantity; prices are not changed.
    ''' </summary>
    Private Sub subCell_KOSU(intMRow As Integer, decKOSU As Decimal)
        Dim intROW As Integer = intMRow + 1
        With gudtMeisai(intROW)
            .decKOSU = decKOSU
            .decDKEI = .decDKIN * .decKOSU
            .decDKEIS = .decDKINS * .decKOSU
            .decUKEI = .decUKIN * .decKOSU
            .decUKEIS = .decUKINS * .decKOSU
            .decSDKEI = .decSDKIN * .decKOSU
            .decSDKEIS = .decSDKINS * .decKOSU
            .decBUDUMI_PKEI = .decBUDUMI_PKIN * .decKOSU
            '仮に歩積み額、歩積み対象額がある場合、歩積み額＝０は対象外
            If .decSDKIN = 0 Then
                ' The total for BUDUMI_KIN is kept at zero whenever the unit SDKIN is zero, even
                ' if BUDUMI_KIN is set.
                .decBUDUMI_KEI = 0
            Else
                .decBUDUMI_KEI = .decBUDUMI_KIN * .decKOSU
            End If

        End With
    End Sub

    ''' <summary>
    ''' Stores a new cost price and derives its tax-included price, its split into parts and the
    ''' line totals, all using the slip date from txtSDate.
    ''' </summary>
    Private Sub subCell_DKIN(intMRow As Integer, decDKINN As Decimal)
        Dim intROW As Integer = intMRow + 1
        Dim intMDATE As Integer = fncCheck_CInt(txtSDate.Text)

        With gudtMeisai(intROW)
            .decDKIN = decDKINN
            ' Tax classes other than 0, 1 and 2 leave DKINS as it was.
            Select Case .intTAXKUBN
                Case 0, 1
                    '前回と同じ価格ならば戻す
                    If gudtIniValue(intROW).decDKIN = decDKINN Then
                        ' Re-entering the master price restores the master's tax-included value
                        ' rather than recomputing it, so its rounding matches the master.
                        .decDKINS = gudtIniValue(intROW).decDKINS
                        '違うならば再計算
                    Else
                        ' The tax-included price is computed with the global rounding mode, the
                        ' row's department and the slip date.
                        .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, intMDATE)
                    End If
                ' Class 2 is non-taxable, so the tax-included price equals the entered price.
                Case 2
                    .decDKINS = decDKINN
            End Select

            ' A zero price clears every derived part and its total.
            If decDKINN = 0 Then
                .decSDKIN = 0
                .decBUDUMI_PKIN = 0
                .decSDKINS = 0
                .decSDKEI = 0
                .decSDKEIS = 0
                .decBUDUMI_PKEI = 0
                .decBUDUMI_KEI = 0
            Else    '.decDKEIが０の場合未設定（小計ボタン押下時にセットされる）
                ' SDKIN is the percentage result of fncGetパーセント歩積み額 on the price less BUDUMI_KIN,
                ' using rate BUDUMI_P.
                .decSDKIN = fncGetパーセント歩積み額(decDKINN - .decBUDUMI_KIN, gint歩積み端数処理, .decBUDUMI_P)
                ' The remainder goes to BUDUMI_PKIN, so SDKIN + BUDUMI_PKIN + BUDUMI_KIN always
                ' equals DKIN; with DKIN 1000, BUDUMI_KIN 100 and SDKIN 850, BUDUMI_PKIN is 50.
                .decBUDUMI_PKIN = .decDKIN - .decSDKIN - .decBUDUMI_KIN

                ' The tax-included SDKIN is computed as for DKINS, with the same rounding,
                ' department and slip date.
                .decSDKINS = fncGet税込額(.decSDKIN, gint端数処理, .intBUMON, intMDATE)
                .decSDKEI = .decSDKIN * .decKOSU
                .decSDKEIS = .decSDKINS * .decKOSU
                .decBUDUMI_PKEI = .decBUDUMI_PKIN * .decKOSU
                .decBUDUMI_KEI = .decBUDUMI_KIN * .decKOSU
            End If

            ' Line totals are computed after both branches, so they always use the final DKIN and
            ' DKINS.
            .decDKEI = .decDKIN * .decKOSU
            .decDKEIS = .decDKINS * .decKOSU
        End With
    End Sub

    ''' <summary>
    ''' Works like subCell_DKIN for the selling price, but has no part split, so only the
    ''' tax-included price and the two totals change.
    ''' </summary>
    Private Sub subCell_UKIN(intMRow As Integer, decUKINN As Decimal)
        Dim intROW As Integer = intMRow + 1
        Dim intMDATE As Integer = fncCheck_CInt(txtSDate.Text)

        With gudtMeisai(intROW)
            .decUKIN = decUKINN
            Select Case .intTAXKUBN
                Case 0, 1
                    '前回と同じ価格ならば戻す
                    If gudtIniValue(intROW).decUKIN = decUKINN Then
                        .decUKINS = gudtIniValue(intROW).decUKINS
                        '違うならば再計算
                    Else
                        .decUKINS = fncGet税込額(.decUKIN, gint端数処理, .intBUMON, intMDATE)
                    End If
                Case 2
                    .decUKINS = decUKINN
            End Select

            ' The quantity is not changed here, so a row without a quantity keeps zero totals.
            .decUKEI = .decUKIN * .decKOSU
            .decUKEIS = .decUKINS * .decKOSU
        End With
    End Sub

    ''' <summary>
    ''' SQL_SYOHNにて取得した値を明細部にセット
    ''' </summary>
    Private Sub subSet_MeisaiArray(intMRow As Integer, _
                                   ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data, _
                                   ByVal intSIZEKUBN As Integer)

        ' Overwrites the product fields of the row's element but keeps its quantity; totals are
        ' computed from the new prices and the old quantity.
        With gudtMeisai(intMRow + 1)
            .intLine = intMRow + 1
            .intMKUBN = udtSYOHN.mintSETKUB
            .intBGYO = 0    ' 0:商品 1:行見出し
            .lngTANTO = fncCheck_CLng(txtTanto.Text)
            .intSIIRE = udtSYOHN.mintSIIRE
            .intMAKER = udtSYOHN.mintMAKER
            .intBUMON = udtSYOHN.mintBUMON
            .intABUMON = 0  '中分類
            .lngJAN = udtSYOHN.mlngCD
            .intITAK = udtSYOHN.mintITAK
            ' mintSIRTAX may already hold the department's class in place of 9, set in
            ' fncCell_JAN.
            .intTAXKUBN = udtSYOHN.mintSIRTAX ' 取得後内税・外税値（基準単価）
            .decDKIN = udtSYOHN.mdecDKIN
            .decDKINS = udtSYOHN.mdecDKINS
            .decUKIN = udtSYOHN.mdecUKIN
            .decUKINS = udtSYOHN.mdecUKINS
            .decDKEI = .decDKIN * .decKOSU
            .decDKEIS = .decDKINS * .decKOSU
            .decUKEI = .decUKIN * .decKOSU
            .decUKEIS = .decUKINS * .decKOSU
            .intFRKUBN = fncCheck_CInt(txt振替種別.Text)
            ' The carried-over values are cleared only when intGYO is zero; otherwise they are
            ' kept for that row.
            If .intGYO = 0 Then
                .intSKUBN = 0   '通常伝票
                .intZKOSIN = 0  'コロ個数
                .lngJan_Old = 0
                .decZKOSU_Old = 0
                .decZDKEI_Old = 0
                .decZUKEI_Old = 0
            End If
            ' The slip date is stored on the line and is also the date that subCell_DKIN and
            ' subCell_UKIN pass to the tax calculation.
            .intNDATE = fncCheck_CInt(txtSDate.Text)
            'S/s伝票区分
            .strHINBAN = udtSYOHN.mstrHINBAN
            .intCOLONO = udtSYOHN.mintCOLONO
            .intSIZENO = udtSYOHN.mintSIZENO
            .intKISETU = udtSYOHN.mintKISETU
            .intKIKAKCD1 = udtSYOHN.mintKIKAKCD1
            .intKIKAKCD2 = udtSYOHN.mintKIKAKCD2
            .intKIKAKCD3 = udtSYOHN.mintKIKAKCD3
            .intKIKAKCD4 = udtSYOHN.mintKIKAKCD4
            .intKIKAKCD5 = udtSYOHN.mintKIKAKCD5
            .intKIKAKCD6 = udtSYOHN.mintKIKAKCD6
            .intHINKUBN1 = udtSYOHN.mintHINKUBN1
            .intHINKUBN2 = udtSYOHN.mintHINKUBN2
            .intGENKA = udtSYOHN.mintGENKA
            .intPRES = udtSYOHN.mintPRES
            .strNAME = udtSYOHN.mstrNM
            .strCOLONAME = udtSYOHN.mstrCOLOR
            .strSIZENAME = udtSYOHN.mstrSSIZE
            .intSIRTAX = udtSYOHN.mintSIRTAX

            .decSDKIN = udtSYOHN.mdecSDKIN
            .decSDKINS = udtSYOHN.mdecSDKINS
            .decBUDUMI_P = udtSYOHN.mdecBUDUMI_P
            .decBUDUMI_PKIN = udtSYOHN.mdecBUDUMI_PKIN
            .decBUDUMI_KIN = udtSYOHN.mdecBUDUMI_KIN
            .decSDKEI = .decSDKIN * .decKOSU
            .decSDKEIS = .decSDKINS * .decKOSU
            .decBUDUMI_PKEI = .decBUDUMI_PKIN * .decKOSU
            '仮に歩積み額、歩積み対象額がある場合、歩積み額＝０はFALSE
            If .decSDKIN = 0 Then
                ' The same zero-SDKIN rule as in subCell_KOSU applies.
                .decBUDUMI_KEI = 0
            Else
                .decBUDUMI_KEI = .decBUDUMI_KIN * .decKOSU
            End If
        End With

    End Sub

    ''' <summary>
    ''' Writes the row's array element back into the grid, looking names up from the loaded tables.
    ''' </summary>
    Private Sub subDisp_MeisaiArray(intMRow As Integer)
        With gudtMeisai(intMRow + 1)
            ' Item and season cells are written only for codes above zero; for zero they keep
            ' their previous contents.
            mrsMeisai(intMRow, "JAN").Value = .lngJAN
            mrsMeisai(intMRow, "NM_JAN").Value = .strNAME

            '仕入先
            mrsMeisai(intMRow, "SIIRE_NM").Value = fncGetNM_MyTable(gdtbSIIRE, .intSIIRE)
            mrsMeisai(intMRow, "HINBAN_CD").Value = .strHINBAN

            '項目
            If 0 < .intBUMON Then mrsMeisai(intMRow, "ITEM").Value = _
                fncGetNM_MyTable(gdtbBUMON, .intBUMON)

            '季節
            If 0 < .intKISETU Then mrsMeisai(intMRow, "KISETU").Value = _
                fncGetNM_MyTable(gdtb季節, .intKISETU)

            '色
            If gblnColorNameType = False Then .strCOLONAME = _
                fncGetNM_MyTable(gdtbCOLOR, .intCOLONO)
            'サイズ
            If gblnSizeNameType = False Then .strSIZENAME = fncGetSIZE_NM(6, .intSIZENO)
            ' When the name-type flags are False, the colour and size names are rebuilt from their
            ' codes and saved back into the array before being shown.
            mrsMeisai(intMRow, "SIZE_A").Value = .strSIZENAME
            mrsMeisai(intMRow, "COLOR").Value = .strCOLONAME
            mrsMeisai(intMRow, "KOSU").Value = .decKOSU
            ' Cost price and cost total are shown only when gintIni下代表示 is above zero.
            If 0 < gintIni下代表示 Then
                mrsMeisai(intMRow, "DKIN").Value = .decDKIN
                mrsMeisai(intMRow, "DKEI").Value = .decDKIN * .decKOSU
            End If
            mrsMeisai(intMRow, "UKIN").Value = .decUKIN
            ' The displayed totals are recomputed as price times quantity instead of being read
            ' from the stored UKEI and DKEI.
            mrsMeisai(intMRow, "UKEI").Value = .decUKIN * .decKOSU

            ' Colours are applied after all values are written, so they match the row's final
            ' contents.
            SetForeColor(intMRow)
        End With
    End Sub
#End Region


End Class
