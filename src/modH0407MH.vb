''' <summary>
''' Holds the program's shared state and startup steps. fncStartMain copies settings from
''' gobjCommDB.Xml初期設定 into the gintIni and related fields and builds the master-access objects
''' around gobjCommDB. fncInitDB then opens the connection and loads the KAISYA row for gintIni会社
''' into the company fields. gobjCommDB must therefore be assigned before fncStartMain, and
''' fncStartMain must run before fncInitDB. The forms exchange the processing mode, screen-item
''' definitions, detail arrays and print table through these module fields. The colors and captions
''' give each mode its display.
''' </summary>
Module modH0407MH

    ' ************************************************
    '   共通オブジェクト
    ' ************************************************
    Public gobjCommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' Each of these objects stays Nothing until fncStartMain creates it with the same gobjCommDB.
    ''' </summary>
    Public gobjTenpo As clsTENPO.mclsTENPO
    Public gobjSiire As clsSIIRE.mclsSIIRE
    Public gobjTanto As clsTANTO.mclsTANTO
    Public gobjSName As clsSNAME.mclsSNAME
    Public gobjSETMF As clsSETMF.mclsSETMF
    Public gobjBumon As clsBUMON.mclsBUMON
    Public gobjSYOHN As clsSYOHN.mclsSYOHN
    Public gobjTaxmf As clsTAXMF.mclsTAXMF
    Public gobjIDOTZ As ClsIDOT.ClsIDOT
    Public gobj共通TAX As com.Dralalin.CommFunc.mclsTAX
    Public gobj共通JAN As com.Dralalin.CommFunc.mclsJAN
    Public gobj共通歩積み As com.Dralalin.CommFunc.mclsBUDUMI
    Public gFrmMs_Get As FrmMs_Get.mFrmMs_Get
    Public gobjPassWord As frmTantoPass.mFrmTantoPass
    Public mobjDENP_Get As FrmDENP_Get.mFrmDENP_Get

    ' ************************************************
    '   共通設定（INI）
    ' ************************************************
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Set to "H0407MH" in fncStartMain.
    ''' </summary>
    Public gstrPGMID As String
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gintIni端末 As Integer
    Public glngIni担当者 As Long
    Public gintIni担当Level As Integer
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIni処理店舗 As Integer
    Public gintIni伝票変更Pass As Integer
    ''' <summary>
    ''' Boolean settings are stored as "nonzero means True" from integer values.
    ''' </summary>
    Public gblnIni実行chk As Boolean
    Public gintIni下代表示 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gblnEnableLockDate_SDate As Boolean
    Public gblnEnableLockDate_DDate As Boolean

    ' ************************************************
    '   会社管理情報
    ' ************************************************
    Public gintLockDate As Integer
    Public gintLockDateEnd As Integer
    Public gint端数処理 As Integer
    Public gint歩積み端数処理 As Integer
    Public gintSyohnTenpoLock As Integer
    Public gblnColorNameType As Boolean
    Public gblnSizeNameType As Boolean
    Public gintMAX伝票行 As Integer
    Public gintSTART_Date As Integer

    ' ************************************************
    '   画面状態
    ' ************************************************
    Public Enum 処理Mode
        新規
        変更
        削除
        検索
    End Enum

    ''' <summary>
    ''' Starts at 2, so the nine members from 区分 to 伝票番号 take the values 2 through 10, the same
    ''' range of gudt項目Data entries that the settings dialog edits.
    ''' </summary>
    Public Enum KeyCtrl
        区分 = 2
        伝票印刷
        振替種別
        店舗
        担当者
        備考
        処理日付
        伝票日付
        伝票番号
    End Enum

    ''' <summary>画面定義体（XML）の１項目</summary>
    Public Structure 項目
        ''' <summary>
        ''' The nine fields line up with the settings dialog's columns 0 to 8.
        ''' </summary>
        Public strName As String
        Public intLevel As Integer
        Public intInit As Integer
        Public intIndex As Integer
        Public intTabStop As Integer
        Public intFocus As Integer
        Public strNewSet As String
        Public strMemo1 As String
        Public strMemo2 As String
    End Structure

    ''' <summary>明細行の商品マスタ取得時の単価</summary>
    Public Structure IniValue
        Public decDKIN As Decimal
        Public decDKINS As Decimal
        Public decDKINN As Decimal
        Public decUKIN As Decimal
        Public decUKINS As Decimal
        Public decUKINN As Decimal
        Public decSDKIN As Decimal
        Public decSDKINS As Decimal
        Public decBUDUMI_PKIN As Decimal
        Public decBUDUMI_KIN As Decimal
    End Structure

    Public genmMode As 処理Mode
    ''' <summary>
    ''' Bounds 0 to 10; the settings dialog reads and writes only entries 2 to 10.
    ''' </summary>
    Public gudt項目Data(10) As 項目
    Public gudtMeisai() As ClsIDOT.ClsIDOT.Data_M
    Public gudtIniValue() As IniValue
    Public gintReadMax As Integer
    Public gdtbPrint As DataTable
    Public gstr振替種別 As String
    Public gblnFlgGuidMsg残す As Boolean

    ' ************************************************
    '   色・表示文字
    ' ************************************************
    Public gcolB新規 As Color = Color.Honeydew
    ''' <summary>
    ''' Colors come in background/foreground pairs, one pair per mode plus print and free.
    ''' </summary>
    Public gcolF新規 As Color = Color.DarkGreen
    Public gcolB変更 As Color = Color.LightYellow
    Public gcolF変更 As Color = Color.DarkOrange
    Public gcolB削除 As Color = Color.MistyRose
    Public gcolF削除 As Color = Color.Red
    Public gcolB印字 As Color = Color.Lavender
    Public gcolF印字 As Color = Color.Blue
    Public gcolBフリー As Color = Color.LightGray
    Public gcolFフリー As Color = Color.Black

    Public gstr新規処理 As String = "新規"
    Public gstr変更処理 As String = "変更"
    Public gstr削除処理 As String = "削除"
    Public gstrMsg商品未登録 As String = "商品未登録"
    Public gstrMsg部門未登録 As String = "部門未登録"
    Public gstrMsg税区分不正 As String = "税区分不正"

    ''' <summary>
    ''' 共通設定を読み込み、共通オブジェクトを生成する。設定が読めない時はメッセージの後 False。
    ''' </summary>
    Public Function fncStartMain() As Boolean

        ' Any exception here, such as a Nothing gobjCommDB or a setting CInt cannot convert, ends
        ' in the message and False.
        Try
            ' The folder of the running assembly.
            gstrAPL_PATH = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
            gstrPGMID = "H0407MH"

            With gobjCommDB.Xml初期設定
                gintIni会社 = CInt(.Xml会社)
                gintIni店舗 = CInt(.Xml店舗)
                gintIni端末 = CInt(.Xml端末)
                glngIni担当者 = CLng(.Xml担当者)
                gintIni担当Level = CInt(.Xml担当Level)
                gstrIniCSV_WRITE_PATHLast = .XmlCSV_WRITE_PATHLast
                gintIni処理店舗 = CInt(.Xml処理店舗)
                gintIni伝票変更Pass = CInt(.Xml伝票変更Pass)
                ' "0" gives False; "1" or "2" gives True. Non-numeric text throws and is caught
                ' below.
                gblnIni実行chk = CInt(.Xml実行chk) <> 0
                gintIni下代表示 = CInt(.Xml下代表示)
                gstrIniプリンター = .Xmlプリンター
                gintIni週開始曜日 = CInt(.Xml週開始曜日)
                gblnEnableLockDate_SDate = CInt(.XmlLockDate_SDate) <> 0
                gblnEnableLockDate_DDate = CInt(.XmlLockDate_DDate) <> 0
            End With

            ' Each master object is built on the same gobjCommDB, so all of them share its
            ' connection object.
            gobjTenpo = New clsTENPO.mclsTENPO(gobjCommDB)
            gobjSiire = New clsSIIRE.mclsSIIRE(gobjCommDB)
            gobjTanto = New clsTANTO.mclsTANTO(gobjCommDB)
            gobjSName = New clsSNAME.mclsSNAME(gobjCommDB)
            gobjSETMF = New clsSETMF.mclsSETMF(gobjCommDB)
            gobjBumon = New clsBUMON.mclsBUMON(gobjCommDB)
            gobjSYOHN = New clsSYOHN.mclsSYOHN(gobjCommDB)
            gobjTaxmf = New clsTAXMF.mclsTAXMF(gobjCommDB)
            gobjIDOTZ = New ClsIDOT.ClsIDOT(gobjCommDB)
            gobj共通TAX = New com.Dralalin.CommFunc.mclsTAX
            gobj共通JAN = New com.Dralalin.CommFunc.mclsJAN
            gobj共通歩積み = New com.Dralalin.CommFunc.mclsBUDUMI
            gFrmMs_Get = New FrmMs_Get.mFrmMs_Get(gobjCommDB)
            gobjPassWord = New frmTantoPass.mFrmTantoPass
            mobjDENP_Get = New FrmDENP_Get.mFrmDENP_Get

        Catch ex As Exception
            ' The message is shown here, so the caller only needs to test for False and exit.
            MessageBox.Show("共通設定情報の取得エラー" & vbCrLf & "プログラムを終了します", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 接続を開き、会社管理情報を読み込む。戻り値は "" またはエラーメッセージ。
    ''' </summary>
    Public Function fncInitDB() As String

        Try
            ' The connection is opened only when it is Closed; any other state is left as it is.
            If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then gobjCommDB.mcnnMate.Open()

            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT LOCKDATE, LOCKDATE_END, HASU, BUDUMI_HASU, SYOHN_TENPO_LOCK," &
                    " COLOR_NAME_TYPE, SIZE_NAME_TYPE, MAX_GYO, START_DATE FROM KAISYA WHERE KAISYA = @KAISYA", gobjCommDB.mcnnMate)
                ' The company code from the settings is passed as a parameter, so only that
                ' company's row is read.
                cmd.Parameters.AddWithValue("@KAISYA", gintIni会社)
                Using rdr As IDataReader = cmd.ExecuteReader()
                    ' Returning inside the Using blocks still disposes the reader and the command.
                    If Not rdr.Read() Then
                        Return "会社コード " & gintIni会社 & " の会社管理情報がありません。" & vbCrLf & "プログラムを終了します"
                    End If
                    ' A DBNull in any of these columns makes CInt throw, and the catch below
                    ' reports it as a connection error.
                    gintLockDate = CInt(rdr("LOCKDATE"))
                    gintLockDateEnd = CInt(rdr("LOCKDATE_END"))
                    gint端数処理 = CInt(rdr("HASU"))
                    gint歩積み端数処理 = CInt(rdr("BUDUMI_HASU"))
                    gintSyohnTenpoLock = CInt(rdr("SYOHN_TENPO_LOCK"))
                    gblnColorNameType = CInt(rdr("COLOR_NAME_TYPE")) <> 0
                    gblnSizeNameType = CInt(rdr("SIZE_NAME_TYPE")) <> 0
                    gintMAX伝票行 = CInt(rdr("MAX_GYO"))
                    gintSTART_Date = CInt(rdr("START_DATE"))
                End Using
            End Using

        Catch ex As Exception
            ' The exception text is included so the cause can be seen in the message.
            Return "データベースの接続エラー" & vbCrLf & ex.Message & vbCrLf & "プログラムを終了します"
        End Try

        ' An empty string means success; any other value is the message for the caller to show.
        Return ""

    End Function

    ''' <summary>
    ''' その他名マスタ（サイズは主キー 6）からサイズ名を返す。無ければ "未登録"。
    ''' </summary>
    Public Function fncGetSIZE_NM(ByVal intMain As Integer, ByVal intSub As Integer) As String

        ' Returns "" while the table is not loaded, which differs from the result for a missing
        ' row.
        If gdtbSNAME_DENP Is Nothing Then Return ""

        ' The two-part key is passed as Integer then Long, in the order of the table's primary key
        ' columns.
        Dim drw As DataRow = gdtbSNAME_DENP.Rows.Find(New Object() {intMain, CLng(intSub)})
        If drw Is Nothing Then Return C_NM_NG

        ' The NM column as text.
        Return drw("NM").ToString

    End Function

End Module
