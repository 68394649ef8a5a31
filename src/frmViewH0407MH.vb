''' <summary>
''' 帳票のプレビュー画面。印刷で Yes、閉じるで No。
''' </summary>
Public Class frmViewH0407MH
    Inherits System.Windows.Forms.Form

    Friend WithEvents Viewer1 As GrapeCity.ActiveReports.Viewer.Win.Viewer

    Public Sub New()
        MyBase.New()
        Viewer1 = New GrapeCity.ActiveReports.Viewer.Win.Viewer
        Viewer1.Dock = DockStyle.Fill
        Controls.Add(Viewer1)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        Throw New NotImplementedException("印刷プレビュー frmViewH0407MH (printing issue)")
    End Sub

End Class
