' Builds and starts this form: the constructors may take a shared database object that is kept in
' gobjCommDB. Load makes sure that object exists, records its connection state, sets new-entry
' mode and runs startup checks. It then reads the screen definition XML, sets up the head and
' function panels, and decides ASP mode. Shown then initializes the screen and function keys,
' repaints, and only then starts database initialization.
Imports com.Norvevex.Filer.Printing

Imports System.Resources

Imports GrapeCity.Win.MultiRow
Imports GrapeCity.ActiveReports
Imports Microsoft.VisualBasic.MsgBoxResult
Imports Microsoft.VisualBasic.MsgBoxStyle

Imports Microsoft.VisualBasic.Compatibility
Imports com.Dralalin.CommFunc

Partial Public Class frmH0407MH
	Inherits System.Windows.Forms.Form

    '共通キー===============================================
    Private mblnFkeyUse(24) As Boolean '(0:未使用,1:使用中)
    Private mctrlKey(10) As System.Windows.Forms.Control '最終フォーカスコントロール格納
    Private mblnDoubleAction As Boolean = False '//ダブルアクションフラグ
    Private mblnModeASP As Boolean = False

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        cboKUBUN.FlatStyle = FlatStyle.Popup

    End Sub
    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <param name="strArg"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strArg As String)
        Me.New()
    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="objCommDB">引数１：共通クラス mclsCommDB</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        Me.New()
        ' A passed-in object is kept, so Load creates a new one only when none was given.
        gobjCommDB = objCommDB
    End Sub
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="objCommDB">引数１：共通クラス mclsCommDB</param>
    ''' <param name="strArg">画面起動時に使用するパラメータ</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        Me.New()
        gobjCommDB = objCommDB
    End Sub

    ''' <summary>
    ''' フォームがロード(初期表示)された時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントのソースとなった<see cref="frmH0407MH">オブジェクト</see></param>
    ''' <param name="e">イベントデータを格納している<see cref="System.EventArgs">EventArgs</see></param>
    ''' <remarks></remarks>
    Private Sub frmH0407MH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Const PROC_NAME As String = "frmH0407MH_Load"

        If gobjCommDB Is Nothing Then gobjCommDB = New clsCommDB.mclsCommDB

        ' The connection state is captured before fncStartMain and the rest of the setup run.
        mIniCnnState = gobjCommDB.mcnnMate.State

        genmMode = 処理Mode.新規

        ' A False result calls End, which terminates the whole application, not just this form.
        If fncStartMain() = False Then End

        '//画面定義（Xml）の読込
        subXml_画面定義_Read()

        '//ヘッドの初期設定
        subInit_HeadPanel()

        '//ファンクションボタン設定
        subInit_FuncPanel(mblnFkeyUse)
        subSet_MrsPropaty()

        mblnModeASP = False
        Dim vinfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(IO.Path.Combine(gstrAPL_PATH, "clsCommDB.dll"))
        If New Version(vinfo.ProductMajorPart, vinfo.ProductMinorPart, vinfo.ProductBuildPart, vinfo.ProductPrivatePart) >= New Version(2, 0, 5, 0) Then
            If gobjCommDB.gintSYS_TYPE = 1 Then mblnModeASP = True    'ASP版
        End If

    End Sub

    ''' <summary>
    ''' フォームが表示された時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントのソースとなった<see cref="frmH0407MH">オブジェクト</see></param>
    ''' <param name="e">イベントデータを格納している<see cref="System.EventArgs">EventArgs</see></param>
    ''' <remarks></remarks>
    Private Sub frmH0407MH_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Const PROC_NAME As String = "frmH0407MH_Shown"

        ' Shown fires after Load, so the panels and XML definition are already in place here.
        sub画面初期化(True)

        subFkey_Function()

        CntHP.mcntHP_Disp()

        ' Forces a repaint so the screen is drawn before subInitDB runs.
        Me.Refresh()

        subInitDB()
    End Sub

End Class
