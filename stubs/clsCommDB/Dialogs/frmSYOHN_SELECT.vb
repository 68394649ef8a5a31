' Stand-in for the maker's product picker frmSYOHN_SELECT.mFrmSYOHN_SELECT, written for this project.
' Lists the company's products (SYOHN) of the store (store 0 when products are kept company-wide,
' mintSyohnTenpoLock = 1), narrowed by a code / name / 品番 substring, and hands back the choice.
Namespace Global.frmSYOHN_SELECT

    Public Class mFrmSYOHN_SELECT
        Inherits Form

        ''' <summary>One chosen product.</summary>
        Public Structure udtSYOHN
            Public lngCD As Long
        End Structure

        Public CommDB As clsCommDB.mclsCommDB
        Public mintInKaisya As Integer
        Public mintInTENPO As Integer
        Public mblnMultiSelect As Boolean
        ''' <summary>Taken but not used: the list is always shown on opening.</summary>
        Public mbln初期表示 As Boolean
        ''' <summary>True shows the tax-included prices as well.</summary>
        Public mblnTaxMode As Boolean
        Public mintSyohnTenpoLock As Integer

        Public mblnOutFlag As Boolean
        ''' <summary>The chosen products, index 0 the current (or only) one.</summary>
        Public mudtOutSYOHN() As udtSYOHN = New udtSYOHN() {New udtSYOHN}

        Private dgvList As DataGridView
        Private txtFilter As TextBox

        Public Sub New()
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "商品検索", 760, 460, "決定")
            AddHandler btnOK.Click, AddressOf subChoose
            Dim pnl As New Panel With {.Name = "pnlFilter", .Dock = DockStyle.Top, .Height = 32}
            txtFilter = New TextBox With {.Name = "txtFilter", .Location = New Point(150, 5), .Width = 250}
            pnl.Controls.Add(New Label With {.Name = "lblFilter", .Text = "コード・商品名・品番:", .Location = New Point(8, 8), .AutoSize = True})
            pnl.Controls.Add(txtFilter)
            Controls.Add(pnl)
            dgvList = clsCommDB.modDlgKit.DlgGrid(Me)
            AddHandler txtFilter.TextChanged, AddressOf subList
            AddHandler dgvList.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then subChoose(s, e)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            mblnOutFlag = False
            mudtOutSYOHN = New udtSYOHN() {New udtSYOHN}
            dgvList.MultiSelect = mblnMultiSelect
            If txtFilter.Text = "" Then subList(Nothing, EventArgs.Empty) Else txtFilter.Text = ""
            ActiveControl = txtFilter
        End Sub

        Private Sub subList(sender As Object, e As EventArgs)
            Dim dtb As DataTable = clsCommDB.modDlgKit.DlgQuery(CommDB.mcnnMate,
                "SELECT CD, NM, HINBAN, DKIN, UKIN, DKINS, UKINS FROM SYOHN WHERE KAISYA = @p0 AND TENPO = @p1" &
                " AND (@p2 = '' OR instr(CAST(CD AS TEXT), @p2) > 0 OR instr(NM, @p2) > 0 OR instr(HINBAN, @p2) > 0) ORDER BY CD",
                mintInKaisya, If(mintSyohnTenpoLock = 1, 0, mintInTENPO), txtFilter.Text.Trim)
            dgvList.DataSource = dtb
            Dim strHead() As String = {"コード", "商品名", "品番", "原単価", "売単価", "原単価(税込)", "売単価(税込)"}
            Dim intWidth() As Integer = {115, 210, 100, 70, 70, 90, 90}
            For i As Integer = 0 To strHead.Length - 1
                dgvList.Columns(i).HeaderText = strHead(i)
                dgvList.Columns(i).Width = intWidth(i)
                If i >= 3 Then dgvList.Columns(i).DefaultCellStyle.Format = "#,0.##"
                If i >= 3 Then dgvList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            dgvList.Columns("DKINS").Visible = mblnTaxMode
            dgvList.Columns("UKINS").Visible = mblnTaxMode
        End Sub

        Private Sub subChoose(sender As Object, e As EventArgs)
            Dim lst As New List(Of udtSYOHN)
            Dim drwCur As DataGridViewRow = clsCommDB.modDlgKit.DlgRow(dgvList)
            If drwCur Is Nothing Then Exit Sub
            lst.Add(New udtSYOHN With {.lngCD = CLng(drwCur.Cells("CD").Value)})
            If mblnMultiSelect Then
                For Each drw As DataGridViewRow In dgvList.SelectedRows
                    If drw IsNot drwCur Then lst.Add(New udtSYOHN With {.lngCD = CLng(drw.Cells("CD").Value)})
                Next
            End If
            mudtOutSYOHN = lst.ToArray
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Return clsCommDB.modDlgKit.DlgKey(Me, keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
