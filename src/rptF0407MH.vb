''' <summary>
''' 振替伝票一覧の帳票。DataSource は fncMakePrintSQL / fncMakeNowSQL の結果 (gdtbPrint)。
''' 伝票 (KUBN, TENPO, FRKUBN, DDATE, DENP) ごとに見出しと明細の列名、明細は1行ずつ。
''' </summary>
Public Class rptF0407MH
    Inherits GrapeCity.ActiveReports.SectionReport

    '帳票幅（A4横 － 余白）inch
    Private Const C_WIDTH As Single = 10.89F
    ''' <summary>
    ''' Used as the height of every label, every text box and the detail band.
    ''' </summary>
    Private Const C_ROW As Single = 0.2F

    ''' <summary>
    ''' WithEvents lets PageHeader_Format handle this section's Format event.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    ''' <summary>
    ''' Kept as a field so the caption loop can add a column label per detail field to the same
    ''' header.
    ''' </summary>
    Private grhDENP As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Private Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    ''' <summary>
    ''' Kept as a field so PageHeader_Format can set its text on each page.
    ''' </summary>
    Private lblPage As GrapeCity.ActiveReports.SectionReportModel.Label

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim fntTitle As New Font("ＭＳ ゴシック", 14, FontStyle.Bold)

        'ページヘッダ：タイトル、印刷日時、頁
        PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader With {.Name = "PageHeader", .Height = 0.5F}
        lblPage = fncLabel("", C_WIDTH - 1.5F, 0.05F, 1.5F, GrapeCity.ActiveReports.Document.Section.TextAlignment.Right)
        PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {
            New GrapeCity.ActiveReports.SectionReportModel.Label With {.Name = "lblTitle", .Text = "振替伝票一覧", .Font = fntTitle,
                .Left = 0, .Top = 0.02F, .Width = C_WIDTH, .Height = 0.3F, .Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center},
            fncLabel("印刷日 " & Now.ToString("yyyy/MM/dd HH:mm"), 0, 0.05F, 2.5F),
            lblPage})
        Sections.Add(PageHeader)

        '伝票の区切り：外側4つは高さ0、伝票番号のグループヘッダに伝票の見出しを置く
        For Each strField As String In {"KUBN", "TENPO", "FRKUBN", "DDATE"}
            Sections.Add(New GrapeCity.ActiveReports.SectionReportModel.GroupHeader With {.Name = "grh" & strField, .DataField = strField, .Height = 0})
        Next

        grhDENP = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader With {.Name = "grhDENP", .DataField = "DENP", .Height = 0.8F,
            .RepeatStyle = GrapeCity.ActiveReports.SectionReportModel.RepeatStyle.OnPage,
            .GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail}
        grhDENP.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {
            New GrapeCity.ActiveReports.SectionReportModel.Line With {.X1 = 0, .Y1 = 0.04F, .X2 = C_WIDTH, .Y2 = 0.04F},
            fncLabel("区分", 0, 0.1F, 0.4F), fncText("KUBN", 0.4F, 0.1F, 0.35F),
            fncLabel("店舗", 0.85F, 0.1F, 0.4F), fncText("TENPO", 1.25F, 0.1F, 0.5F), fncText("TENPO_NM", 1.8F, 0.1F, 1.6F),
            fncLabel("伝票日付", 3.5F, 0.1F, 0.7F), fncText("DDATE", 4.2F, 0.1F, 0.9F, "0000/00/00"),
            fncLabel("伝票番号", 5.2F, 0.1F, 0.7F), fncText("DENP", 5.9F, 0.1F, 0.9F),
            fncLabel("振替種別", 6.9F, 0.1F, 0.7F), fncText("FRKUBN", 7.6F, 0.1F, 0.4F),
            fncLabel("担当者", 8.1F, 0.1F, 0.55F), fncText("TANTO", 8.65F, 0.1F, 0.5F), fncText("TANTO_NM", 9.2F, 0.1F, C_WIDTH - 9.2F),
            fncLabel("備考", 0, 0.32F, 0.4F), fncText("MEMO", 0.4F, 0.32F, C_WIDTH - 0.4F),
            New GrapeCity.ActiveReports.SectionReportModel.Line With {.X1 = 0, .Y1 = 0.77F, .X2 = C_WIDTH, .Y2 = 0.77F}})

        '明細：列名はグループヘッダ、値は明細に同じ位置で置く
        Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail With {.Name = "Detail", .Height = C_ROW}
        Dim strFields() As String = {"GYO", "JAN", "JAN_NM", "HINBAN", "BUMON_NM", "COLOR_NM", "SIZE_NM", "KOSU", "DKIN", "DKEI", "UKIN", "UKEI"}
        Dim strCaptions() As String = {"行", "JAN", "商品名", "品番", "部門", "色", "サイズ", "数量", "下代", "下代合計", "上代", "上代合計"}
        Dim sngWidths() As Single = {0.35F, 1.15F, 1.9F, 0.9F, 0.85F, 0.7F, 0.6F, 0.6F, 0.75F, 0.95F, 0.75F, 0.95F}
        Dim sngLeft As Single = 0
        For i As Integer = 0 To strFields.Length - 1
            '行と数値は右寄せ
            Dim enmAlign = If(i = 0 OrElse i >= 7, GrapeCity.ActiveReports.Document.Section.TextAlignment.Right, GrapeCity.ActiveReports.Document.Section.TextAlignment.Left)
            grhDENP.Controls.Add(fncLabel(strCaptions(i), sngLeft, 0.55F, sngWidths(i), enmAlign))
            Detail.Controls.Add(fncText(strFields(i), sngLeft, 0, sngWidths(i), If(i >= 7, "#,##0.##", ""), enmAlign))
            sngLeft += sngWidths(i) + 0.04F
        Next

        Sections.Add(grhDENP)
        Sections.Add(Detail)
    End Sub

    Private Function fncLabel(ByVal strText As String, ByVal sngLeft As Single, ByVal sngTop As Single, ByVal sngWidth As Single,
            Optional ByVal enmAlign As GrapeCity.ActiveReports.Document.Section.TextAlignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left) As GrapeCity.ActiveReports.SectionReportModel.Label
        ' Height is always C_ROW, so labels line up with the detail text boxes.
        Return New GrapeCity.ActiveReports.SectionReportModel.Label With {.Text = strText, .Left = sngLeft, .Top = sngTop, .Width = sngWidth, .Height = C_ROW, .Alignment = enmAlign}
    End Function

    Private Function fncText(ByVal strField As String, ByVal sngLeft As Single, ByVal sngTop As Single, ByVal sngWidth As Single,
            Optional ByVal strFormat As String = "",
            Optional ByVal enmAlign As GrapeCity.ActiveReports.Document.Section.TextAlignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left) As GrapeCity.ActiveReports.SectionReportModel.TextBox
        ' Names are "txt" plus the field, so each field appears at most once within a section.
        Return New GrapeCity.ActiveReports.SectionReportModel.TextBox With {.Name = "txt" & strField, .DataField = strField, .OutputFormat = strFormat,
            .Left = sngLeft, .Top = sngTop, .Width = sngWidth, .Height = C_ROW, .Alignment = enmAlign}
    End Function

    Private Sub PageHeader_Format(sender As Object, e As EventArgs) Handles PageHeader.Format
        ' Format runs for each page, so PageNumber gives the current page, for example "3 頁".
        lblPage.Text = Me.PageNumber & " 頁"
    End Sub

End Class
