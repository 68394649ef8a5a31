' Stand-in for the maker's slip search dialog FrmDENP_Get.mFrmDENP_Get, written for this project.
' Lists the live transfer slips (IDOTZ lines with DELDATE = 0 and BGYO = 0, one row per slip key)
' of the company that fit the inputs (0 = any) and hands back the chosen slip's key. The form is
' reused: every show clears the outputs and queries again.
Namespace Global.FrmDENP_Get

    Public Class mFrmDENP_Get
        Inherits Form

        Public mcnnMate As Mono.Data.Sqlite.SqliteConnection
        ' Taken but not used for the search: gintInMode, gintInDenpNo, gintIn店舗in, gblnInBUDUMI,
        ' gdtbSIIRE, gdtbBUMON.
        Public gintInMode As Integer
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        Public gintIn処理日付 As Integer
        Public gintIn伝票日付 As Integer
        Public gintIn店舗 As Integer
        Public glngIn担当者 As Long
        Public gintIn伝票番号 As Integer
        Public gintIn店舗in As Integer
        Public gblnInBUDUMI As Boolean
        ''' <summary>Comma list of the allowed 振替種別 (FRKUBN of a slip's first line); "" = any.</summary>
        Public gstrIn振替種別 As String = ""
        Public gdtbTENPO As DataTable       ' CD, NM
        Public gdtbSIIRE As DataTable
        Public gdtbTANTO As DataTable
        Public gdtbBUMON As DataTable
        Public gdtbSNAME As DataTable       ' MAIN, SUB, NM

        Public gblnOutFlag As Boolean
        Public gintOut区分 As Integer
        Public gintOut処理日付 As Integer
        Public gintOut伝票日付 As Integer
        Public glngOut振替 As Long
        Public gintOut伝票番号 As Integer
        Public gintOut店舗 As Integer
        Public gintOut連番 As Integer

        Private dgvList As DataGridView

        Public Sub New()
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "伝票検索", 760, 440, "決定")
            AddHandler btnOK.Click, AddressOf subChoose
            dgvList = clsCommDB.modDlgKit.DlgGrid(Me)
            AddHandler dgvList.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then subChoose(s, e)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            gblnOutFlag = False
            gintOut区分 = 0 : gintOut処理日付 = 0 : gintOut伝票日付 = 0 : glngOut振替 = 0
            gintOut伝票番号 = 0 : gintOut店舗 = 0 : gintOut連番 = 0
            subList()
            ActiveControl = dgvList
        End Sub

        Private Sub subList()
            Dim vals As New List(Of Object) From {gintInIKaisya, gintIn区分, gintIn処理日付, gintIn伝票日付, gintIn店舗, gintIn伝票番号, glngIn担当者}
            Dim strIn As String = ""
            For Each strCD As String In If(gstrIn振替種別, "").Split(","c)
                If strCD.Trim = "" Then Continue For
                strIn &= If(strIn = "", "", ", ") & "@p" & vals.Count
                vals.Add(CLng(Val(strCD)))
            Next
            ' SQLite takes the bare columns FRKUBN and TANTO from the row holding MIN(GYO): the first line.
            Dim strSQL As String =
                "SELECT * FROM (SELECT KAISYA, S_DATE, TENPO, SEQ, KUBN, DDATE, DENP, MIN(GYO) AS GYO, FRKUBN, TANTO, SUM(KOSU) AS KOSU" &
                " FROM IDOTZ WHERE KAISYA = @p0 AND DELDATE = 0 AND BGYO = 0 AND (@p1 = 0 OR KUBN = @p1)" &
                " AND (@p2 = 0 OR S_DATE = @p2) AND (@p3 = 0 OR DDATE = @p3) AND (@p4 = 0 OR TENPO = @p4) AND (@p5 = 0 OR DENP = @p5)" &
                " GROUP BY KAISYA, S_DATE, TENPO, SEQ, KUBN, DDATE, DENP)" &
                " WHERE (@p6 = 0 OR TANTO = @p6)" & If(strIn = "", "", " AND FRKUBN IN (" & strIn & ")") &
                " ORDER BY S_DATE DESC, DDATE DESC, DENP DESC, SEQ DESC"
            Dim dtb As DataTable = clsCommDB.modDlgKit.DlgQuery(mcnnMate, strSQL, vals.ToArray)
            ' The list shows these columns in this order (widths in pixels, 0 = fill); the key stays hidden.
            Dim strCols() As String = {"処理日付", "伝票日付", "伝票番号", "店舗", "振替種別", "担当者", "数量"}
            Dim intWidth() As Integer = {90, 90, 80, 140, 150, 0, 70}
            Dim dtbView As New DataTable
            For Each strCol As String In strCols
                dtbView.Columns.Add(strCol, If(strCol = "数量", GetType(Decimal), GetType(String)))
            Next
            For Each strCol As String In {"KUBN", "S_DATE", "DDATE", "FRKUBN", "DENP", "TENPO", "SEQ"}
                dtbView.Columns.Add(strCol, GetType(Long))
            Next
            For Each drw As DataRow In dtb.Rows
                dtbView.Rows.Add(Format(CLng(drw("S_DATE")), "0000/00/00"), Format(CLng(drw("DDATE")), "0000/00/00"), drw("DENP").ToString,
                    drw("TENPO").ToString & " " & clsCommDB.modDlgKit.DlgName(gdtbTENPO, CLng(drw("TENPO"))),
                    drw("FRKUBN").ToString & " " & clsCommDB.modDlgKit.DlgName(gdtbSNAME, CLng(drw("FRKUBN")), If(CInt(drw("KUBN")) = 12, 10, 9)),
                    clsCommDB.modDlgKit.DlgName(gdtbTANTO, CLng(drw("TANTO"))), CDec(drw("KOSU")),
                    drw("KUBN"), drw("S_DATE"), drw("DDATE"), drw("FRKUBN"), drw("DENP"), drw("TENPO"), drw("SEQ"))
            Next
            dgvList.DataSource = dtbView
            For i As Integer = 0 To dgvList.Columns.Count - 1
                dgvList.Columns(i).Visible = i < strCols.Length
                If i < strCols.Length AndAlso intWidth(i) > 0 Then dgvList.Columns(i).Width = intWidth(i)
            Next
            dgvList.Columns("担当者").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgvList.Columns("数量").DefaultCellStyle.Format = "#,0.##"
            dgvList.Columns("数量").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End Sub

        Private Sub subChoose(sender As Object, e As EventArgs)
            Dim drw As DataGridViewRow = clsCommDB.modDlgKit.DlgRow(dgvList)
            If drw Is Nothing Then Exit Sub
            gintOut区分 = CInt(drw.Cells("KUBN").Value)
            gintOut処理日付 = CInt(drw.Cells("S_DATE").Value)
            gintOut伝票日付 = CInt(drw.Cells("DDATE").Value)
            glngOut振替 = CLng(drw.Cells("FRKUBN").Value)
            gintOut伝票番号 = CInt(drw.Cells("DENP").Value)
            gintOut店舗 = CInt(drw.Cells("TENPO").Value)
            gintOut連番 = CInt(drw.Cells("SEQ").Value)
            gblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Return clsCommDB.modDlgKit.DlgKey(Me, keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
