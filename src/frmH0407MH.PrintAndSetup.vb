' Prints transfer slips and sets up the screen for this form. For printing, fncMakePrintSQL or
' fncMakeNowSQL builds an Oracle query over IDOTZ with outer joins to the product, store and staff
' tables. fncPrint runs that query into the shared gdtbPrint table through gobjIDOTZ, fills in
' names with subSetColorSizeNM, binds the result to rptF0407MH and shows it in frmViewH0407MH.
' fncUpdatePrintFlg updates the print flag as a separate call. For setup, subXml_画面定義_Read
' deserializes the screen-definition XML into mXml画面定義, splits each field's comma list into
' gudt項目Data, and then applies visibility and tab order to the controls; subInit_HeadPanel reads
' mXml画面定義.XmlTitle, so that XML must already be loaded.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region "INIファイル定義"
#End Region

#Region "画面クラス"
#End Region

#Region "ファンクションキー定数の定義"
    ''' <summary>
    ''' Index 15 into the CntFP function-key arrays, inside the 1 to 24 range that subInit_FuncPanel
    ''' copies out.
    ''' </summary>
    Private Const F印刷ｸﾘｱ As Integer = 15
#End Region

#Region "画面項目クラス"
#End Region

#Region "画面内で使われる構造定義"

#End Region

#Region "画面項目ＩＮＤＥＸ情報"

#End Region

#Region "Key制御"
#End Region

#Region "コントロール"

#End Region

#Region "コントロールイベント制御"
    ''' <summary>
    ''' Handles both cboKUBUN and chkPrint, so Space toggles chkPrint even when the key came from
    ''' the combo box.
    ''' </summary>
    Private Sub subNextCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
         cboKUBUN.KeyDown, _
        chkPrint.KeyDown

        If e.KeyCode = Keys.Space Then
            chkPrint.Checked = Not chkPrint.Checked
        End If
        If e.KeyCode = Keys.Enter Then
            ' The arguments are forward, tab-stop controls only, nested and wrap, so Enter on the
            ' last tab stop goes back to the first; controls whose TabStop was cleared by
            ' subSet画面項目属性 are skipped.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If

    End Sub
#End Region

