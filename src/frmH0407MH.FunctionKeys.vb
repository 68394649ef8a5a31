' Runs the entry screen for 振替 slips. Startup in subInitDB loads masters, fills the combos,
' requires a valid operator and resets the screen. After that, function keys raised through
' CntFP's events switch among new, change and delete modes and run search, print, execute and
' settings. The handlers share several pieces of state: genmMode holds the current mode,
' mblnFkeyUse holds the enabled keys that subFkey_Function pushes to CntFP, mblnChk_Cancel
' suppresses entry checks during resets, and mblnDoubleAction blocks a repeated execute. Execution
' validates the grid and header, builds the update data, fills gobjIDOTZ and then calls its
' insert, update or delete routine.
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region "定数・変数定義"
    ''' <summary>
    ''' Appended to gstrAPL_PATH in subSaveMyXML, so the leading backslash makes the path land in
    ''' the INI folder under the application path.
    ''' </summary>
    Private Const C_FILE_MyXML As String = "\INI\H0407MH_振替入力.xml"  ''#4 XML Config ファイル名

    '   Fkeyの設定用定数(このプログラムで使用する各キーの機能を設定)
    Private Const F検索 As Integer = 11
    ''' <summary>
    ''' These use the same numbering that KeyDown passes on (F1 = 1), so search is F11 and execute
    ''' is F12. The values 13 and 17 lie past F12 but are still valid indexes into the 1–24 flag
    ''' range that subFkey_Function copies.
    ''' </summary>
    Private Const F実行 As Integer = 12
    Private Const F担当 As Integer = 13
    Private Const F設定 As Integer = 17
    '   他...上のリストに従い定数を設定してください


#End Region

#Region "フォームＣｌｏｓｅイベント"
    ''' <summary>
    ''' The operator, level and CSV path chosen during the session are assigned into the shared XML
    ''' settings before psb共通終了 runs, so that routine sees the current values.
    ''' </summary>
    Private Sub frmH0407MH_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '強制終了した場合
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        ' Format with "0" gives a plain integer string, for example level 3 becomes "3".
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '------------------------------------
        '終了処理
        '------------------------------------
        gobjCommDB.psb共通終了()

        ''#13 DBをClose している場合のみクローズする
        If mIniCnnState = ConnectionState.Closed Then
            ' The connection is closed only when mIniCnnState recorded it as Closed; otherwise it
            ' is left as it was.
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub
#End Region

#Region "画面初期処理"
    '   初期処理
    Private Sub subInitDB()
        ' The order matters here: masters and lookup tables must be loaded before the name lookups
        ' below, and the operator must be settled before the screen is reset and the operator
        ' fields are filled.
        Dim strReturn As String

        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ''初期マスタ取得処理
        strReturn = fncInitDB()
        ' Any non-empty return is an error text. End then stops the whole process at once, so the
        ' FormClosed handler does not run.
        If strReturn <> "" Then
            MessageBox.Show(strReturn, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        '処理コンボボックス初期化
        Call subMF_Index_Get_SName(cbo振替種別)                   '振替種別区分名

        Call subMF_Index_Get_Tenpo(cboTenpo)           '店舗

        Call subMF_Index_Get_Tanto(cboTanto)           '担当

        ' No combo box is passed for 部門 and 仕入先; this form has none for them.
        Call subMF_Index_Get_Bumon()           '部門
        Call subMF_Index_Get_Siire()           '仕入先
        Call subMF_Index_Get_その他名(gdtb季節, 3)            '季節

        Call subMF_Index_Get_その他名(gdtbCOLOR, 8)           'カラー

        ''処理プリンタはXMLからセットする
        lblPrinter.Text = fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim)

        '他処理
        '処理担当者取得
        Call subTANTO_Get(False)    '担当者取得のあとさらに処理ループを行う(内部で)
        ' The stored operator is placed in the header and the loop repeats subTANTO_Get while that
        ' code is zero or negative, so startup cannot finish without a positive operator code. For
        ' example, a stored value of 0 keeps the lookup coming back.
        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            Call subTANTO_Get(False)    '担当者取得のあとさらに処理ループを行う(内部で)
        Loop

        '画面表示
        CntHP.mcntHP_Disp()
        Call sub画面初期化(False)

        txtTanto.Text = glngIni担当者.ToString
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

        ' A store value of 99999 means no fixed store. Any other value locks the store fields to
        ' that store, and sub画面初期化 re-enables them only in the 99999 case, so the lock survives
        ' every reset.
        If gintIni処理店舗 <> 99999 Then
            txtTenpo.Text = gintIni処理店舗.ToString
            txtTenpo.Enabled = False
            cboTenpo.Enabled = False
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
        End If

        ''ｶｰｿﾙ位置
        cboKUBUN.Focus()

        ''振替種別
        Call subSetcbo振替種別()


        mblnChk_Cancel = False

    End Sub
#End Region

#Region "Methon"
    ''' <summary>
    ''' Changes to mblnFkeyUse show on the key panel only after this copy of flags 1–24 and the
    ''' redraw in display mode 1.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim i As Integer
        For i = 1 To 24
            CntFP.mcntFPintF_FUNC(i) = mblnFkeyUse(i)
        Next
        CntFP.cntsubFP_Disp(1)
    End Sub
    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "画面制御"
    ''' <summary>
    ''' Zeroes the totals and recolors the screen for genmMode. With blnKeyInit False it also
    ''' re-enables the key fields, resets the key availability and empties the grid and detail
    ''' arrays. True, used after the settings dialog, skips that part. mblnChk_Cancel stays True for
    ''' the whole run so that enable and focus changes trigger no entry checks.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)
        '------------------------------------------------------------------------------------
        ' 機能      : 画面コントロール初期化処理
        ' 返り値    : なし
        ' 機能説明  : 入力項目の初期値が定数妥当性
        ' 備考      :
        '------------------------------------------------------------------------------------

        mblnChk_Cancel = True

        Call subInit_KeyControl(blnKeyInit)

        With Me
            lblTkosu.Text = "0"
            lblTDkei.Text = "0"
            lblTUkei.Text = "0"
        End With
        ''処理区分に応じた画面の色設定 
        Call sub処理区分画面設定(genmMode)

        ''新規、変更、削除による画面の初期化など（入力が初期状態の処理）
        If blnKeyInit = False Then
            With Me
                ''キー部初期化
                If pnlKey.Enabled = False Then
                    pnlKey.Enabled = True
                End If

                ' Store fields are re-enabled only when no fixed store is configured.
                If gintIni処理店舗 = 99999 Then
                    If txtTenpo.Enabled = False Then
                        txtTenpo.Enabled = True
                    End If
                    If cboTenpo.Enabled = False Then
                        cboTenpo.Enabled = True
                    End If
                End If

                If cboKUBUN.Enabled = False Then
                    cboKUBUN.Enabled = True
                End If

                If txt振替種別.Enabled = False Then
                    txt振替種別.Enabled = True
                    cbo振替種別.Enabled = True
                End If
                If txtSDate.Enabled = False Then
                    txtSDate.Enabled = True
                End If
                If txtDDate.Enabled = False Then
                    txtDDate.Enabled = True
                End If

                If txtDenp.Enabled = False Then
                    txtDenp.Enabled = True
                End If

            End With
            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = True
            mblnFkeyUse(F新規) = True
            mblnFkeyUse(F変更) = True
            mblnFkeyUse(F削除) = True
            mblnFkeyUse(F印刷) = True
            ' Search is offered only in change or delete mode. Execute stays off until
            ' sub処理区分Fkey設定 turns it on, and settings is hidden whenever mblnModeASP is True.
            If genmMode = 処理Mode.新規 Then
                mblnFkeyUse(F検索) = False
            Else
                mblnFkeyUse(F検索) = True
            End If
            mblnFkeyUse(F実行) = False
            mblnFkeyUse(F担当) = True                   ''#16
            mblnFkeyUse(F設定) = Not mblnModeASP        ''#16 ##new183

            ''新規スタートは無効
            Call subFkey_Function()

            'スプレッドのクリア 
            With Me.mrsMeisai
                ' Selection is cleared before RowCount is set to 0, and an already empty grid is
                ' left untouched.
                If 0 < .RowCount Then
                    .ClearSelection()
                    .RowCount = 0
                End If
            End With
            ' ReDim without Preserve discards the old contents and leaves six elements, indexes 0
            ' to 5.
            ReDim gudtMeisai(5)
            ReDim gudtIniValue(5)

        End If

        mblnChk_Cancel = False
        ' Re-arms execute after a reset.
        mblnDoubleAction = False    ''#9

    End Sub

#End Region

#Region "画面Validatingイベント("

    ''' <summary>
    ''' Shift switches the key panel to display mode 2 while held, and KeyUp restores mode 1. Up and
    ''' Down move focus through the tab order, except on controls where the default key behavior is
    ''' kept.
    ''' </summary>
    Private Sub frmH0407MH_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.ShiftKey
                ''ｼﾌﾄ　Down
                CntFP.cntsubFP_Disp(2)

            ' Subtracting Keys.F1 - 1 gives the key number, e.g. F12 becomes 12.
            Case Keys.F1 To Keys.F24
                ''Ｆキー　Down
                CntFP.cntFkey_Down_Chk(e.KeyCode - (Keys.F1 - 1))

            Case Keys.Up
                ''↑（上カーソル）キー押下時処理
                If Me.ActiveControl Is Me.mrsMeisai OrElse Me.ActiveControl Is Me.txt振替種別 OrElse (Me.ActiveControl Is Me.txtTenpo And Me.txt振替種別.Enabled = False) Then
                    '' This is OK MatCell can Skip by Defoult
                    Return
                End If
                ' The flag is True only while SelectNextControl moves focus, so Leave or
                ' Validating handlers that fire during the move can tell it is a backward move.
                blnFlgUpKey = True
                Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                blnFlgUpKey = False
            Case Keys.Down
                ''↓（下カーソル）キー押下時処理
                If Me.ActiveControl Is Me.mrsMeisai OrElse Me.ActiveControl Is Me.txtDenp Then
                    '' This is OK MatCell can Scroll by down
                Else
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.PageUp
                ''Scroll by Defoult
            Case Keys.PageDown
                ''Scroll by Defoult
            Case Else
        End Select

    End Sub

    Private Sub frmH0407MH_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            ''ｼﾌﾄ　Up
            CntFP.cntsubFP_Disp(1)
        End If
        ' Marks every released key as handled, not only Shift.
        e.Handled = True
    End Sub
