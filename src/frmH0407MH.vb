' Declares the fields of a Windows Forms screen: a function-key panel, a header panel, and a key
' panel of text boxes, combo boxes and labels. It also holds a MultiRow detail grid with its
' template and a tail panel of labels. Alongside the controls it keeps function-key number
' constants, flags for cancelling checks and for error handling, screen-definition XML data and a
' saved connection state. Dispose releases the designer's component container before handing off
' to the base form.
Imports System.ComponentModel     'ソート使用

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose() is called directly, so the managed components are
        ' released then and not during finalization. components stays Nothing when the form holds
        ' no nonvisual components, which is why it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs whether or not components existed, so the base form still frees its
        ' window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both panels are custom control types. WithEvents lets Handles clauses bind to their events,
    ''' and assigning a new instance to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents lblKOSU As System.Windows.Forms.Label
    Friend WithEvents lblDKEI As System.Windows.Forms.Label
    Friend WithEvents lblUKEI As System.Windows.Forms.Label
    Friend WithEvents pnlTAIL As System.Windows.Forms.Panel
    Friend WithEvents lblTkosu As System.Windows.Forms.Label
    Friend WithEvents lblTUkei As System.Windows.Forms.Label
    Friend WithEvents lblTDkei As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents cboKUBUN As System.Windows.Forms.ComboBox
    Friend WithEvents lbl区分 As System.Windows.Forms.Label
    Friend WithEvents cboTenpo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' txtTenpo, txtTanto, txt振替種別, txtDenp, txtDDate, txtSDate and txtBiko all use this custom
    ''' text box type rather than the standard TextBox.
    ''' </summary>
    Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents cboTanto As System.Windows.Forms.ComboBox
    Friend WithEvents cbo振替種別 As System.Windows.Forms.ComboBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents txtTanto As NnsTextBox.NnsTextBox
    Friend WithEvents txt振替種別 As NnsTextBox.NnsTextBox
    Friend WithEvents txtDenp As NnsTextBox.NnsTextBox
    Friend WithEvents txtDDate As NnsTextBox.NnsTextBox
    Friend WithEvents txtSDate As NnsTextBox.NnsTextBox
    Friend WithEvents lblDenp As System.Windows.Forms.Label
    Friend WithEvents lblDDate As System.Windows.Forms.Label
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents lblBiko As System.Windows.Forms.Label
    Friend WithEvents txtBiko As NnsTextBox.NnsTextBox
    Friend WithEvents lblTantoNM As System.Windows.Forms.Label
    Friend WithEvents lbl振替種別NM As System.Windows.Forms.Label
    Friend WithEvents lblTantoCD As System.Windows.Forms.Label
    Friend WithEvents lbl振替種別 As System.Windows.Forms.Label
    ''' <summary>
    ''' This detail grid comes from the GrapeCity MultiRow library, whose rows are laid out by a
    ''' template rather than by plain columns.
    ''' </summary>
    Friend WithEvents mrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
    ''' <summary>
    ''' The template is held as a WithEvents field of the H0407MH template type, so its events can
    ''' be handled the same way as those of the other controls.
    ''' </summary>
    Friend WithEvents Template_F0407MH1 As H0407MH.Template_F0407MH

#Region "共通宣言"

    ' ************************************************
    '   共通定数
    ' ************************************************

    ''' <summary>F01:終了定数 </summary>
    Private Const F終了 = 1
    ''' <summary>F03:中止定数 </summary>
    Private Const F中止 = 3
    ''' <summary>F05:空き定数 </summary>
    Private Const Fフリー = 5
    ''' <summary>F06:新規定数 </summary>
    Private Const F新規 = 6
    ''' <summary>F07:変更定数 </summary>
    Private Const F変更 = 7
    ''' <summary>F08:削除定数 </summary>
    Private Const F削除 = 8
    ''' <summary>F09:印刷定数 </summary>
    Private Const F印刷 = 9

    ''' <summary>チェック中断フラグ </summary>
    Private mblnChk_Cancel As Boolean
    ''' <summary>エラー発生時処理用フラグ </summary>
    Private mblnERR_On As Boolean
    ''' <summary>更新fキーフラグ追加</summary>
    Private blnFlgUpKey As Boolean

    ' ************************************************
    '   Xmlデータ保持（画面定義体）
    ' ************************************************
    Private mXml画面定義 As XmlData

    'ダブルアクションクリック回避

    Private mIniCnnState As System.Data.ConnectionState

#End Region ' "共通宣言"

#Region "認証・関連処理"
    'ASP対応 ---------------------------------------------
#End Region ' "認証・関連処理"

End Class