#Region " IDOTZ 印刷パターン１（一覧） "

    ''' <summary>
    ''' Returns True only when the viewer dialog closes with Yes. It returns False when the query
    ''' finds no rows (after a message), when the query returns a negative code (with no message),
    ''' and for any other dialog result.
    ''' </summary>
    Private Function fncPrint(ByVal strSQL As String) As Boolean
        Dim intRtn As Integer = -1              'リターンコード
        Dim frpPrint As rptF0407MH
        Dim strMSG As String = ""               'メッセージ


        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        CntFP.mcntFPstrMsg = " 印刷データ収集中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ' Element 0 holds 100 and element 1 is moved through 0, 30 and 100 as the steps finish,
        ' each shown with cntsubFP_Disp(6).
        CntFP.mcntFPintPbar(0) = 100
        CntFP.mcntFPintPbar(1) = 0

        ' The table is built only on the first call, with COLOR_NM and SIZE_NM defined (max length
        ' 20) before the query fills it; later calls reuse the same table object without
        ' redefining them.
        If gdtbPrint Is Nothing Then
            gdtbPrint = New DataTable

            '新項目追加
            gdtbPrint.Columns.Add("COLOR_NM", GetType(String))
            gdtbPrint.Columns("COLOR_NM").MaxLength = 20
            gdtbPrint.Columns("COLOR_NM").DefaultValue = ""

            gdtbPrint.Columns.Add("SIZE_NM", GetType(String))
            gdtbPrint.Columns("SIZE_NM").MaxLength = 20
            gdtbPrint.Columns("SIZE_NM").DefaultValue = "                     "

        End If

        ' A return of 0 is treated as no matching slips and a negative value as a failure; only a
        ' positive value goes on to printing.
        intRtn = gobjIDOTZ.FncSQL_DataTable_EXEC(strSQL, gdtbPrint)

        If intRtn = 0 Then
            strMSG = "印刷する伝票はありません。"
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        ElseIf intRtn < 0 Then
            Return False
        End If

        ' Every column is made writable so that subSetColorSizeNM can overwrite BUMON_NM, COLOR_NM
        ' and SIZE_NM even if the fill left a column read-only.
        For Each dtC As DataColumn In gdtbPrint.Columns
            dtC.ReadOnly = False
        Next

        '色サイズ名セット
        subSetColorSizeNM(gdtbPrint)

        CntFP.mcntFPintPbar(1) = 30
        CntFP.cntsubFP_Disp(6)


        ' A new report is created on each call and reads gdtbPrint as it is after the name
        ' fill-in.
        frpPrint = New rptF0407MH


        frpPrint.DataSource = gdtbPrint
        frpPrint.Document.Printer.Landscape = True
        ' The viewer gets the report's document before Run, so the pages Run lays out appear in
        ' the dialog shown below.
        frmViewH0407MH.Viewer1.Document = frpPrint.Document


        frpPrint.Run()

        CntFP.mcntFPintPbar(1) = 100
        CntFP.cntsubFP_Disp(6)

        ' Only a Yes result counts as printed; closing the viewer any other way gives False.
        If frmViewH0407MH.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Selects lines for the store typed in txtTenpo and this terminal (gintIni端末), with KUBN 11 or
    ''' 12, DENPR = 1, DELDATE = 0 and BGYO = 0. NVL turns nulls into 0 or a single space, so every
    ''' selected column holds a value. The (+) outer joins keep IDOTZ rows that have no product,
    ''' store or staff row, and their names come back as ' '.
    ''' </summary>
    Private Function fncMakePrintSQL(ByVal intKUBN As Integer) As String
        Dim strSQL As String = ""

        Dim intWkTenpo As Integer

        ' The store number is converted to Integer before it is concatenated, so the query
        ' receives a numeric literal.
        intWkTenpo = fncCheck_CInt(txtTenpo.Text)


        strSQL &= " SELECT "

        strSQL &= "   NVL(A.KUBN    ,0 ) AS KUBN   "
        strSQL &= "  ,NVL(A.TENPO   ,0 ) AS TENPO  "
        strSQL &= "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "

        strSQL &= "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL &= "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL &= "  ,NVL(A.FRKUBN  ,0 ) AS FRKUBN "
        strSQL &= "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL &= "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL &= "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL &= "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL &= "  ,NVL(B.NM     ,' ') AS JAN_NM    "

        strSQL &= "  ,NVL(A.KOSU, 0 ) AS KOSU  "
        strSQL &= "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL &= "  ,NVL(A.COLONO  ,0 ) AS COLONO "
        strSQL &= "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "
        strSQL &= "  ,NVL(A.HINBAN ,' ') AS HINBAN "

        ' BUMON_NM is first filled from the store name, but subSetColorSizeNM overwrites it on
        ' every row. COLOR_NM and SIZE_NM keep the IDOTZ text only when gblnColorNameType and
        ' gblnSizeNameType are True.
        strSQL &= "  ,NVL(C.NM   ,' ' )  AS BUMON_NM "
        strSQL &= "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
        strSQL &= "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
        strSQL &= "  ,NVL(A.DKIN    ,0 ) AS DKIN   "
        strSQL &= "  ,NVL(A.UKIN    ,0 ) AS UKIN   "

        strSQL &= "  ,NVL(A.DKEI, 0) AS DKEI   "
        strSQL &= "  ,NVL(A.UKEI, 0) AS UKEI   "

        strSQL &= "  ,NVL(A.MEMO  ,' ' ) AS MEMO "

        strSQL &= " FROM IDOTZ A, SYOHN B, TENPO C, TANTO E"

        strSQL &= " WHERE "
        strSQL &= "      A.KAISYA = " & gintIni会社
        ' Both KUBN values 11 and 12 are included; fncUpdatePrintFlg covers the same pair as
        ' intKUBN and intKUBN + 1.
        strSQL &= "  AND A.KUBN BETWEEN 11 AND 12"

        strSQL &= "  AND A.DENPR = 1 "
        strSQL &= "  AND A.TENPO  = " & intWkTenpo.ToString

        strSQL &= "  AND A.TNMTNO = " & gintIni端末.ToString

        strSQL &= "  AND A.DELDATE = 0 "
        strSQL &= "  AND A.BGYO = 0 "

        strSQL &= "  AND A.KAISYA = B.KAISYA(+)"
        ' With gintSyohnTenpoLock = 1, every line matches the product rows stored under store 0.
        ' For example, a line for store 5 takes its JAN_NM from B.TENPO = 0 instead of B.TENPO =
        ' 5.
        If gintSyohnTenpoLock = 1 Then
            strSQL &= "  AND 0 = B.TENPO(+)"
        Else
            strSQL &= "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL &= "  AND A.JAN    = B.CD(+)"

        strSQL &= "  AND A.KAISYA = C.KAISYA(+)"
        strSQL &= "  AND A.TENPO = C.CD(+)"

        strSQL &= "  AND A.KAISYA = E.KAISYA(+)"
        strSQL &= "  AND A.TANTO = E.CD(+)"

        ' The sort keeps each slip's lines together in line order, grouped by KUBN, store and
        ' FRKUBN, for the report.
        strSQL &= " ORDER BY A.KUBN, A.TENPO, A.FRKUBN, A.DDATE, A.DENP, A.GYO "

        Return strSQL

    End Function

    ''' <summary>
    ''' Sets the company and program ID on gobjIDOTZ before the update call, and returns that call's
    ''' result through the function name. The range is intKUBN to intKUBN + 1, so passing 11 covers
    ''' 11 and 12.
    ''' </summary>
    Private Function fncUpdatePrintFlg(ByVal intKUBN As Integer) As Boolean
        CntFP.mcntFPstrMsg = " 印刷済フラグ更新中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        With gobjIDOTZ
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
        End With

        fncUpdatePrintFlg = gobjIDOTZ.FncIdotz_Update_DENPR(intKUBN, intKUBN + 1)

    End Function

    ''' <summary>
    ''' Resolves names row by row into gdtbPrint; the table's rows are changed in place. A lookup
    ''' result of 未登録 is replaced by an empty string, so the report prints a blank instead.
    ''' </summary>
    Private Sub subSetColorSizeNM(ByRef dtbPrint As DataTable)

        '（部門名称）

        For Each drwMeisai As DataRow In dtbPrint.Rows

            ' 部門名称
            drwMeisai.Item("BUMON_NM") = fncGetNM_MyTable(gdtbBUMON, drwMeisai.Item("BUMON"))

            If drwMeisai.Item("BUMON_NM").ToString = "未登録" Then
                drwMeisai.Item("BUMON_NM") = ""
            End If


            ' When gblnColorNameType is True, this block is skipped and COLOR_NM keeps A.COLOR
            ' from the query.
            If gblnColorNameType = False Then
                ' 色名称
                drwMeisai.Item("COLOR_NM") = fncGetNM_MyTable(gdtbCOLOR, drwMeisai.Item("COLONO"))
                If drwMeisai.Item("COLOR_NM").ToString = "未登録" Then
                    drwMeisai.Item("COLOR_NM") = ""
                End If

            End If


            ' SIZENO was NVL'd to 0 in the query, so CInt always receives a number here. When
            ' gblnSizeNameType is True, SIZE_NM keeps A.SSIZE.
            If gblnSizeNameType = False Then
                '--------------------------------------------------------------------
                ' サイズ名称
                drwMeisai.Item("SIZE_NM") = fncGetSIZE_NM(6, CInt(drwMeisai.Item("SIZENO")))

                If drwMeisai.Item("SIZE_NM").ToString = "未登録" Then
                    drwMeisai.Item("SIZE_NM") = ""
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds the same columns and joins as fncMakePrintSQL, but narrows to the single slip
    ''' identified by gobjIDOTZ.mudtKey instead of by DENPR, terminal and txtTenpo. It therefore
    ''' returns that slip's lines whatever their print flag is, and mudtKey must be set before the
    ''' call.
    ''' </summary>
    Private Function fncMakeNowSQL(ByVal intKUBN As Integer) As String
        Dim strSQL As String = ""


        strSQL &= " SELECT "

        strSQL &= "   NVL(A.KUBN    ,0 ) AS KUBN   "
        strSQL &= "  ,NVL(A.TENPO   ,0 ) AS TENPO  "
        strSQL &= "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "

        strSQL &= "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL &= "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL &= "  ,NVL(A.FRKUBN  ,0 ) AS FRKUBN "
        strSQL &= "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL &= "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL &= "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL &= "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL &= "  ,NVL(B.NM     ,' ') AS JAN_NM    "

        strSQL &= "  ,NVL(A.KOSU, 0 ) AS KOSU  "
        strSQL &= "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL &= "  ,NVL(A.COLONO  ,0 ) AS COLONO "
        strSQL &= "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "
        strSQL &= "  ,NVL(A.HINBAN ,' ') AS HINBAN "

        strSQL &= "  ,NVL(C.NM   ,' ' )  AS BUMON_NM "
        strSQL &= "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
        strSQL &= "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
        strSQL &= "  ,NVL(A.DKIN    ,0 ) AS DKIN   "
        strSQL &= "  ,NVL(A.UKIN    ,0 ) AS UKIN   "

        strSQL &= "  ,NVL(A.DKEI, 0) AS DKEI   "
        strSQL &= "  ,NVL(A.UKEI, 0) AS UKEI   "

        strSQL &= "  ,NVL(A.MEMO  ,' ' ) AS MEMO "

        strSQL &= " FROM IDOTZ A, SYOHN B, TENPO C, TANTO E"

        strSQL &= " WHERE "
        strSQL &= "       A.KAISYA = " & gintIni会社
        strSQL &= "  AND A.KUBN BETWEEN 11 AND 12"

        strSQL &= "  AND A.DELDATE = 0 "
        strSQL &= "  AND A.BGYO = 0 "


        With gobjIDOTZ
            ' All five key values must match, and they are concatenated as literals straight from
            ' mudtKey.
            strSQL &= "  AND A.S_DATE   = " & .mudtKey.intS_DATE
            strSQL &= "  AND A.TENPO   = " & .mudtKey.intTENPO
            strSQL &= "  AND A.SEQ   = " & .mudtKey.intSEQ
            strSQL &= "  AND A.DDATE   = " & .mudtKey.intDDATE
            strSQL &= "  AND A.DENP   = " & .mudtKey.intDENP
        End With

        strSQL &= "  AND A.KAISYA = B.KAISYA(+)"
        If gintSyohnTenpoLock = 1 Then
            strSQL &= "  AND 0 = B.TENPO(+)"
        Else
            strSQL &= "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL &= "  AND A.JAN    = B.CD(+)"

        strSQL &= "  AND A.KAISYA = C.KAISYA(+)"
        strSQL &= "  AND A.TENPO = C.CD(+)"

        strSQL &= "  AND A.KAISYA = E.KAISYA(+)"
        strSQL &= "  AND A.TANTO = E.CD(+)"

        strSQL &= " ORDER BY A.KUBN, A.TENPO, A.FRKUBN, A.DDATE, A.DENP, A.GYO "

        Return strSQL

    End Function