#End Region

#Region "FunctionKeyEventProsedure"
    ''' <summary>
    ''' When e is True and the key is end, cancel or operator, this sets mblnChk_Cancel and clears
    ''' NnsExitCheckSh so that leaving the current field skips its check. e False restores both
    ''' flags.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        If e = False Then
            mblnChk_Cancel = False
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        ElseIf (F終了 = intI) Or (F中止 = intI) Or (F担当 = intI) Then    ''#16
            NnsTextBox.NnsTextBox.NnsExitCheckSh = False
            mblnChk_Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Central dispatcher for every function key, whether pressed on the keyboard or clicked on
    ''' CntFP; e is the key number, for example 12 for F12.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        ''e = The variable that indicates specified FunctionKey in use number
        '' F1 = 1, F2 = 2 ...

        Dim frmPassW As frmPassWard.frmPassW                     ''#1
        Dim str印刷SQL As String
        Dim strMsg As String
        Dim msgRTN As DialogResult
        Dim frmCDSetting As frmH0407MH_設定        ''#13
        Dim blnRtn As Boolean

        Select Case e
            Case F終了
                Me.Close()

            Case F中止
                Call sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                Call subSetFocus_KeyControl()

            Case F新規
                '新規
                genmMode = 処理Mode.新規
                Call sub処理区分画面設定(genmMode)
                txtDenp.Text = ""

                mblnFkeyUse(F検索) = False
                Call subFkey_Function()

            ' A password dialog appears only when gintIni伝票変更Pass is above 0, and the mode changes
            ' only if it returns Yes. A setting of 0 switches straight away.
            Case F変更
                ''#1 パスワードチェック
                frmPassW = Nothing
                If 0 < gintIni伝票変更Pass Then
                    frmPassW = New frmPassWard.frmPassW             ''#1
                    frmPassW.ShowDialog()
                End If

                If gintIni伝票変更Pass = 0 OrElse frmPassW.DialogResult = DialogResult.Yes Then
                    '変更
                    genmMode = 処理Mode.変更
                    Call sub処理区分画面設定(genmMode)

                    mblnFkeyUse(F検索) = True
                    Call subFkey_Function()

                    Call subSetFocus_KeyControl()

                End If

            Case F削除 ''削除

                frmPassW = Nothing
                If 0 < gintIni伝票変更Pass Then
                    frmPassW = New frmPassWard.frmPassW
                    frmPassW.ShowDialog()
                End If
                If gintIni伝票変更Pass = 0 OrElse frmPassW.DialogResult = DialogResult.Yes Then
                    '削除
                    genmMode = 処理Mode.削除
                    Call sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True
                    Call subFkey_Function()

                    Call subSetFocus_KeyControl()

                End If

            ' In new mode every pending slip is printed. Other modes print only the slip shown in
            ' the grid and refuse if the grid is empty.
            Case F印刷
                ''印刷チェック
                If genmMode = 処理Mode.新規 Then
                    '新規のときは、伝票番号未入力なので全印刷対象件数を読み込む
                    str印刷SQL = fncMakePrintSQL(11)

                Else
                    If mrsMeisai.RowCount < 1 Then
                        strMsg = "印刷する伝票データを検索、選択し、" & _
                                " 表示してから行います。"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        str印刷SQL = fncMakeNowSQL(11)

                    End If

                End If
                ' And does not short-circuit, so fncPrint always runs. The print flags are updated
                ' only when printing succeeded and the mode is new.
                If fncPrint(str印刷SQL) And genmMode = 処理Mode.新規 Then
                    fncUpdatePrintFlg(11)
                End If

                ''処理終了表示

                Me.Cursor = Cursors.Default
                ' Resets the progress bar and clears the message once printing ends.
                CntFP.mcntFPintPbar(0) = 0
                CntFP.cntsubFP_Disp(6)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)

                Call subSetFocus_KeyControl()

            Case F検索
                '検索

                If genmMode = 処理Mode.変更 Or genmMode = 処理Mode.削除 Then

                    ' The slip picked by fnc検索_FrmDENP_GET is displayed only if gobjIDOTZ then
                    ' loads its data successfully.
                    blnRtn = fnc検索_FrmDENP_GET()
                    If blnRtn = True Then
                        If gobjIDOTZ.FncIdotz_DATA_Get Then
                            Call sub表示_1伝票()
                        End If
                    Else
                        Call subSetFocus_KeyControl()

                    End If

                End If

            Case F実行
                ' fnc実行処理 sets mblnDoubleAction True at its start and it is cleared after it
                ' returns, so an F12 that arrives while execution is already running does nothing.
                If mblnDoubleAction Then Exit Sub    ''#9
                '実行
                blnRtn = fnc実行処理(genmMode)
                If blnRtn Then
                    If genmMode = 処理Mode.新規 Then
                        ''新規は伝票をクリア
                        txtDenp.Text = ""
                        txtDenp.Refresh()
                    End If
                    Call sub画面初期化(False)
                    'メッセージを残す　一応初期化
                    gblnFlgGuidMsg残す = True
                    Call subSetFocus_KeyControl()
                End If
                mblnDoubleAction = False    ''#9

            Case F担当
                ''ＦＫey検索は「担当者コード」より入力する
                mblnChk_Cancel = False                 ''エンターキーを押してから処理→ヘッダフォーカスロスト
                ' -14 is the same value subTANTO_Get passes to fnc検索ByMasterGet for operator
                ' lookup.
                fnc検索ByMasterGet(-14, Nothing)
                CntFP.cntsubFP_Disp(1)

            Case F印刷ｸﾘｱ
                ''印刷済フラグを落とす（印刷してません）
                strMsg = "伝票印刷対象となっているデータを" & vbCrLf & _
                         "　　印刷対象外に変更します。よろしいですか？"
                ' The default button is No (Button2), so pressing Enter by accident leaves the
                ' print flags unchanged.
                msgRTN = MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If msgRTN = DialogResult.Yes Then
                    blnRtn = fncUpdatePrintFlg(11)
                    If blnRtn = True Then
                        CntFP.mcntFPstrMsg = " 伝票印刷対象データを対象外に変更しました"
                    Else
                        CntFP.mcntFPstrMsg = " 印刷済フラグの更新処理に失敗しました"
                    End If
                    CntFP.cntsubFP_Disp(5)
                    CntFP.Refresh()
                End If
                CntFP.cntsubFP_Disp(1)


            ' After a Yes from the settings dialog, the definitions are saved, read back and
            ' applied, and the screen is reset with True so the key fields keep their contents.
            Case F設定
                ''CD設定
                frmCDSetting = New frmH0407MH_設定      ''#13

                frmCDSetting.ShowDialog()
                If frmCDSetting.DialogResult = DialogResult.Yes Then
                    ''MyXmlの保存とその後 Functionキーの設定のXML保存まで
                    Call subSaveMyXML()

                    ''MyXmlのメンバー変数への読み直し
                    Call subXml_画面定義_Read()

                    ''Data表示
                    Call subXml_to_項目Data()
                    Call sub画面項目セット処理()

                    ''画面クリア
                    Call sub画面初期化(True)
                End If

                frmCDSetting = Nothing
                CntFP.cntsubFP_Disp(1)

                Call subSetFocus_KeyControl()
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Overwrites the config file (append False) using the system default encoding. Each key item
    ''' is flattened into one line by fncMake1Line and stored in mXml画面定義, which is then serialized
    ''' as XmlData.
    ''' </summary>
    Private Sub subSaveMyXML()
        Dim strFilePath As String           '   XMLファイル名＋パス
        Dim sw As StreamWriter
        Dim xs As XmlSerializer

        strFilePath = gstrAPL_PATH & C_FILE_MyXML

        sw = New StreamWriter(strFilePath, False, System.Text.Encoding.Default)

        ' XmlSerializerオブジェクトを作成
        ' オブジェクトの型を指定する
        xs = New XmlSerializer(GetType(XmlData))

        mXml画面定義.Xml区分 = fncMake1Line(gudt項目Data(KeyCtrl.区分))
        mXml画面定義.Xml伝票印刷 = fncMake1Line(gudt項目Data(KeyCtrl.伝票印刷))
        mXml画面定義.Xml振替種別 = fncMake1Line(gudt項目Data(KeyCtrl.振替種別))
        mXml画面定義.Xml店舗 = fncMake1Line(gudt項目Data(KeyCtrl.店舗))
        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目Data(KeyCtrl.担当者))
        mXml画面定義.Xml備考 = fncMake1Line(gudt項目Data(KeyCtrl.備考))
        mXml画面定義.Xml処理日付 = fncMake1Line(gudt項目Data(KeyCtrl.処理日付))
        mXml画面定義.Xml伝票日付 = fncMake1Line(gudt項目Data(KeyCtrl.伝票日付))
        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目Data(KeyCtrl.伝票番号))

        ' シリアル化し、XMLファイルに書き込む
        xs.Serialize(sw, mXml画面定義)

        sw.Close()

    End Sub

