' Stand-in for the maker's staff password dialog frmTantoPass.mFrmTantoPass, written for this project.
' mintPassWord holds the number typed (0 when cancelled). The form is reused: cleared on every show.
Namespace Global.frmTantoPass

    Public Class mFrmTantoPass
        Inherits Form

        Public mintPassWord As Integer

        Private txtPass As TextBox

        Public Sub New()
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "担当者パスワード", 300, 100, "OK")
            FormBorderStyle = FormBorderStyle.FixedDialog
            Controls.Add(New Label With {.Name = "lblPass", .Text = "担当者のパスワードを入力してください", .Location = New Point(12, 12), .AutoSize = True})
            txtPass = New TextBox With {.Name = "txtPass", .Location = New Point(12, 34), .Width = 150, .PasswordChar = "*"c, .MaxLength = 9}
            Controls.Add(txtPass)
            AddHandler txtPass.KeyPress, Sub(s, e) e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
            AddHandler btnOK.Click, Sub(s, e)
                                        mintPassWord = CInt(Val(txtPass.Text))
                                        DialogResult = DialogResult.OK
                                    End Sub
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then mintPassWord = 0 : txtPass.Text = "" : ActiveControl = txtPass
        End Sub

    End Class

End Namespace