#End Region

#Region "I/O処理"


    '------------------------------------------------------------------------------------------------
    '   機能 ：   ヘッドパネルのコントロール初期化
    '   構文 ：   Sub subInit_HeadPanel()
    '   戻値 ：   なし
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub subInit_HeadPanel()

        ' Header slots 0 to 2 hold title, program ID and version; slots 3 to 8 are caption and
        ' value pairs for store, terminal and staff. The title comes from mXml画面定義, so the XML
        ' must be read first.
        With CntHP
            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle
            .mcntHP_NAME(1) = gstrPGMID
            .mcntHP_NAME(2) = "Ver " & Me.ProductVersion

            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = glngIni担当者.ToString
        End With

        With Me
            .MaximizeBox = False '　最大化ボタン
            .MinimizeBox = False '　最小化ボタン
            .ControlBox = False '【×】非表示

            .StartPosition = FormStartPosition.CenterScreen
            ' KeyPreview lets the form see key events before the focused control does.
            .KeyPreview = True
            .Text = " "
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        'Fkey配列用コントロール名登録
        With Me
            ' The Tag holds each control's KeyCtrl index, and mctrlKey maps the same index back to
            ' the control, so code can go from control to slot and from slot to control.
            .cboKUBUN.Tag = KeyCtrl.区分
            .chkPrint.Tag = KeyCtrl.伝票印刷

            .txt振替種別.Tag = KeyCtrl.振替種別
            .txtTenpo.Tag = KeyCtrl.店舗
            .txtTanto.Tag = KeyCtrl.担当者
            .txtBiko.Tag = KeyCtrl.備考
            .txtSDate.Tag = KeyCtrl.処理日付

            .txtDDate.Tag = KeyCtrl.伝票日付
            .txtDenp.Tag = KeyCtrl.伝票番号


            mctrlKey(KeyCtrl.区分) = .cboKUBUN
            mctrlKey(KeyCtrl.伝票印刷) = .chkPrint
            mctrlKey(KeyCtrl.振替種別) = .txt振替種別
            mctrlKey(KeyCtrl.店舗) = .txtTenpo
            mctrlKey(KeyCtrl.担当者) = .txtTanto
            mctrlKey(KeyCtrl.備考) = .txtBiko
            mctrlKey(KeyCtrl.処理日付) = .txtSDate
            mctrlKey(KeyCtrl.伝票日付) = .txtDDate
            mctrlKey(KeyCtrl.伝票番号) = .txtDenp

        End With

    End Sub
    '------------------------------------------------------------------------------------------------
    '   機能 ：   ファンクションパネルのコントロール初期化
    '   構文 ：   Sub subInit_FuncPanel()
    '   戻値 ：   なし   
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        ' blnFkeyUse must have at least 25 elements, because the loop below writes indexes 1 to
        ' 24. Of the keys set here, only index 0, F終了, F担当, F印刷ｸﾘｱ and F設定 are enabled. The others
        ' keep labels and colors but have their flag False.
        Dim intCnt As Integer

        '-----CntFP.cntsubFP() 使用するFｷｰを指定する。
        With CntFP
            .mcntFP_Init()
            '処理なし(false)処理あり（true）をセット
            .mcntFPintF_FUNC(0) = True 'F0
            .mcntFPintF_FUNC(F終了) = True 'F1

            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black

            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red


            '------Fｷｰ情報
            .mcntFPintF_FUNC(Fフリー) = False
            .mcntFPstrL_NAME(Fフリー) = "F5"
            .mcntFPstrB_NAME(Fフリー) = ""
            .mcntFPcolBColor(Fフリー) = gcolBフリー
            .mcntFPcolFColor(Fフリー) = gcolFフリー

            .mcntFPintF_FUNC(F新規) = False
            .mcntFPstrL_NAME(F新規) = "F6"
            .mcntFPstrB_NAME(F新規) = "新規"
            .mcntFPcolBColor(F新規) = gcolB新規
            .mcntFPcolFColor(F新規) = gcolF新規

            .mcntFPintF_FUNC(F変更) = False
            .mcntFPstrL_NAME(F変更) = "F7"
            .mcntFPstrB_NAME(F変更) = "変更"
            .mcntFPcolBColor(F変更) = gcolB変更
            .mcntFPcolFColor(F変更) = gcolF変更

            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F8"
            .mcntFPstrB_NAME(F削除) = "削除"
            .mcntFPcolBColor(F削除) = gcolB削除
            .mcntFPcolFColor(F削除) = gcolF削除

            .mcntFPintF_FUNC(F印刷) = False
            .mcntFPstrL_NAME(F印刷) = "F9"
            .mcntFPstrB_NAME(F印刷) = "印刷"
            .mcntFPcolBColor(F印刷) = gcolB印字
            .mcntFPcolFColor(F印刷) = gcolF印字


            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = Color.DarkGreen


            .mcntFPintF_FUNC(F担当) = True
            ' F担当, F印刷ｸﾘｱ and F設定 use the labels "F1 ", "F3 " and "F5 " with a trailing space, the
            ' same keys named by F終了, F中止 and Fフリー.
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = "担当者"
            .mcntFPcolBColor(F担当) = Color.LightGray
            .mcntFPcolFColor(F担当) = Color.Black

            .mcntFPintF_FUNC(F印刷ｸﾘｱ) = True
            .mcntFPstrL_NAME(F印刷ｸﾘｱ) = "F3 "
            .mcntFPstrB_NAME(F印刷ｸﾘｱ) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(F印刷ｸﾘｱ) = Color.LightPink
            .mcntFPcolFColor(F印刷ｸﾘｱ) = Color.Red


            .mcntFPintF_FUNC(F設定) = True
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = Color.LightGray
            .mcntFPcolFColor(F設定) = Color.Black

            ' Only indexes 1 to 24 are copied; index 0 of blnFkeyUse is left as the caller had it.
            For intCnt = 1 To 24
                blnFkeyUse(intCnt) = .mcntFPintF_FUNC(intCnt)
            Next
        End With
    End Sub

    '------------------------------------------------------------------------------------------------
    '   機能 ：   明細欄の行、列の色設定
    '   構文 ：   Sub subSet_MrsPropaty()
    '   戻値 ：   なし
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub subSet_MrsPropaty()

        With mrsMeisai
            ' Both gradient stops use the same color, so alternating rows come out a flat light
            ' cyan.
            .AlternatingRowsDefaultCellStyle.GradientColors = {
                System.Drawing.Color.FromArgb(192, 255, 255),
                System.Drawing.Color.FromArgb(192, 255, 255)
             }
            .AlternatingRowsDefaultCellStyle.GradientDirection = GrapeCity.Win.MultiRow.GradientDirection.Center
            .AlternatingRowsDefaultCellStyle.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.Vertical
            ' Enter moves to the next cell in the grid instead of ending the edit in place, and no
            ' blank new row is offered.
            .ShortcutKeyManager.Register(GrapeCity.Win.MultiRow.SelectionActions.MoveToNextCell, Keys.Enter)
            .EditMode = GrapeCity.Win.MultiRow.EditMode.EditOnKeystrokeOrShortcutKey
            .AllowUserToAddRows = False
        End With

        With mrsMeisai
            ' When gintIni下代表示 is 0, a fresh template replaces the grid's template with the DKIN
            ' and DKEI headers blanked and DKIN not selectable, and the DKEI total labels are
            ' hidden. With any other value, the existing template and labels stay as they are.
            If gintIni下代表示 = 0 Then
                Dim template As New Template_F0407MH

                template.ColumnHeader_DKIN.Value = ""
                template.ColumnHeader_DKEI.Value = ""


                template.DKIN.Selectable = False
                mrsMeisai.Template = template

                '通常時には一度非表示にして
                'かつロックする
                lblDKEI.Visible = False
                lblTDkei.Visible = False

            End If

        End With

    End Sub