#End Region

#Region "処理区分変更"
    ''' <summary>
    ''' Colors the form, key panel and tail panel for the mode and sets the label text. Only delete
    ''' mode makes the grid read-only.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        Select Case enmMode
            Case 処理Mode.新規
                ''ヘッダー部
                Me.BackColor = gcolB新規

                ''キー部
                pnlKey.BackColor = gcolB新規

                ''テール部
                pnlTAIL.BackColor = gcolB新規

                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理

                mrsMeisai.ReadOnly = False

            Case 処理Mode.変更
                ''１行目部
                Me.BackColor = gcolB変更
                ''キー部
                pnlKey.BackColor = gcolB変更

                ''テール部
                pnlTAIL.BackColor = gcolB変更

                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理

                mrsMeisai.ReadOnly = False

            Case 処理Mode.削除

                ''ヘッダー部
                Me.BackColor = gcolB削除
                ''キー部
                pnlKey.BackColor = gcolB削除
                ''テール部
                pnlTAIL.BackColor = gcolB削除

                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理

                mrsMeisai.ReadOnly = True

        End Select

    End Sub

    ''' <summary>
    ''' While a mode is being worked, this leaves only cancel, execute and, in change or delete
    ''' mode, print enabled. The other keys are disabled and the flags are pushed to the panel.
    ''' </summary>
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)

        Select Case enmMode
            Case 処理Mode.新規
                ''処理区分－＞F3重点
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True

                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = False

                mblnFkeyUse(F検索) = False
                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False


            Case 処理Mode.変更, 処理Mode.削除
                ''処理区分－＞F3重点
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True

                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = True

                mblnFkeyUse(F検索) = False
                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False

        End Select

        Call subFkey_Function()

    End Sub

#End Region

#Region "担当者取得"
    ''' <summary>
    ''' Reads the code in header slot 8 and checks it through gobjTanto. blnCheck False skips the
    ''' password step; True asks for it whenever the operator has a non-zero password. On any
    ''' failure the operator search opens and mblnERR_On stays True. Nothing is checked while
    ''' mblnChk_Cancel is True, and the flag is always cleared at the end.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        ''担当者コードコントロール取得後処理(True:パスワードチェックを行う）
        ''閉じるコントロールのtag 'LostFocus'

        Dim blnFlg As Boolean
        Dim lngTanto As Long
        Dim strMsg As String

        ' Starts out as an error, and only subTANTO_OK clears it.
        mblnERR_On = True

        If mblnChk_Cancel = False Then

            lngTanto = CLng(CntHP.mcntHP_NAME(8))

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTanto

            blnFlg = gobjTanto.fncTANTO_Check()

            If blnFlg = True Then
                If blnCheck = False Then
                    '新規起動時のチェックなし
                    Call subTANTO_OK(lngTanto)

                ElseIf gobjTanto.mintPassWord = 0 Then
                    '新規起動時でもパスワードなし
                    Call subTANTO_OK(lngTanto)

                Else
                    '新規起動時はパスワードチェック
                    gobjPassWord.ShowDialog()

                    If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                        '正しいパスワード
                        Call subTANTO_OK(lngTanto)

                    Else
                        strMsg = "パスワードが違います。担当者入力できません"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        mblnERR_On = True
                        Call fnc検索ByMasterGet(-14, Nothing)
                    End If
                End If

            Else
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                Call fnc検索ByMasterGet(-14, Nothing)
            End If
        End If

        CntHP.mcntHP_Disp()

        mblnChk_Cancel = False

    End Sub

    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        ' Pads the code to five digits, for example 42 becomes "00042". The code and level saved
        ' below are what FormClosed writes back.
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO            ''#11
        gintIni担当Level = gobjTanto.mintLevel      ''#11

        mblnERR_On = False

    End Sub
#End Region

#Region "実行処理"
    ''' <summary>
    ''' Each check returns False early. Execution always sets mblnDoubleAction, and the F12 handler
    ''' clears it afterwards.
    ''' </summary>
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean
        ''              主の仲継登録処理
        '
        '   入力          enmMode       実行モード
        '
        '   返り値       True           成功
        '                False          失敗
        ''
        Dim blnRet As Boolean
        Dim DR伝票Chk As DialogResult
        Dim strMsg As String = ""
        Dim strFncName As String = "" ''#10

        mblnDoubleAction = True ''#9

        ''明細ミスや未入力のないよう1行以上のデータチェック
        If Me.mrsMeisai.RowCount = 1 Then
            strMsg = "データが完全に入力されていません。" _
                   & " 処理を中止します。"   ''#10
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ''主キーのキーチェック
        If fncCheck_HeddaKeyValue() = False Then
            Return False
        End If

        ''新規処理でデータ存在のケース　修正をうながす
        If enmMode = 処理Mode.新規 AndAlso 0 < fncGetDenpCount(True) Then ''#7 New
            strMsg = "既にこの伝票はあります。" _
                   & " 新規登録処理を中止します。"   ''#10
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' strFncName is set only when confirmation is on, so otherwise the progress message starts
        ' with no operation name.
        If gblnIni実行chk = True Then
            Select Case enmMode
                Case 処理Mode.新規
                    strFncName = "　新規登録処理　"    ''#10
                Case 処理Mode.変更
                    strFncName = "　変更登録処理　"    ''#10
                Case 処理Mode.削除
                    strFncName = "　削除処理　"        ''#10
            End Select
            strMsg = strFncName & "を実行してもいよろしいですか？　"

            DR伝票Chk = MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If DR伝票Chk = DialogResult.No Then
                Return False
            End If
        End If
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor ''#10

        CntFP.mcntFPstrMsg = strFncName & " 実行中・・・" ''#10
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ' A negative result from fncMake振替Data means the data check failed.
        If 0 > fncMake振替Data(genmMode) Then   ''#5
            ''更新用データにデータ設定
            strMsg = "実行時のデータチェックで失敗しました。" _
                   & " 処理を中止します。"   ''#10
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return False
        End If

        With gobjIDOTZ
            .mintTNMTNO = gintIni端末
            .mlngTANTO = fncCheck_CLng(Me.txtTanto.Text)
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            ' The highest row index, for example 4 grid rows give 3. mintMB_udt_Max is likewise
            ' taken from the length of mudtMB.
            .mintM_udt_Max = Me.mrsMeisai.RowCount - 1

            ''更新用データの件数を明細の数に合わせる
            .mintMB_udt_Max = .mudtMB.Length - 1
            .mintM_Raed_Max = gintReadMax   ''#4


        End With

        Select Case enmMode
            Case 処理Mode.新規
                blnRet = gobjIDOTZ.FncIdotz_Insert_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を新規登録しました。"
            Case 処理Mode.変更
                blnRet = gobjIDOTZ.FncIdotz_Update_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を変更登録しました。"
            Case 処理Mode.削除
                blnRet = gobjIDOTZ.FncIdotz_Delete_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を削除しました。"
        End Select
        If blnRet = True Then
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else
            strMsg = "伝票番号 :   " & Me.txtDenp.Text & " の登録(削除)に失敗しました。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Return blnRet

    End Function
#End Region

#Region "集計"
    ''' <summary>
    ''' Joins the fields with commas: the name, four numbers padded to four digits, focus padded to
    ''' five, strNewSet right-aligned to width 8, then the two memos. For example, intLevel 2
    ''' becomes "0002".
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String
        Dim strWork As String

        With udt項目Data
            strWork = .strName
            strWork &= "," & Format(.intLevel, "0000")
            strWork &= "," & Format(.intInit, "0000")
            strWork &= "," & Format(.intIndex, "0000")
            strWork &= "," & Format(.intTabStop, "0000")
            strWork &= "," & Format(.intFocus, "00000")
            strWork &= "," & .strNewSet.PadLeft(8)
            strWork &= "," & .strMemo1
            strWork &= "," & .strMemo2
        End With

        Return strWork

    End Function
#End Region

#Region "コンボボックス　SelectedIndexChanged処理"

    ''' <summary>
    ''' Picks the table from cboKUBUN: index 0 gives gdtbSNAME_11 and index 1 gives gdtbSNAME_12,
    ''' while any other index keeps the current table. The combo is bound to show NM, and the CD
    ''' values are joined with no trailing comma, for example codes 1, 2 and 3 give "1,2,3". The
    ''' code entry and its name label are then cleared.
    ''' </summary>
    Private Sub subSetcbo振替種別()
        Dim intWK As Integer = 0

        gstr振替種別 = ""

        If Me.cboKUBUN.SelectedIndex = 0 Then
            gdtbSNAME = gdtbSNAME_11
        ElseIf Me.cboKUBUN.SelectedIndex = 1 Then
            gdtbSNAME = gdtbSNAME_12
        End If

        With cbo振替種別
            .DataSource = gdtbSNAME
            .DisplayMember = "NM"
        End With

        For intWK = 0 To gdtbSNAME.Rows.Count - 1
            If intWK = gdtbSNAME.Rows.Count - 1 Then
                gstr振替種別 = gstr振替種別 & gdtbSNAME.Rows(intWK)("CD").ToString
            Else
                gstr振替種別 = gstr振替種別 & gdtbSNAME.Rows(intWK)("CD").ToString & ","
            End If
        Next
        txt振替種別.Text = ""
        lbl振替種別NM.Text = ""

    End Sub

#End Region

#Region " 未使用 "
#End Region


End Class
