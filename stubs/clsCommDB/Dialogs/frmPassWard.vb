' Stand-in for the maker's slip-change password dialog frmPassWard.frmPassW, written for this project.
' Closes with DialogResult.Yes only when the number typed equals the configured slip-change password
' (clsCommDB settings, Xml伝票変更Pass); a wrong number or cancel closes with No.
Namespace Global.frmPassWard

    Public Class frmPassW
        Inherits Form

        Private txtPass As TextBox

        Public Sub New()
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "パスワード入力", 300, 100, "OK", DialogResult.No)
            FormBorderStyle = FormBorderStyle.FixedDialog
            Controls.Add(New Label With {.Name = "lblPass", .Text = "伝票変更パスワードを入力してください", .Location = New Point(12, 12), .AutoSize = True})
            txtPass = New TextBox With {.Name = "txtPass", .Location = New Point(12, 34), .Width = 150, .PasswordChar = "*"c, .MaxLength = 9}
            Controls.Add(txtPass)
            AddHandler txtPass.KeyPress, Sub(s, e) e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
            AddHandler btnOK.Click, AddressOf subCheck
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then txtPass.Text = "" : ActiveControl = txtPass
        End Sub

        Private Sub subCheck(sender As Object, e As EventArgs)
            Dim strPass As String = "0"
            Try
                strPass = New clsCommDB.mclsCommDB().Xml初期設定.Xml伝票変更Pass
            Catch ex As Exception
                MessageBox.Show("設定ファイルを読めません。" & ex.Message, "パスワード入力", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = DialogResult.No
                Exit Sub
            End Try
            If txtPass.Text.Trim <> "" AndAlso Val(txtPass.Text) = Val(strPass) Then
                DialogResult = DialogResult.Yes
            Else
                MessageBox.Show("パスワードが違います", "パスワード入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.No
            End If
        End Sub

        ''' <summary>Closing by the window's close box counts as cancel, too.</summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If DialogResult <> DialogResult.Yes Then DialogResult = DialogResult.No
            MyBase.OnFormClosing(e)
        End Sub

    End Class

End Namespace
