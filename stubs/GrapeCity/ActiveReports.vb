' Stand-in for GrapeCity ActiveReports (GrapeCity.ActiveReports), written for this project from what
' H0407MH calls: a section report (page header, group headers, detail) whose labels, text boxes
' (bound to DataSource columns by DataField) and lines are laid out by Run into pages drawn with
' System.Drawing; the document holding the pages and its printer; the viewer control.
' Sizes and positions are in inches, as in ActiveReports. Pages are A4 at 100 dots per inch with
' margins of 0.4 inch, landscape when Document.Printer.Landscape is set before Run (the program sets
' it there; this stand-in has no PageSettings).
' Printing: there is no printer here. Document.Print writes each page as a PNG file
' (yyyyMMdd_HHmmss_fff_001.png, _002 …) into the folder named by the app setting "PrintFolder" of
' the program's config file (H0407MH.exe.config, from src/App.config); a relative folder is taken
' from the program's folder, and "Print" there is used when the setting is missing.
Namespace Global.GrapeCity.ActiveReports

    ''' <summary>Base class of the program's reports.</summary>
    Public Class SectionReport
        Inherits System.ComponentModel.Component

        Friend Const DPI As Single = 100
        Private Const C_MARGIN As Single = 0.4F

        Public Property DataSource As Object
        Public ReadOnly Property Document As New Global.GrapeCity.ActiveReports.Document.SectionDocument
        Public ReadOnly Property Sections As New SectionReportModel.SectionCollection
        ''' <summary>The number of the page being laid out (from 1).</summary>
        Public ReadOnly Property PageNumber As Integer

        Private mbmpPage As Bitmap
        Private mg As Graphics
        Private msngY As Single
        Private msngBottom As Single
        Private msngBodyTop As Single
        Private ReadOnly mdicGroupRow As New Dictionary(Of SectionReportModel.Section, DataRow)

        ''' <summary>Lays the rows of DataSource (a DataTable) out into Document.Pages: the page
        ''' header on every page; before a row, the group headers from the outermost one whose
        ''' DataField value (or an outer one's) differs from the previous row's; then the detail.
        ''' A band that does not fit goes to a new page, where (unless the band starts a group) the
        ''' group headers with RepeatStyle OnPage are drawn again with their group's first row.</summary>
        Public Sub Run()
            Document.Pages.Clear()
            _PageNumber = 0
            mdicGroupRow.Clear()
            Dim secPage = Sections.OfType(Of SectionReportModel.PageHeader)().FirstOrDefault()
            Dim lstGroup = Sections.OfType(Of SectionReportModel.GroupHeader)().ToList()
            Dim secDetail = Sections.OfType(Of SectionReportModel.Detail)().FirstOrDefault()
            Dim rows As DataRow() = If(TypeOf DataSource Is DataTable, CType(DataSource, DataTable).Select(), New DataRow() {})
            Dim drwPrev As DataRow = Nothing

            For Each drw As DataRow In rows
                Dim intBreak As Integer = lstGroup.Count
                For i As Integer = 0 To lstGroup.Count - 1
                    If drwPrev Is Nothing OrElse Not Object.Equals(drw(lstGroup(i).DataField), drwPrev(lstGroup(i).DataField)) Then
                        intBreak = i
                        Exit For
                    End If
                Next
                For i As Integer = intBreak To lstGroup.Count - 1
                    Dim sngKeep As Single = If(lstGroup(i).GroupKeepTogether = SectionReportModel.GroupKeepTogether.FirstDetail AndAlso secDetail IsNot Nothing,
                                               lstGroup.Skip(i + 1).Sum(Function(s) s.Height) + secDetail.Height, 0)
                    subBand(lstGroup(i), drw, sngKeep, secPage, lstGroup)
                    mdicGroupRow(lstGroup(i)) = drw
                Next
                If secDetail IsNot Nothing Then subBand(secDetail, drw, 0, secPage, lstGroup)
                drwPrev = drw
            Next
            If mbmpPage Is Nothing Then subNewPage(secPage, lstGroup, False)
            subEndPage()
        End Sub

        ' Draws one band at the current position, starting a new page first when it (plus sngKeep)
        ' does not fit.
        Private Sub subBand(sec As SectionReportModel.Section, drw As DataRow, sngKeep As Single,
                            secPage As SectionReportModel.Section, lstGroup As List(Of SectionReportModel.GroupHeader))
            ' A band taller than a page's body is drawn where the body starts and cut off.
            If mbmpPage Is Nothing OrElse (msngY + sec.Height + sngKeep > msngBottom AndAlso msngY > msngBodyTop) Then
                subEndPage()
                subNewPage(secPage, lstGroup, Not TypeOf sec Is SectionReportModel.GroupHeader)
            End If
            sec.subDraw(mg, msngY, drw)
            msngY += sec.Height
        End Sub

        Private Sub subNewPage(secPage As SectionReportModel.Section, lstGroup As List(Of SectionReportModel.GroupHeader), blnRepeat As Boolean)
            _PageNumber += 1
            Dim sngW As Single = Document.Printer.PageWidth, sngH As Single = Document.Printer.PageHeight
            mbmpPage = New Bitmap(CInt(sngW * DPI), CInt(sngH * DPI))
            mbmpPage.SetResolution(DPI, DPI)
            mg = Graphics.FromImage(mbmpPage)
            mg.Clear(Color.White)
            mg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            mg.TranslateTransform(C_MARGIN * DPI, 0)
            msngY = C_MARGIN
            msngBottom = sngH - C_MARGIN
            If secPage IsNot Nothing Then
                secPage.subDraw(mg, msngY, Nothing)
                msngY += secPage.Height
            End If
            If blnRepeat Then
                For Each sec In lstGroup.Where(Function(s) s.RepeatStyle = SectionReportModel.RepeatStyle.OnPage)
                    sec.subDraw(mg, msngY, mdicGroupRow(sec))
                    msngY += sec.Height
                Next
            End If
            msngBodyTop = msngY
        End Sub

        Private Sub subEndPage()
            If mbmpPage Is Nothing Then Exit Sub
            mg.Dispose()
            Document.Pages.Add(New Global.GrapeCity.ActiveReports.Document.Section.Page(mbmpPage))
            mbmpPage = Nothing
        End Sub
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.SectionReportModel

    Public Enum RepeatStyle
        None
        OnPage
    End Enum

    Public Enum GroupKeepTogether
        None
        FirstDetail
    End Enum

    Public Class SectionCollection
        Inherits ObjectModel.Collection(Of Section)
    End Class

    Public Class ControlCollection
        Inherits ObjectModel.Collection(Of ARControl)
        Public Sub AddRange(ctls() As ARControl)
            For Each ctl In ctls
                Add(ctl)
            Next
        End Sub
    End Class

    ''' <summary>A band of the report: its controls are drawn at their Top below the band's top.</summary>
    Public MustInherit Class Section
        Public Property Name As String = ""
        Public Property Height As Single
        Public ReadOnly Property Controls As New ControlCollection
        ''' <summary>Raised after the text boxes took their row's values, before drawing.</summary>
        Public Event Format As EventHandler

        Friend Sub subDraw(g As Graphics, sngTop As Single, drw As DataRow)
            For Each ctl In Controls.OfType(Of TextBox)()
                If ctl.DataField <> "" AndAlso drw IsNot Nothing AndAlso drw.Table.Columns.Contains(ctl.DataField) Then ctl.subBind(drw(ctl.DataField))
            Next
            RaiseEvent Format(Me, EventArgs.Empty)
            For Each ctl In Controls
                ctl.subDraw(g, sngTop)
            Next
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    ''' <summary>Starts a group where the value of DataField changes (or an outer group starts).</summary>
    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        Public Property RepeatStyle As RepeatStyle
        Public Property GroupKeepTogether As GroupKeepTogether
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Friend MustOverride Sub subDraw(g As Graphics, sngTop As Single)

        Friend Function fncRect(sngTop As Single) As RectangleF
            Dim d As Single = SectionReport.DPI
            Return New RectangleF(Left * d, (sngTop + Top) * d, Width * d, Height * d)
        End Function
    End Class

    ''' <summary>One line of text, cut with an ellipsis when it is too long.</summary>
    Public Class Label
        Inherits ARControl
        Public Property Text As String = ""
        Public Property Font As New Font("ＭＳ ゴシック", 9)
        Public Property Alignment As Global.GrapeCity.ActiveReports.Document.Section.TextAlignment

        Friend Overrides Sub subDraw(g As Graphics, sngTop As Single)
            Using sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Alignment = CType(Alignment, StringAlignment)
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(Text, Font, Brushes.Black, fncRect(sngTop), sf)
            End Using
        End Sub
    End Class

    ''' <summary>A label whose Text is the value of column DataField, formatted by OutputFormat.</summary>
    Public Class TextBox
        Inherits Label
        Public Property DataField As String = ""
        Public Property OutputFormat As String = ""

        Friend Sub subBind(objValue As Object)
            If IsDBNull(objValue) OrElse objValue Is Nothing Then
                Text = ""
            ElseIf OutputFormat <> "" AndAlso TypeOf objValue Is IFormattable Then
                Text = CType(objValue, IFormattable).ToString(OutputFormat, Nothing)
            Else
                Text = objValue.ToString()
            End If
        End Sub
    End Class

    Public Class Line
        Inherits ARControl
        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single

        Friend Overrides Sub subDraw(g As Graphics, sngTop As Single)
            Dim d As Single = SectionReport.DPI
            g.DrawLine(Pens.Black, X1 * d, (sngTop + Y1) * d, X2 * d, (sngTop + Y2) * d)
        End Sub
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.Document

    ''' <summary>The output of a report run, shown by a Viewer.</summary>
    Public Class SectionDocument
        Public ReadOnly Property Printer As New Printer
        Public ReadOnly Property Pages As New Global.GrapeCity.ActiveReports.Document.Section.PagesCollection

        ''' <summary>Prints every page through Printer (no dialogs here); False when there is none.</summary>
        Public Function Print() As Boolean
            If Pages.Count = 0 Then Return False
            Printer.subPrint(Pages)
            Return True
        End Function
    End Class

    ''' <summary>The print settings of a document; prints pages as PNG files (see the file's top).</summary>
    Public Class Printer
        Public Property Landscape As Boolean

        Friend ReadOnly Property PageWidth As Single
            Get
                Return If(Landscape, 11.69F, 8.27F)
            End Get
        End Property

        Friend ReadOnly Property PageHeight As Single
            Get
                Return If(Landscape, 8.27F, 11.69F)
            End Get
        End Property

        ''' <summary>The folder the pages are written to.</summary>
        Private Shared Function fncFolder() As String
            Dim strDir As String = Configuration.ConfigurationManager.AppSettings("PrintFolder")
            If String.IsNullOrEmpty(strDir) Then strDir = "Print"
            Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Printer).Assembly.Location), strDir)
        End Function

        Friend Sub subPrint(pages As IEnumerable(Of Global.GrapeCity.ActiveReports.Document.Section.Page))
            Dim strDir As String = fncFolder()
            IO.Directory.CreateDirectory(strDir)
            Dim strStamp As String = Now.ToString("yyyyMMdd_HHmmss_fff")
            Dim i As Integer = 0
            For Each pg In pages
                i += 1
                pg.Image.Save(IO.Path.Combine(strDir, strStamp & "_" & i.ToString("000") & ".png"), Imaging.ImageFormat.Png)
            Next
        End Sub
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.Document.Section

    ''' <summary>Same order as StringAlignment.</summary>
    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum

    ''' <summary>One laid-out page, kept as an image.</summary>
    Public Class Page
        Public ReadOnly Property Image As Bitmap

        Public Sub New(bmp As Bitmap)
            Image = bmp
        End Sub
    End Class

    Public Class PagesCollection
        Inherits ObjectModel.Collection(Of Page)
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.Viewer.Win

    ''' <summary>A control showing the pages of a report document one at a time, with 前頁 / 次頁
    ''' buttons and "n / m"; the pages are read again whenever the viewer is shown.</summary>
    Public Class Viewer
        Inherits UserControl

        Private mdoc As Global.GrapeCity.ActiveReports.Document.SectionDocument
        Private mintPage As Integer
        Private ReadOnly mbtnPrev As New Button With {.Name = "btnPrevPage", .Text = "◀ 前頁", .Width = 80, .Height = 26}
        Private ReadOnly mbtnNext As New Button With {.Name = "btnNextPage", .Text = "次頁 ▶", .Width = 80, .Height = 26}
        Private ReadOnly mlblPage As New Windows.Forms.Label With {.Name = "lblPage", .AutoSize = False, .Width = 100, .Height = 26,
            .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly mpicPage As New PictureBox With {.Name = "picPage", .SizeMode = PictureBoxSizeMode.AutoSize, .BorderStyle = BorderStyle.FixedSingle}

        Public Sub New()
            Dim pnlBar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34, .Padding = New Padding(4)}
            pnlBar.Controls.AddRange(New Control() {mbtnPrev, mlblPage, mbtnNext})
            Dim pnlPage As New Panel With {.Name = "pnlPage", .Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
            mpicPage.Location = New Point(8, 8)
            pnlPage.Controls.Add(mpicPage)
            Controls.Add(pnlPage)
            Controls.Add(pnlBar)
            AddHandler mbtnPrev.Click, Sub() subShow(mintPage - 1)
            AddHandler mbtnNext.Click, Sub() subShow(mintPage + 1)
        End Sub

        Public Property Document As Global.GrapeCity.ActiveReports.Document.SectionDocument
            Get
                Return mdoc
            End Get
            Set(value As Global.GrapeCity.ActiveReports.Document.SectionDocument)
                mdoc = value
                subShow(0)
            End Set
        End Property

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then subShow(mintPage)
        End Sub

        ' Shows page intPage (0-based, kept within the pages there are).
        Private Sub subShow(intPage As Integer)
            Dim intCount As Integer = If(mdoc Is Nothing, 0, mdoc.Pages.Count)
            mintPage = Math.Max(0, Math.Min(intPage, intCount - 1))
            mpicPage.Image = If(intCount = 0, Nothing, mdoc.Pages(mintPage).Image)
            mlblPage.Text = If(intCount = 0, "0 / 0", (mintPage + 1) & " / " & intCount)
            mbtnPrev.Enabled = mintPage > 0
            mbtnNext.Enabled = mintPage < intCount - 1
        End Sub
    End Class

End Namespace
