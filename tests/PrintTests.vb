' Printing: F9 previews the slips (frmViewH0407MH, answered here) and prints them as page images,
' clearing the print flags in 新規; Shift+F3 clears the flags.
Public Class PrintTests
    Inherits FormTest

    Private Shared ReadOnly PrintDir As String = IO.Path.Combine(AppDir, "Print")
    Private mintPages As Integer
    Private mintAnswered As Integer     ' dialogs answered by Answer
    Private mstrShown As String         ' the status line and the progress bar while the preview is shown
    Private mdtbRows As DataTable       ' the report's rows
    ' The program's gdtbPrint (its module is Friend), which fncPrint hands to the report.
    Private Shared ReadOnly PrintTable As Reflection.FieldInfo = GetType(H0407MH.frmH0407MH).Assembly.GetType("H0407MH.modH0407MH").GetField("gdtbPrint")

    ''' <summary>One IDOTZ line of company 1, 区分 11, dated 2026-01-05; SEQ = slip number.</summary>
    Private Shared Sub Line(intDenp As Integer, intGyo As Integer, lngJan As Long, Optional intDenpr As Integer = 1,
                            Optional intTnmtno As Integer = 1, Optional intTenpo As Integer = 1, Optional intTanto As Integer = 1, Optional intBumon As Integer = 2)
        Exec("INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, SEQ, KUBN, DDATE, DENP, GYO, TANTO, BUMON, JAN, KOSU, DKIN, UKIN, DKEI, UKEI," &
             " FRKUBN, HINBAN, COLONO, SIZENO, COLOR, SSIZE, MEMO, DENPR, TNMTNO)" &
             " VALUES (1, 20260105, @p0, @p1, 11, 20260105, @p1, @p2, @p3, @p4, @p5, 2, 900, 1980, 1800, 3960, 2, 'TS-100', 1, 2, '白系', 'M寸', 'メモ', @p6, @p7)",
             intTenpo, intDenp, intGyo, intTanto, intBumon, lngJan, intDenpr, intTnmtno)
    End Sub

    Private Shared Function Flags(Optional strWhere As String = "") As String
        Return String.Join(",", Query("SELECT DENP, GYO, DENPR FROM IDOTZ " & strWhere & " ORDER BY DENP, GYO").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "-" & r(1) & ":" & r(2)))
    End Function

    Private Function Rows(ParamArray strCols() As String) As String()
        Return mdtbRows.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", strCols.Select(Function(c) r(c).ToString()))).ToArray()
    End Function

    ''' <summary>Answers the preview by clicking btnPrint / btnClose after noting what it shows, and the
    ''' slip search by choosing slip intDenp.</summary>
    Private Sub Answer(strButton As String, Optional intDenp As Integer = 0)
        Ui.Dialog = Function(f As Form)
                        If TypeOf f Is H0407MH.frmViewH0407MH Then
                            mintPages = Ui.Find(Of GrapeCity.ActiveReports.Viewer.Win.Viewer)(f, "Viewer1").Document.Pages.Count
                            Dim bar = Ctl(Of Control)("CntFP").Controls.OfType(Of ProgressBar)().First()
                            mstrShown = StatusText() & "|" & bar.Visible & "|" & bar.Value
                            mdtbRows = CType(PrintTable.GetValue(Nothing), DataTable).Copy()
                            mintAnswered += 1
                            Ui.Find(Of Button)(f, strButton).PerformClick()
                            Return True
                        End If
                        If f.Controls.Find("dgvList", True).Length = 0 Then Return False
                        Dim dgv = Ui.Find(Of DataGridView)(f, "dgvList")
                        mintAnswered += 1
                        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("伝票番号").Value) = intDenp.ToString()).Cells("伝票番号")
                        Ui.Find(Of Button)(f, "btnOK").PerformClick()
                        Return True
                    End Function
    End Sub

    ''' <summary>Presses the keys, then waits until the message box or dialog they open has been
    ''' answered and closed, the wait cursor is gone and blnDone (when given) holds: Refresh lets
    ''' Mono run queued calls in the middle of the key's work, so an empty queue proves nothing.</summary>
    Private Sub Press(strKeys As String, Optional blnDone As Func(Of Boolean) = Nothing)
        Dim intSeen As Integer = Messages.Count + mintAnswered
        Ui.Keys(strKeys)
        For i As Integer = 1 To 100
            If Messages.Count + mintAnswered > intSeen AndAlso (blnDone Is Nothing OrElse blnDone()) AndAlso Ui.Run(Function() frm.Cursor Is Cursors.Default AndAlso
                Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible)) Then Exit For
            Ui.Pump(100)
        Next
    End Sub

    Private Shared Function Printed() As Integer
        Return If(IO.Directory.Exists(PrintDir), IO.Directory.GetFiles(PrintDir, "*.png").Length, 0)
    End Function

    Private Sub OpenOnStore1()
        If IO.Directory.Exists(PrintDir) Then IO.Directory.Delete(PrintDir, True)
        Open(blnReset:=False)
        Focus("txtTenpo")
        Ui.Keys("type 1") : Ui.Keys("key Return")
    End Sub

    <Fact>
    Public Sub F9_New_PreviewsTheWaitingSlipsAndPrintingClearsTheirFlags()
        Env.Reset()
        PrintTable.SetValue(Nothing, Nothing)   ' as at a start: the first F9 makes the table
        OpenOnStore1()
        Press("key F9")
        Assert.Equal({"印刷する伝票はありません。"}, Messages)
        Line(101, 1, 4901234000049) : Line(101, 2, 4901234000018) : Line(102, 1, 4901234000063)
        Line(103, 1, 4901234000049, intDenpr:=0)
        Line(104, 1, 4901234000049, intTnmtno:=2)
        Line(105, 1, 4901234000049, intTenpo:=2)
        Line(106, 1, 4901234000049) : Exec("UPDATE IDOTZ SET DELDATE = 20260106 WHERE DENP = 106")
        Dim strWaiting = Flags()
        Messages.Clear()

        ' closing the preview leaves the flags
        Answer("btnClose")
        Press("key F9")
        Assert.Equal(strWaiting, Flags())
        Assert.Equal(0, Printed())
        Assert.Equal(" 印刷データ収集中・・・|True|100", mstrShown)
        Assert.Equal({"101|1|本店|20260105|Tシャツ 白 M|衣料|白|M|1800", "101|2|本店|20260105|ボールペン 黒|衣料|白|M|1800", "102|1|本店|20260105|ポロシャツ 紺 L|衣料|白|M|1800"},
                     Rows("DENP", "GYO", "TENPO_NM", "DDATE", "JAN_NM", "BUMON_NM", "COLOR_NM", "SIZE_NM", "DKEI"))
        Assert.Equal(GetType(Decimal), mdtbRows.Columns("DDATE").DataType)

        ' printing writes the pages and clears the flags of this terminal's slips
        Answer("btnPrint")
        Press("key F9")
        Assert.Equal(1, mintPages)
        Assert.Equal(mintPages, Printed())
        Assert.Equal("101-1:0,101-2:0,102-1:0,103-1:0,104-1:1,106-1:1", Flags("WHERE TENPO = 1"))
        Assert.False(Ctl(Of Control)("CntFP").Controls.OfType(Of ProgressBar)().First().Visible)
        Assert.Empty(Messages)
        Press("key F9")
        Assert.Equal({"印刷する伝票はありません。"}, Messages)
    End Sub

    <Fact>
    Public Sub F9_ChangeOrDelete_PrintsTheShownSlipOnly()
        Env.Reset()
        Line(101, 1, 4901234000049) : Line(102, 1, 4901234000063, intDenpr:=0) : Line(102, 2, 4901234000018, intDenpr:=0)
        OpenOnStore1()
        Ui.Keys("key F8")
        Press("key F9")
        Assert.Equal({"印刷する伝票データを検索、選択し、 表示してから行います。"}, Messages)

        Ui.Keys("key F7")
        Answer("btnPrint", 102)
        Press("key F11", Function() Ctl(Of Control)("txtDenp").Text <> "")
        Assert.Equal("102", Ctl(Of Control)("txtDenp").Text)
        Press("key F9")
        Assert.Equal({"102|1", "102|2"}, Rows("DENP", "GYO"))
        Assert.Equal(1, Printed())
        Assert.Equal("101-1:1,102-1:0,102-2:0", Flags())
    End Sub

    <Fact>
    Public Sub ShiftF3_ClearsThePrintFlagsOnYesOnly()
        Env.Reset()
        Line(101, 1, 4901234000049)
        Open(blnReset:=False)
        ' every text of the status line (Mono puts the focused field's guide back after the box)
        Dim lstShown As New List(Of String)
        Dim lbl = Ctl(Of Control)("CntFP").Controls.OfType(Of Label)().First()
        AddHandler lbl.TextChanged, Sub() lstShown.Add(lbl.Text)
        Answers.Enqueue(DialogResult.No)
        Press("key shift+F3")
        Assert.Contains("印刷対象外に変更します。よろしいですか？", Messages.Single())
        Assert.Equal("101-1:1", Flags())
        Press("key shift+F3", Function() lstShown.Contains(" 伝票印刷対象データを対象外に変更しました"))
        Assert.Equal(2, Messages.Count)
        Assert.Contains(" 伝票印刷対象データを対象外に変更しました", lstShown)
        Assert.Equal("101-1:0", Flags())
    End Sub

    <Fact>
    Public Sub PrintQuery_KeepsLinesWithoutMasterRowsAndFollowsTheNameSwitches()
        Env.Reset()
        Exec("UPDATE KAISYA SET SYOHN_TENPO_LOCK = 1, COLOR_NAME_TYPE = 1, SIZE_NAME_TYPE = 1")
        ' with the lock, products come from store 0: 4901234002012 is there, 4901234000049 is not
        Line(101, 1, 4901234002012, intTanto:=99, intBumon:=99) : Line(101, 2, 4901234000049, intTanto:=99)
        OpenOnStore1()
        Answer("btnClose")
        Press("key F9")
        Assert.Equal({"1|卓上カレンダー| ||白系|M寸", "2| | |衣料|白系|M寸"}, Rows("GYO", "JAN_NM", "TANTO_NM", "BUMON_NM", "COLOR_NM", "SIZE_NM"))
    End Sub

End Class
