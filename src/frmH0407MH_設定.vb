''' <summary>
''' 画面定義（項目 2 ～ 10）の設定画面。Yes で保存、No で取消。
''' </summary>
Public Class frmH0407MH_設定
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnLoad(e As EventArgs)
        Throw New NotImplementedException("設定画面 frmH0407MH_設定 (settings dialog issue)")
    End Sub

End Class
