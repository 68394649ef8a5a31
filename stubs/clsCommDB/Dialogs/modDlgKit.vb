' Helpers shared by the dialog stand-ins in this folder (the maker's dialogs can't be had); written
' for this project. Friend only: nothing here is part of clsCommDB.dll's public surface.
Namespace Global.clsCommDB

    Friend Module modDlgKit

        ''' <summary>Runs a SELECT with values bound as @p0, @p1 …, opening the connection when needed.</summary>
        Friend Function DlgQuery(cnn As Mono.Data.Sqlite.SqliteConnection, strSQL As String, ParamArray vals() As Object) As DataTable
            Dim dtb As New DataTable
            Dim args = vals.SelectMany(Function(v, i) New Object() {"@p" & i, v}).ToArray()
            Using cmd = DBKit.Cmd(cnn, strSQL, args), da As New Mono.Data.Sqlite.SqliteDataAdapter(cmd)
                da.Fill(dtb)
            End Using
            Return dtb
        End Function

        ''' <summary>Sets the common look of a dialog and adds the bottom OK / キャンセル buttons
        ''' (btnOK, btnCancel) as AcceptButton / CancelButton. Returns the OK button.</summary>
        Friend Function DlgSetup(frm As Form, strTitle As String, w As Integer, h As Integer, strOK As String,
                                 Optional resCancel As DialogResult = DialogResult.Cancel) As Button
            frm.Text = strTitle
            frm.ClientSize = New Size(w, h)
            frm.StartPosition = FormStartPosition.CenterScreen   ' the program shows them without an owner: CenterParent would leave them in a corner
            frm.MaximizeBox = False
            frm.MinimizeBox = False
            frm.ShowInTaskbar = False
            frm.KeyPreview = True
            Dim pnl As New FlowLayoutPanel With {.Name = "pnlButtons", .Dock = DockStyle.Bottom, .Height = 38,
                .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(4)}
            Dim btnCancel As New Button With {.Name = "btnCancel", .Text = "キャンセル", .Width = 90, .Height = 26, .DialogResult = resCancel}
            Dim btnOK As New Button With {.Name = "btnOK", .Text = strOK, .Width = 90, .Height = 26}
            pnl.Controls.Add(btnCancel)
            pnl.Controls.Add(btnOK)
            frm.Controls.Add(pnl)
            frm.AcceptButton = btnOK
            frm.CancelButton = btnCancel
            Return btnOK
        End Function

        ''' <summary>A read-only, single-row-select list that fills the space left.</summary>
        Friend Function DlgGrid(frm As Form) As DataGridView
            Dim dgv As New DataGridView With {.Name = "dgvList", .Dock = DockStyle.Fill, .ReadOnly = True,
                .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
                .RowHeadersVisible = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .StandardTab = True}
            frm.Controls.Add(dgv)
            dgv.BringToFront()      ' docked last, so it fills what the other docked panels leave
            Return dgv
        End Function

        ''' <summary>The row to hand back: the one selected row, else the current row.</summary>
        Friend Function DlgRow(dgv As DataGridView) As DataGridViewRow
            If dgv.SelectedRows.Count = 1 Then Return dgv.SelectedRows(0)
            Return dgv.CurrentRow
        End Function

        ''' <summary>Enter (except on a button) clicks AcceptButton and Escape clicks CancelButton
        ''' even where the focused control (grid, calendar) would take the key itself.</summary>
        Friend Function DlgKey(frm As Form, keyData As Keys) As Boolean
            If keyData = Keys.Enter AndAlso Not TypeOf frm.ActiveControl Is Button AndAlso frm.AcceptButton IsNot Nothing Then
                frm.AcceptButton.PerformClick()
                Return True
            ElseIf keyData = Keys.Escape AndAlso frm.CancelButton IsNot Nothing Then
                frm.CancelButton.PerformClick()
                Return True
            End If
            Return False
        End Function

        ''' <summary>NM of the row whose CD (or MAIN/SUB when intMain >= 0) matches; "" when none.</summary>
        Friend Function DlgName(dtb As DataTable, lngCD As Long, Optional intMain As Integer = -1) As String
            If dtb Is Nothing Then Return ""
            For Each drw As DataRow In dtb.Rows
                If intMain < 0 Then
                    If CLng(drw("CD")) = lngCD Then Return drw("NM").ToString.TrimEnd
                ElseIf CLng(drw("MAIN")) = intMain AndAlso CLng(drw("SUB")) = lngCD Then
                    Return drw("NM").ToString.TrimEnd
                End If
            Next
            Return ""
        End Function

    End Module

End Namespace
