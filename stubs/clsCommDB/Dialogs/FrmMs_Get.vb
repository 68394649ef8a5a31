' Stand-in for the maker's master search dialog FrmMs_Get.mFrmMs_Get, written for this project.
' Lists code and name of one master of the company (3 store TENPO, 5 部門 BUMON, 8 仕入先 SIIRE,
' 13 振替種別 = その他名 SNAME with MAIN = mintInMasterSub, 14 staff TANTO), narrowed by the Cond1
' code range, and hands back the chosen row. The form is reused: every show starts afresh.
Namespace Global.FrmMs_Get

    Public Class mFrmMs_Get
        Inherits Form

        Public mintInMaster As Integer
        Public mintInMasterSub As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        ' Cond2 is taken but not applied: none of these masters has a second key (the program
        ' always clears it).
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        Private mobjCommDB As clsCommDB.mclsCommDB
        Private dgvList As DataGridView
        Private pnlCond As Panel
        Private lblCond1 As Label
        Private txtFrom As TextBox
        Private txtTo As TextBox
        Private mblnFilling As Boolean

        Public Sub New(objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "マスタ検索", 420, 460, "決定")
            AddHandler btnOK.Click, AddressOf subChoose
            pnlCond = New Panel With {.Name = "pnlCond", .Dock = DockStyle.Top, .Height = 32}
            lblCond1 = New Label With {.Name = "lblCond1", .Location = New Point(8, 8), .AutoSize = True}
            txtFrom = New TextBox With {.Name = "txtFrom", .Location = New Point(110, 5), .Width = 100, .TextAlign = HorizontalAlignment.Right}
            txtTo = New TextBox With {.Name = "txtTo", .Location = New Point(240, 5), .Width = 100, .TextAlign = HorizontalAlignment.Right}
            pnlCond.Controls.AddRange(New Control() {lblCond1, txtFrom,
                New Label With {.Name = "lblRange", .Text = "～", .Location = New Point(216, 8), .AutoSize = True}, txtTo})
            Controls.Add(pnlCond)
            dgvList = clsCommDB.modDlgKit.DlgGrid(Me)
            AddHandler txtFrom.TextChanged, AddressOf subList
            AddHandler txtTo.TextChanged, AddressOf subList
            AddHandler dgvList.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then subChoose(s, e)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            Select Case mintInMaster
                Case 3 : Text = "店舗検索"
                Case 5 : Text = "部門検索"
                Case 8 : Text = "仕入先検索"
                Case 13 : Text = "振替種別検索"
                Case 14 : Text = "担当者検索"
                Case Else : Text = "マスタ検索"
            End Select
            mblnFilling = True
            pnlCond.Visible = mblnInCond1_Flag
            lblCond1.Text = mstrInCond1_Name
            txtFrom.Text = mlngInCond1_From.ToString
            txtTo.Text = mlngInCond1_To.ToString
            mblnFilling = False
            subList(Nothing, EventArgs.Empty)
            ActiveControl = dgvList
        End Sub

        ''' <summary>Lists the master for the company within the range (when the condition is shown).</summary>
        Private Sub subList(sender As Object, e As EventArgs)
            If mblnFilling Then Exit Sub
            Dim lngFrom As Long = Long.MinValue, lngTo As Long = Long.MaxValue
            If mblnInCond1_Flag Then
                If txtFrom.Text.Trim <> "" Then lngFrom = CLng(Val(txtFrom.Text))
                If txtTo.Text.Trim <> "" Then lngTo = CLng(Val(txtTo.Text))
            End If
            Dim strSQL As String
            Select Case mintInMaster
                Case 3 : strSQL = "SELECT CD, NM FROM TENPO WHERE KAISYA = @p0"
                Case 5 : strSQL = "SELECT CD, NM FROM BUMON WHERE KAISYA = @p0"
                Case 8 : strSQL = "SELECT CD, NM FROM SIIRE WHERE KAISYA = @p0"
                Case 13 : strSQL = "SELECT CD, NM FROM (SELECT KAISYA, SUB AS CD, NM FROM SNAME WHERE MAIN = @p3) WHERE KAISYA = @p0"
                Case 14 : strSQL = "SELECT CD, NM FROM TANTO WHERE KAISYA = @p0"
                Case Else : strSQL = "SELECT 0 AS CD, '' AS NM WHERE 0 = @p0"
            End Select
            Dim dtb As DataTable = clsCommDB.modDlgKit.DlgQuery(mobjCommDB.mcnnMate,
                strSQL & " AND CD BETWEEN @p1 AND @p2 ORDER BY CD", mintInKaisya, lngFrom, lngTo, mintInMasterSub)
            dgvList.DataSource = dtb
            dgvList.Columns("CD").HeaderText = "コード"
            dgvList.Columns("CD").Width = 100
            dgvList.Columns("NM").HeaderText = "名称"
            dgvList.Columns("NM").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End Sub

        Private Sub subChoose(sender As Object, e As EventArgs)
            Dim drw As DataGridViewRow = clsCommDB.modDlgKit.DlgRow(dgvList)
            If drw Is Nothing Then Exit Sub
            mlngOutCD = CLng(drw.Cells("CD").Value)
            mstrOutNM = drw.Cells("NM").Value.ToString
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Return clsCommDB.modDlgKit.DlgKey(Me, keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
