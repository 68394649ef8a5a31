''' <summary>
''' 帳票のプレビュー画面。印刷で Yes、閉じるで No。
''' </summary>
Public Class frmViewH0407MH
    Inherits System.Windows.Forms.Form

    Friend WithEvents Viewer1 As GrapeCity.ActiveReports.Viewer.Win.Viewer
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        ' With RightToLeft flow the first added button, btnClose, sits at the right edge and
        ' btnPrint to its left.
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .Padding = New Padding(4),
            .FlowDirection = FlowDirection.RightToLeft}
        btnClose = New Button With {.Name = "btnClose", .Text = "閉じる", .Width = 100, .Height = 28}
        btnPrint = New Button With {.Name = "btnPrint", .Text = "印刷", .Width = 100, .Height = 28}
        pnlButtons.Controls.Add(btnClose)
        pnlButtons.Controls.Add(btnPrint)

        Viewer1 = New GrapeCity.ActiveReports.Viewer.Win.Viewer
        Viewer1.Name = "Viewer1"
        Viewer1.Dock = DockStyle.Fill
        ' The panel is added after the viewer, so it is docked first and takes the bottom strip;
        ' the viewer then fills what is left.
        Controls.Add(Viewer1)
        Controls.Add(pnlButtons)

        Text = "振替伝票一覧 プレビュー"
        Font = New Font("ＭＳ ゴシック", 9.75!)
        ClientSize = New Size(1220, 930)
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
    End Sub

    '印刷して Yes で閉じる
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' The form closes with Yes only when Print returns True; otherwise it stays open.
        If Viewer1.Document.Print() Then
            Me.DialogResult = DialogResult.Yes
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closes without printing; the caller sees No.
        Me.DialogResult = DialogResult.No
    End Sub

End Class
