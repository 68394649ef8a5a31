' Loads a transfer slip's detail rows into the MultiRow grid, keeps running totals, and packs the
' edited rows back into gobjIDOTZ for saving. fncGet_1伝票 checks that exactly one slip matches the
' key and fetches it, then sub表示_1伝票 copies it into gudtMeisai, fills the header and calls
' subDisp_MrsGrid and subTotal_Mrs. gudtMeisai is 1-based while grid rows are 0-based, and the
' grid always ends with one new-entry row. When saving, fncMake振替Data writes the key and rows to
' gobjIDOTZ and uses fncAdd移動バラ to expand each set product into its component rows.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region "コントロールリストの定義"

#End Region

#Region "メンバー変数定義"

#End Region


#Region "サブルーチン"
    Private Sub subDisp_MrsGrid(ByVal udtkey As ClsIDOT.ClsIDOT.Data_Key, ByVal intReadMax As Integer)


        Dim intRow As Integer
        Dim intGRow As Integer
        Dim strHantei As String = ""

        ' The extra row is the grid's new-entry row, which other methods leave out by looping only
        ' to RowCount - 2.
        mrsMeisai.RowCount = intReadMax + 1

        'データ表示
        For intRow = 1 To intReadMax

            'Grid 行追加
            intGRow = intRow - 1

            ' gudtMeisai(intRow) is edited in place, so the product name, attributes and colour or
            ' size names written here are the ones later saved by fncMake振替Data.
            With gudtMeisai(intRow)
                .intLine = intRow

                ' The department lookup reads its key from, and returns its result in, a fresh
                ' one-element buffer, so nothing from the previous row's lookup is reused.
                gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
                gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                gobjBumon.mudtBUMON(0).mintCD = .intBUMON
                If gobjBumon.fnc部門_get = True Then
                    mrsMeisai(intGRow, "ITEM").Value = gobjBumon.mudtBUMON(0).mstrNM
                Else
                    mrsMeisai(intGRow, "ITEM").Value = gstrMsg部門未登録
                End If

                ' The product is looked up by company, store and JAN. The company comes from the
                ' slip key, not from gintIni会社 as in the department lookup.
                gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
                gobjSYOHN.mudtSYOHN(0).mintKAISYA = udtkey.intKAISYA
                gobjSYOHN.mudtSYOHN(0).mintTENPO = udtkey.intTENPO
                gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                If gobjSYOHN.fnc商品_get = True Then
                    .strNAME = gobjSYOHN.mudtSYOHN(0).mstrNM
                Else
                    .strNAME = gstrMsg商品未登録
                End If

                .intKIKAKCD1 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD1
                .intKIKAKCD2 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD2
                .intKIKAKCD3 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD3
                .intKIKAKCD4 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD4
                .intKIKAKCD5 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD5
                .intKIKAKCD6 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD6
                .intHINKUBN1 = gobjSYOHN.mudtSYOHN(0).mintHINKUBN1
                .intHINKUBN2 = gobjSYOHN.mudtSYOHN(0).mintHINKUBN2
                .intGENKA = gobjSYOHN.mudtSYOHN(0).mintGENKA
                .intPRES = gobjSYOHN.mudtSYOHN(0).mintPRES

                .intJAN_Out_Flag = 0
                .intJAN_In_Flag = 0

                '色名
                If gblnColorNameType = True Then
                    ' Colour and size names come either straight from the product master or from a
                    ' code lookup (colour table, or size group 6), depending on the two global
                    ' switches.
                    .strCOLONAME = gobjSYOHN.mudtSYOHN(0).mstrCOLOR
                Else
                    .strCOLONAME = fncGetNM_MyTable(gdtbCOLOR, .intCOLONO)
                End If


                If .strSIZENAME = " " Then .strSIZENAME = ""
                If gblnSizeNameType = True Then
                    .strSIZENAME = gobjSYOHN.mudtSYOHN(0).mstrSSIZE
                Else
                    .strSIZENAME = fncGetSIZE_NM(6, .intSIZENO)
                End If

                ' The purchase-tax setting on the line is taken from the line's own tax class, not
                ' from the product master.
                .intSIRTAX = .intTAXKUBN

                ' These _Old fields are filled before any editing, so they hold the JAN, quantity
                ' and amounts exactly as read from the stored slip.
                .lngJan_Old = .lngJAN
                .decZKOSU_Old = .decKOSU
                .decZDKEI_Old = .decDKEI    'Add -2013.12.16-()
                .decZUKEI_Old = .decUKEI    'Add -2013.12.16-()


                mrsMeisai(intGRow, "JAN").Value = .lngJAN
                mrsMeisai(intGRow, "NM_JAN").Value = .strNAME
                mrsMeisai(intGRow, "SIIRE_NM").Value = fncGetNM_MyTable(gdtbSIIRE, .intSIIRE)

                mrsMeisai(intGRow, "HINBAN_CD").Value = .strHINBAN
                mrsMeisai(intGRow, "KISETU").Value = fncGetNM_MyTable(gdtb季節, .intKISETU)
                mrsMeisai(intGRow, "SIZE_A").Value = .strSIZENAME
                mrsMeisai(intGRow, "COLOR").Value = .strCOLONAME
                ' The purchase unit price and amount columns are written only when gintIni下代表示 is
                ' positive. Otherwise those cells keep their default value.
                If 0 < gintIni下代表示 Then
                    'Grid 仕入単価
                    mrsMeisai(intGRow, "DKIN").Value = .decDKIN
                    'Grid 仕入金額（税抜き）
                    mrsMeisai(intGRow, "DKEI").Value = .decDKEI
                End If
                'Grid 数量
                mrsMeisai(intGRow, "KOSU").Value = .decKOSU
                'Grid ＵＰ単価(税抜き）
                mrsMeisai(intGRow, "UKIN").Value = .decUKIN

                'Grid ＵＰ金額(税抜き）
                mrsMeisai(intGRow, "UKEI").Value = .decUKEI


                '商品マスター検索エラーはGrid の行色を設定
                If .intERR = 99999999 Then
                    ' Lines whose intERR is 99999999 failed the product-master check and are shown
                    ' in orange before the normal fore colours are applied.
                    Call ChangeRowColor(intGRow, Color.Orange)
                End If

                'Grid の色を設定
                Call SetForeColor(intGRow)

            End With

            '工程前データ
            With gudtIniValue(intRow)
                ' gudtIniValue keeps each line's unit prices as loaded, one entry per line at the
                ' same 1-based index as gudtMeisai.
                .decDKIN = gudtMeisai(intRow).decDKIN
                .decDKINS = gudtMeisai(intRow).decDKINS
                .decDKINN = gudtMeisai(intRow).decDKIN
                .decUKIN = gudtMeisai(intRow).decUKIN
                .decUKINS = gudtMeisai(intRow).decUKINS   'Add -2012.02.29-()
                .decUKINN = gudtMeisai(intRow).decUKIN
            End With
        Next

        ' The MultiRow selection action puts the cursor back on the first cell after the grid is
        ' refilled.
        SelectionActions.MoveToFirstCell.Execute(mrsMeisai)

    End Sub

    ''' <summary>
    ''' Sums quantity and amounts over all grid rows except the new-entry row, skipping lines
    ''' flagged in intchkDelete. Only quantity, purchase amount and UP amount are shown. For
    ''' example, with RowCount = 4, gudtMeisai(1..3) are summed.
    ''' </summary>
    Private Sub subTotal_Mrs()

        Dim decKOSU_T As Decimal = 0
        Dim decDKEI_T As Decimal = 0
        Dim decDKEIS_T As Decimal = 0
        Dim decUKEI_T As Decimal = 0
        Dim decUKEIS_T As Decimal = 0

        Dim intRow As Integer
        Dim intMAX As Integer
        Dim intGRow As Integer
        Dim intSGYO As Integer

        '1行も無しは処理はない
        intSGYO = 0

        'Gridの行数を取得
        intMAX = mrsMeisai.RowCount

        ' With an empty grid, RowCount is 1 and the loop runs from 0 to -1, so it does nothing and
        ' all totals show 0.
        For intRow = intSGYO To intMAX - 2
            '行数を１から開始する
            intGRow = intRow + 1

            If gudtMeisai(intGRow).intchkDelete = 0 Then

                With gudtMeisai(intGRow)
                    decKOSU_T = decKOSU_T + .decKOSU
                    decDKEI_T = decDKEI_T + .decDKEI
                    decDKEIS_T = decDKEIS_T + .decDKEIS
                    decUKEI_T = decUKEI_T + .decUKEI
                    decUKEIS_T = decUKEIS_T + .decUKEIS
                End With
            End If
        Next

        'ヘッダー部　見出し
        With Me
            ' The format adds thousands separators and always shows at least one digit, so 1234567
            ' becomes 1,234,567 and 0 becomes 0.
            .lblTkosu.Text = Format(decKOSU_T, "##,###,###,##0")

            .lblTDkei.Text = Format(decDKEI_T, "##,###,###,##0")

            .lblTUkei.Text = Format(decUKEI_T, "##,###,###,##0")

        End With
    End Sub

    ''' <summary>
    ''' Builds the save record in gobjIDOTZ: the slip key from the header controls, every detail
    ''' row, and a separate array of set-component rows. The return value is 0 when no set rows were
    ''' expanded; otherwise it is the last fncAdd移動バラ result, and a negative value means a component
    ''' lookup failed.
    ''' </summary>
    Private Function fncMake振替Data(enmMode As 処理Mode) As Integer

        Dim intRtn As Integer = 0
        Dim intRow As Integer = 0
        Dim lstBara As New List(Of ClsIDOT.ClsIDOT.Data_M) '追加分の長さ

        Dim intDENPR As Integer = 0


        With gobjIDOTZ
            '伝票支所
            If chkPrint.Checked = True Then intDENPR = 1
            'Keyデータ
            .mudtKey.intKAISYA = gintIni会社
            ' The processing date and slip date are entered as formatted text and turned into
            ' integers here. intSEQ is not set, so it keeps whatever the last search or fetch left
            ' in the key.
            .mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
            .mudtKey.intTENPO = fncCheck_CInt(txtTenpo.Text)
            ' The combo index is shifted by 11 to get the slip class code (index 0 gives 11,
            ' index 1 gives 12); the search dialog result is shifted back by the same amount.
            .mudtKey.intKUBN = cboKUBUN.SelectedIndex + 11
            .mudtKey.intATEN = 0
            .mudtKey.intDDATE = fncCheck_CInt(txtDDate.Text)
            .mudtKey.intDENP = fncCheck_CInt(txtDenp.Text)

            'Keyデータ　伝票メモを更新対象とする()
            gudtMeisai(1).strMEMO = txtBiko.Text.TrimEnd

            ' The memo was written to gudtMeisai(1) just before this loop, so the slip memo is
            ' carried only on the first detail line.
            For intRow = 0 To mrsMeisai.RowCount - 2 '新規行が最後にあるため

                ' Deleted lines are still stored. They only skip the flag reset and the set
                ' expansion.
                If gudtMeisai(intRow + 1).intchkDelete = 0 Then

                    gudtMeisai(intRow + 1).intJAN_Out_Flag = 0
                    gudtMeisai(intRow + 1).intJAN_In_Flag = 0

                    ' Only live set rows (intMKUBN = 1) with a non-zero quantity are split; the
                    ' components collect in lstBara and are stored apart from the set row itself.
                    If gudtMeisai(intRow + 1).intMKUBN = 1 _
                        And gudtMeisai(intRow + 1).decKOSU <> 0 Then

                        ' lstBara is shared by all rows, so the components of every set row are
                        ' collected in one list in grid order.
                        intRtn = fncAdd移動バラ(gudtMeisai(intRow + 1), lstBara)
                        ' On a failed component lookup the loop stops at once, so this row and the
                        ' rows after it do not get the print flag or the 10-byte trimming below.
                        If intRtn < 0 Then
                            Exit For
                        End If
                    End If


                End If

                ' The print checkbox state is copied into every processed line, deleted ones
                ' included.
                gudtMeisai(intRow + 1).intDENPR = intDENPR


                ' Colour and size names are cut to 10 bytes, as measured by fncTrimByteSize, so
                ' they fit the stored record.
                gudtMeisai(intRow + 1).strCOLONAME = fncTrimByteSize(gudtMeisai(intRow + 1).strCOLONAME, 10)
                gudtMeisai(intRow + 1).strSIZENAME = fncTrimByteSize(gudtMeisai(intRow + 1).strSIZENAME, 10)


            Next

            .mudtM = New ClsIDOT.ClsIDOT.Data_M(gudtMeisai.Length) {}
            ' The component array has one more slot than lstBara. Element 0 stays empty and the
            ' list is copied in from index 1, matching the 1-based layout of the detail array.
            .mudtMB = New ClsIDOT.ClsIDOT.Data_M(lstBara.Count) {}

            .mudtM = gudtMeisai

            '最後に追加分を追加   'Mod-2013.12.16-()
            lstBara.CopyTo(.mudtMB, 1)

        End With

        Return intRtn

    End Function

    ''' <summary>
    ''' Reads the set master for one set line, then builds one component line per set entry with
    ''' attributes from the product master. Returns the number of components, or the non-positive
    ''' value from fncGetAll when there are none. It returns -1 if any component product is not
    ''' found, and then lstBara may already hold the components added before the failure.
    ''' </summary>
    Private Function fncAdd移動バラ(ByVal udtM As ClsIDOT.ClsIDOT.Data_M, ByRef lstBara As List(Of ClsIDOT.ClsIDOT.Data_M)) As Integer

        'Add -2013.06.02-()

        Dim udtIDOTBC As ClsIDOT.ClsIDOT.Data_M
        Dim blnRtn As Boolean
        Dim j As Integer
        Dim intLastRow As Integer = 0

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = fncCheck_CInt(txtTenpo.Text)
            .mlngCd = udtM.lngJAN
            ' When gintSyohnTenpoLock is 1, the set master is read with store 0, but the component
            ' product lookups below still use the store typed on the form.
            If gintSyohnTenpoLock = 1 Then .mintTenpo = 0
        End With

        Dim intAllBara As Integer = gobjSETMF.fncGetAll 'Mod-2012.07.03-()
        ' A result of 0 returns 0, which the caller does not treat as an error. So a set with no
        ' components is simply saved without component rows.
        If intAllBara <= 0 Then Return intAllBara

        For j = 1 To intAllBara
            With gobjSYOHN
                ' The product buffer is cleared before each lookup, so a failed lookup cannot
                ' leave the previous component's data in place.
                .sub商品_Clear_All()
                With .mudtSYOHN(0)
                    .mintKAISYA = gintIni会社
                    .mintTENPO = fncCheck_CInt(txtTenpo.Text)
                    .mlngCD = gobjSETMF.mudtSETMF(j).mlngJAN
                End With

                blnRtn = .fnc商品_get

            End With

            '数量をセットする
            'Mod-2011.09.28-()
            If blnRtn = True Then
                udtIDOTBC.intLine = udtM.intLine
                udtIDOTBC.intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB
                udtIDOTBC.intBGYO = gobjSETMF.mudtSETMF(j).mintGYO
                udtIDOTBC.lngTANTO = udtM.lngTANTO

                udtIDOTBC.intSIIRE = gobjSYOHN.mudtSYOHN(0).mintSIIRE
                udtIDOTBC.intMAKER = gobjSYOHN.mudtSYOHN(0).mintMAKER
                udtIDOTBC.intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                udtIDOTBC.intABUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                udtIDOTBC.lngJAN = gobjSETMF.mudtSETMF(j).mlngJAN
                udtIDOTBC.intITAK = gobjSYOHN.mudtSYOHN(0).mintITAK
                udtIDOTBC.intTAXKUBN = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                ' Component quantity is quantity per set times the set line's quantity. For
                ' example, 2 per set on a line of 3 sets gives 6, and with a purchase unit price
                ' of 100 the amount on the next lines is 600.
                udtIDOTBC.decKOSU = gobjSETMF.mudtSETMF(j).mdecKOSU * udtM.decKOSU 'Mod-2012.02.06-()
                udtIDOTBC.decDKIN = gobjSETMF.mudtSETMF(j).mdecDKIN
                udtIDOTBC.decDKINS = gobjSETMF.mudtSETMF(j).mdecDKINS
                udtIDOTBC.decUKIN = gobjSETMF.mudtSETMF(j).mdecUKIN 'Mod -2012.01.23-()
                udtIDOTBC.decUKINS = gobjSETMF.mudtSETMF(j).mdecUKINS

                udtIDOTBC.decDKEI = udtIDOTBC.decKOSU * udtIDOTBC.decDKIN 'Mod-2011.09.28-()
                udtIDOTBC.decDKEIS = udtIDOTBC.decKOSU * udtIDOTBC.decDKINS
                udtIDOTBC.decUKEI = udtIDOTBC.decKOSU * udtIDOTBC.decUKIN
                udtIDOTBC.decUKEIS = udtIDOTBC.decKOSU * udtIDOTBC.decUKINS

                ' Each component line is built as a fresh, not-deleted line with its own transfer
                ' class, stock-update code and blank memo, whatever the set line had.
                udtIDOTBC.intFRKUBN = 0  '振替区分
                udtIDOTBC.intSKUBN = 0  'Add-2012.04.24-()
                udtIDOTBC.strMEMO = " "
                udtIDOTBC.intZKOSIN = 0 'Add -2011.07.04-()
                udtIDOTBC.intchkDelete = 0

                udtIDOTBC.strHINBAN = gobjSYOHN.mudtSYOHN(0).mstrHINBAN
                udtIDOTBC.intCOLONO = gobjSYOHN.mudtSYOHN(0).mintCOLONO
                udtIDOTBC.intSIZENO = gobjSYOHN.mudtSYOHN(0).mintSIZENO
                udtIDOTBC.intKISETU = gobjSYOHN.mudtSYOHN(0).mintKISETU
                udtIDOTBC.intKIKAKCD1 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD1
                udtIDOTBC.intKIKAKCD2 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD2
                udtIDOTBC.intKIKAKCD3 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD3
                udtIDOTBC.intKIKAKCD4 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD4
                udtIDOTBC.intKIKAKCD5 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD5
                udtIDOTBC.intKIKAKCD6 = gobjSYOHN.mudtSYOHN(0).mintKIKAKCD6
                udtIDOTBC.intHINKUBN1 = gobjSYOHN.mudtSYOHN(0).mintHINKUBN1
                udtIDOTBC.intHINKUBN2 = gobjSYOHN.mudtSYOHN(0).mintHINKUBN2
                udtIDOTBC.intGENKA = gobjSYOHN.mudtSYOHN(0).mintGENKA
                udtIDOTBC.intPRES = gobjSYOHN.mudtSYOHN(0).mintPRES

                udtIDOTBC.intJAN_Out_Flag = 0
                udtIDOTBC.intJAN_In_Flag = 0

                udtIDOTBC.strNAME = gobjSYOHN.mudtSYOHN(0).mstrNM
                udtIDOTBC.strCOLONAME = gobjSYOHN.mudtSYOHN(0).mstrCOLOR
                udtIDOTBC.strSIZENAME = gobjSYOHN.mudtSYOHN(0).mstrSSIZE

                udtIDOTBC.intSIRTAX = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                udtIDOTBC.strBUMONNM = gobjSYOHN.mudtSYOHN(0).mstrNM
                udtIDOTBC.strKISETUNM = fncGetNM_MyTable(gdtb季節, udtIDOTBC.intKISETU)

                lstBara.Add(udtIDOTBC)

            Else
                ' -1 makes fncMake振替Data stop building the save data.
                intAllBara = -1
                Exit For
            End If

        Next
        Return intAllBara

    End Function

    ''' <summary>
    ''' Looks for another live line with the same JAN. intIn_MRow is a 0-based grid row that is left
    ''' out of the search, so the row being edited does not match itself. Returns the 0-based grid
    ''' row of the first match, or -1.
    ''' </summary>
    Private Function fncCheckSameJAN(ByVal lngJAN As Long, ByVal intIn_MRow As Integer) As Integer

        Dim intRow As Integer
        Dim intGRow As Integer

        '1行も無し は処理はない

        'Gridの行数を取得
        For intRow = 0 To mrsMeisai.RowCount - 2
            '行数を１から開始する
            intGRow = intRow + 1

            If gudtMeisai(intGRow).intchkDelete = 0 _
                    And intIn_MRow <> intRow Then


                If lngJAN = gudtMeisai(intGRow).lngJAN Then
                    Return intRow
                End If

            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Passes the amount, rounding type and percentage to the shared gobj共通歩積み object, runs its
    ''' calculation and returns its output amount. The digit setting is always 0.
    ''' </summary>
    Public Function fncGetパーセント歩積み額(ByVal dec歩積み込額 As Decimal _
                                             , ByVal int端数処理 As Integer _
                                             , ByVal decパーセント歩積み As Decimal _
                                             ) As Decimal

        With gobj共通歩積み
            .mdecBUDUMIInData = dec歩積み込額
            .mdecBUDUMIP = decパーセント歩積み
            .mintInType = int端数処理
            .mintInKeta = 0  '固定
            .subBUDUMIOut()

        End With

        Return gobj共通歩積み.mdecBUDUMIOutData

    End Function

    ''' <summary>
    ''' Fetches a single slip into gobjIDOTZ. fncGetDenpCount must return exactly 1. A negative
    ''' count, 0 or more than 1 each show a message and return False before anything is read.
    ''' </summary>
    Private Function fncGet_1伝票(ByVal blnFullKey As Boolean) As Boolean

        Dim strErrMsg As String = ""
        Dim blnRtn As Boolean = False
        Dim intRowMax As Integer = 0

        ' blnFullKey is only passed on to fncGetDenpCount, which decides how much of the key is
        ' used for the count.
        intRowMax = fncGetDenpCount(blnFullKey)

        If intRowMax < 0 Then
            strErrMsg = "伝票番号のチェック エラー。"
        End If
        If intRowMax = 0 Then
            strErrMsg = "この振替伝票はありません。"
        End If
        ' When more than one slip matches, the user is sent to the F11 search, which fills the
        ' full key including the sequence number.
        If 1 < intRowMax Then
            strErrMsg = "この振替伝票は複数あります。  F11 検索 で選択して下さい。"
        End If

        If strErrMsg <> "" Then
            strErrMsg = strErrMsg & vbCrLf & "処理を中止します"
            MessageBox.Show(strErrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '-----------------------------------
        'データ取得
        '-----------------------------------
        blnRtn = gobjIDOTZ.FncIdotz_SEQ_Get
        ' The header sequence is read first and the detail rows only if that succeeds. A failure
        ' in either is returned as False with no message here.
        If blnRtn = True Then
            blnRtn = gobjIDOTZ.FncIdotz_DATA_Get
            If blnRtn = True Then
                ' Any line with transfer class 88 or 91 rejects the whole slip. The messages say
                ' that such slips were made by product regrouping or by 歩積み崩し.
                For Each wk As ClsIDOT.ClsIDOT.Data_M In gobjIDOTZ.mudtM
                    If wk.intFRKUBN = 88 Then
                        strErrMsg = "この伝票は商品組替で作成されたものです。" & vbNewLine & Space(8) & "本操作の対象外です。"
                        MessageBox.Show(strErrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    If wk.intFRKUBN = 91 Then
                        strErrMsg = "この伝票は歩積み崩しで作成されたものです。" & vbNewLine & Space(8) & "本操作の対象外です。"
                        MessageBox.Show(strErrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Next
            End If
        End If

        Return blnRtn

    End Function

    Private Sub sub表示_1伝票()

        Dim strErrMsg As String = ""

        'Grid の行数
        gintReadMax = gobjIDOTZ.mintM_Raed_Max

        ReDim gudtMeisai(gintReadMax + 5)
        ReDim gudtIniValue(gintReadMax + 5)

        gobjIDOTZ.mudtM.CopyTo(gudtMeisai, 0)

        '-----------------------------------
        'データ表示
        '-----------------------------------
        With Me
            .lbl振替種別NM.Text = fncGetNM_MyTable(gdtbSNAME, fncCheck_CInt(.txt振替種別.Text))
            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(.txtTenpo.Text))
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).lngTANTO)
            .txtTanto.Text = gudtMeisai(1).lngTANTO.ToString  'Add -2011.08.31-()
            'Add -2011.08.31-(伝票のメモを表示する)
            .txtBiko.Text = gudtMeisai(1).strMEMO
            'Add -2012.07.10-(伝票支所を表示する)
            .chkPrint.Checked = CBool(gudtMeisai(1).intDENPR)
            ' The slip date integer is shown with its digits grouped 4/2/2 around separators.
            .txtDDate.Text = Format(gobjIDOTZ.mudtKey.intDDATE, "####/##/##")
        End With

        'Grid の行数
        Call subDisp_MrsGrid(gobjIDOTZ.mudtKey, gintReadMax)
        ' The totals must come after subDisp_MrsGrid, because they read the grid's RowCount to
        ' decide how many lines to sum.
        Call subTotal_Mrs()


        ' The function keys are set for the current mode before the focus is moved below.
        Call sub処理区分Fkey設定(genmMode)

        With Me
            ' The key controls are disabled so the slip being shown cannot be switched to another
            ' key while it is edited or deleted.
            .cboKUBUN.Enabled = False
            .txt振替種別.Enabled = False
            .cbo振替種別.Enabled = False
            .txtTenpo.Enabled = False
            .cboTenpo.Enabled = False
            .txtSDate.Enabled = False
            .txtDenp.Enabled = False
        End With

        ' In change mode the cursor goes to the grid. In delete mode the function-key panel shows
        ' the delete prompt and focuses the execute key. Other modes leave the focus alone.
        If genmMode = 処理Mode.変更 Then
            mrsMeisai.Focus()
        ElseIf genmMode = 処理Mode.削除 Then
            'デフォルトの　メッセージをセット
            Me.CntFP.mcntFPstrMsg = " F" & F実行 & "実行で、この伝票を削除します。"
            Call Me.CntFP.cntsubFP_Disp(5)
            Me.CntFP.cntsubFP_Focus(F実行)
        End If

    End Sub

    ''' <summary>
    ''' Opens the slip search dialog for transfer slips of the selected class and store, with dates,
    ''' person in charge and slip number left open. Returns True only when the user picks a slip. In
    ''' that case the header controls and the full gobjIDOTZ key, sequence number included, are
    ''' filled from the choice.
    ''' </summary>
    Private Function fnc検索_FrmDENP_GET() As Boolean

        Dim blnRtn As Boolean = False

        With mobjDENP_Get
            .mcnnMate = gobjCommDB.mcnnMate
            ' The 38 passed here is the slip type the search uses for transfer slips.
            .gintInMode = 1
            .gintInDenpNo = 38 '振替
            .gintInIKaisya = gintIni会社
            .gintIn区分 = cboKUBUN.SelectedIndex + 11
            .gintIn処理日付 = 0
            .gintIn伝票日付 = 0
            .gintIn店舗 = fncCheck_CInt(txtTenpo.Text)
            .glngIn担当者 = 0
            .gintIn伝票番号 = 0
            .gintIn店舗in = 0  'Add-2012.07.10-()
            .gblnInBUDUMI = True
            .gstrIn振替種別 = gstr振替種別
        End With

        ' ShowDialog blocks until the dialog closes, so the output fields read below are final.
        mobjDENP_Get.ShowDialog()

        Me.Refresh()

        If mobjDENP_Get.gblnOutFlag = True Then

            With mobjDENP_Get

                ' The class code is turned back into a combo index by subtracting 11, the reverse
                ' of the shift used when the dialog was set up.
                Me.cboKUBUN.SelectedIndex = .gintOut区分 - 11
                Me.txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")
                Me.txtDDate.Text = Format(.gintOut伝票日付, "0000/00/00")
                Me.txt振替種別.Text = .glngOut振替.ToString
                Me.txtDenp.Text = .gintOut伝票番号.ToString
                Me.txtTenpo.Text = .gintOut店舗.ToString
            End With

            gobjIDOTZ.mintKaisya = gintIni会社
            With gobjIDOTZ
                .mudtKey.intKAISYA = gintIni会社
                .mudtKey.intS_DATE = mobjDENP_Get.gintOut処理日付
                .mudtKey.intTENPO = mobjDENP_Get.gintOut店舗
                .mudtKey.intKUBN = mobjDENP_Get.gintOut区分
                .mudtKey.intDDATE = mobjDENP_Get.gintOut伝票日付
                .mudtKey.intDENP = mobjDENP_Get.gintOut伝票番号
                ' Only this search path sets intSEQ. The save path in fncMake振替Data leaves it as
                ' it is.
                .mudtKey.intSEQ = mobjDENP_Get.gintOut連番
                '後は標準メソッドにて処理中
                blnRtn = True
            End With
        End If

        Return blnRtn

    End Function

    ''' <summary>
    ''' Shows the master picker for master code |intMaster|. The sign of intMaster only decides what
    ''' happens after a pick: -14 loads the person in charge, 5 leaves the focus where it is, and
    ''' anything else moves to the next control. Returns the picked code, or -1 on cancel, and
    ''' copies the name into lblNM when one is given.
    ''' </summary>
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, Optional ByVal lblNM As Label = Nothing) As Long

        Dim lngOutCode As Long = -1

        ' Both filter conditions are reset on every call, so ranges set for an earlier master do
        ' not carry over to this one.
        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            If intMaster < 0 Then
                .mintInMaster = intMaster * -1
            Else
                .mintInMaster = intMaster
            End If

            .mintInKaisya = gintIni会社

            Select Case .mintInMaster '
                Case 3     '店舗
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999

                Case 5     '分類
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "分類:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999

                Case 8     '仕入先
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "仕入先:"
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 999999

                Case 13     '振替種別
                    .mblnInCond1_Flag = True
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 9999999999
                    ' For transfer types, the sub-master is 9 for combo index 0 and 10 for index
                    ' 1. Any other index leaves mintInMasterSub at its previous value.
                    If cboKUBUN.SelectedIndex = 0 Then
                        .mstrInCond1_Name = "振替種別:"
                        .mintInMasterSub = 9
                    ElseIf cboKUBUN.SelectedIndex = 1 Then
                        .mstrInCond1_Name = "振替種別:"
                        .mintInMasterSub = 10
                    End If

                Case Else
            End Select

            ' The dialog is made taller when a filter is used: 500 for one condition, 525 for two.
            If .mblnInCond1_Flag = True Then
                .Height = 500
                If .mblnInCond2_Flag = True Then .Height = 525
            End If

        End With


        ' mblnChk_Cancel is True only while the modal picker is open and is cleared as soon as it
        ' closes.
        mblnChk_Cancel = True
        gFrmMs_Get.ShowDialog()
        mblnChk_Cancel = False

        With gFrmMs_Get
            If .mblnOutFlag = True Then
                ' The switch uses the signed intMaster, so a plain 14 would take the Case Else
                ' branch and not load the person in charge.
                Select Case intMaster
                    Case -14  '担当者
                        CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString 'Add(2013.03.24)()
                        Call subTANTO_Get(True) 'パスワード表示をしない
                    Case 5   '何もしない
                    Case Else
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select

                ' The returned code is set only when the picker reports a selection. Otherwise
                ' lngOutCode keeps its starting value of -1.
                lngOutCode = .mlngOutCD
                If lblNM IsNot Nothing Then
                    lblNM.Text = .mstrOutNM.TrimEnd
                End If
            End If

        End With

        Return lngOutCode

    End Function
#End Region

End Class