#End Region

#Region "サブルーチン"
    '------------------------------------------------------------------------------------------------
    '   機能 ： XMLファイル(画面設定情報）の読込み(逆ｼﾘｱﾗｲｽﾞ)
    '   構文 ： Sub subXml_画面定義_Read() 
    '   戻値 ： 無し
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Private Sub subXml_画面定義_Read()
        ' Any exception from deserializing, or from the two follow-on steps, shows an error and
        ' then ends the whole application with End. This includes a field list with too few parts.
        Dim strFILE_XML As String, strERR_MSG As String

        strFILE_XML = gstrAPL_PATH & C_FILE_MyXML   'ファイルのパス         運用環境に作成する会社コードのXML


        Dim serializer As New XmlSerializer(GetType(XmlData))
        ' Encoding.Default reads the file in the system's ANSI code page.
        Dim objFile As New IO.StreamReader(strFILE_XML, Encoding.Default)
        Try

            mXml画面定義 = CType(serializer.Deserialize(objFile), XmlData)
            ' The reader is closed as soon as deserializing finishes. If a later step throws, the
            ' Catch closes it again, which a StreamReader allows.
            objFile.Close()

            ' The order matters: gudt項目Data must be filled before sub画面項目セット処理 reads it to set up
            ' the controls.
            Call subXml_to_項目Data()
            Call sub画面項目セット処理()


        Catch ex As Exception
            objFile.Close()

            strERR_MSG = "運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"
            MessageBox.Show(strERR_MSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------
    '   機能 ： XMLファイル情報をシステム変数に格納する
    '   構文 ： Sub
    '   戻値 ： 無し
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub subXml_to_項目Data()
        Dim strGetData() As String

        ' Slots 0 and 1 take the title and printer name directly; each field after that is a comma
        ' list stored at its KeyCtrl index.
        gudt項目Data(0).strName = mXml画面定義.XmlTitle      'タイトル名　　　　　
        gudt項目Data(1).strName = mXml画面定義.XmlMyPrinter


        strGetData = Split(mXml画面定義.Xml区分, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.区分)
        strGetData = Split(mXml画面定義.Xml伝票印刷, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.伝票印刷)
        strGetData = Split(mXml画面定義.Xml振替種別, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.振替種別)
        strGetData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.店舗)
        strGetData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.担当者)
        strGetData = Split(mXml画面定義.Xml備考, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.備考)
        strGetData = Split(mXml画面定義.Xml処理日付, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.処理日付)
        strGetData = Split(mXml画面定義.Xml伝票日付, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.伝票日付)
        strGetData = Split(mXml画面定義.Xml伝票番号, ",")
        Call sub各項目定義変換処理(strGetData, KeyCtrl.伝票番号)

    End Sub
    '------------------------------------------------------------------------------------------------
    '   機能 ： XMLファイル項目情報をシステム変数にセットする
    '   構文 ： Sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
    '   戻値 ： 無し
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' strData must have at least nine parts, or the indexing throws and the caller's Catch
        ' ends the program. Parts 1 to 5 are assigned directly from strings, so a value the target
        ' field cannot hold also throws. For example, "店舗,1,0,3,1,0,,a,b" gives level 1, TabIndex
        ' 3, TabStop on and an empty strNewSet.
        With gudt項目Data(intI)
            .strName = strData(0)
            .intLevel = strData(1)
            .intInit = strData(2)
            .intIndex = strData(3)
            .intTabStop = strData(4)
            .intFocus = strData(5)
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd
            .strMemo2 = strData(8).TrimEnd
        End With

    End Sub
    '------------------------------------------------------------------------------------------------
    '   機能 ：  各項目の属性設定
    '   構文 ： Sub sub画面項目セット処理()
    '   戻値 ： 無し 
    '   備考 ：
    '------------------------------------------------------------------------------------------------
    Private Sub sub画面項目セット処理()

        '-------画面項目に値をセットする

        Call subSet画面項目属性(KeyCtrl.区分, Me.lbl区分, Me.cboKUBUN)
        ' chkPrint has no caption label, so only the control itself is hidden or shown.
        Call subSet画面項目属性(KeyCtrl.伝票印刷, Nothing, Me.chkPrint)

        Call subSet画面項目属性(KeyCtrl.振替種別, Me.lbl振替種別, Me.txt振替種別, Me.lbl振替種別NM)
        Call subSet画面項目属性(KeyCtrl.店舗, Me.lblTenpoCD, Me.txtTenpo, Me.lblTenpoNM)
        Call subSet画面項目属性(KeyCtrl.担当者, Me.lblTantoCD, Me.txtTanto, Me.lblTantoNM)

        Call subSet画面項目属性(KeyCtrl.備考, Me.lblBiko, Me.txtBiko)
        Call subSet画面項目属性(KeyCtrl.処理日付, Me.lblSDate, Me.txtSDate)

        Call subSet画面項目属性(KeyCtrl.伝票日付, Me.lblDDate, Me.txtDDate)
        Call subSet画面項目属性(KeyCtrl.伝票番号, Me.lblDenp, Me.txtDenp)


    End Sub

    ''' <summary>
    ''' Every control is hidden first and shown again only when intLevel is greater than 0, so a
    ''' level of 0 or less keeps the label, input and comment label invisible. lbl項目名 and lblコメント
    ''' may be Nothing, but NnsTxt must not be.
    ''' </summary>
    Private Sub subSet画面項目属性(ByVal intI As Integer, ByVal lbl項目名 As Label,
                               ByVal NnsTxt As Control,
                               Optional ByVal lblコメント As Label = Nothing)

        '初期値として非表示に設定する

        If Not lbl項目名 Is Nothing Then lbl項目名.Visible = False
        NnsTxt.Visible = False
        If Not lblコメント Is Nothing Then lblコメント.Visible = False

        '運用時使用項目の設定
        With gudt項目Data(intI)
            If .intLevel > 0 Then
                '画面項目名称の設定
                If Not lbl項目名 Is Nothing Then lbl項目名.Visible = True
                NnsTxt.Visible = True

                If Not lbl項目名 Is Nothing Then lbl項目名.Text = Trim(.strName)

                'コントロール使用設定
                NnsTxt.TabIndex = .intIndex
                ' An intTabStop of 0 removes the control from Tab and Enter navigation; any other
                ' value keeps it, and the Object returned by IIf is converted to Boolean.
                NnsTxt.TabStop = IIf(.intTabStop = 0, False, True)

                'コメントの使用設定
                If Not lblコメント Is Nothing Then lblコメント.Visible = True
            End If
        End With
    End Sub

#End Region

End Class
