''' <summary>
''' 画面定義の設定画面（F17）。項目 2 ～ 10 の名称・レベル・初期化・タブ順・タブ停止・フォーカス・
''' 初期値・ガイド１・ガイド２を編集し、Yes で gudt項目Data へ書き戻す。取消は No で何も変えない。
''' </summary>
Public Class frmH0407MH_設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the rows loaded from gudt項目Data(2) to (10), one row per entry, so grid row r holds
    ''' entry r + 2.
    ''' </summary>
    Friend WithEvents dgvItems As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>
    ''' Captions in this order fix the cell indexes 0 to 8 that btnOK_Click reads back, matching the
    ''' 項目 fields from strName to strMemo2.
    ''' </summary>
    Private ReadOnly mstrHeader() As String = {"名称", "レベル", "初期化", "タブ順", "タブ停止", "フォーカス", "初期値", "ガイド１", "ガイド２"}

    Public Sub New()
        MyBase.New()

        Me.Text = "画面項目の設定"
        Me.ClientSize = New Size(980, 340)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        ' Adding and deleting rows is disabled so the grid always has exactly nine rows, and row
        ' index intI - 2 stays valid in btnOK_Click.
        dgvItems = New DataGridView With {.Name = "dgvItems", .Location = New Point(8, 8), .Size = New Size(964, 280),
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        For Each strHeader In mstrHeader
            dgvItems.Columns.Add(strHeader, strHeader)
        Next
        dgvItems.Columns(0).Width = 110
        For intCol = 1 To 5
            dgvItems.Columns(intCol).Width = 60
        Next
        dgvItems.Columns(7).Width = 300

        ' No DialogResult is set on the OK button, so the dialog stays open until btnOK_Click has
        ' converted every row and sets Yes itself.
        btnOK = New Button With {.Name = "btnOK", .Text = "登録", .Location = New Point(776, 300), .Size = New Size(94, 30)}
        ' Cancel closes the modal dialog with No and leaves gudt項目Data as it was; as CancelButton
        ' it also answers the Esc key.
        btnCancel = New Button With {.Name = "btnCancel", .Text = "取消", .Location = New Point(878, 300), .Size = New Size(94, 30),
            .DialogResult = DialogResult.No}
        Me.CancelButton = btnCancel

        Me.Controls.AddRange(New Control() {dgvItems, btnOK, btnCancel})

        For intI = 2 To 10
            With gudt項目Data(intI)
                dgvItems.Rows.Add(.strName, .intLevel, .intInit, .intIndex, .intTabStop, .intFocus, .strNewSet, .strMemo1, .strMemo2)
            End With
        Next

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' A staging copy with the same bounds as gudt項目Data, so a cast failure part way through
        ' leaves the shared data unchanged.
        Dim udt項目(10) As 項目

        ' Commits a cell still being edited; without this the last typed value would not yet be in
        ' Cell.Value.
        dgvItems.EndEdit()
        Try
            For intI = 2 To 10
                ' Item 2 is row 0, item 10 is row 8.
                Dim cells = dgvItems.Rows(intI - 2).Cells
                With udt項目(intI)
                    ' Appending "" turns a Nothing value into an empty string before Trim.
                    .strName = Trim(CStr(cells(0).Value & ""))
                    ' Text such as "a" makes CInt throw InvalidCastException, which is caught
                    ' below.
                    .intLevel = CInt(cells(1).Value)
                    .intInit = CInt(cells(2).Value)
                    .intIndex = CInt(cells(3).Value)
                    .intTabStop = CInt(cells(4).Value)
                    .intFocus = CInt(cells(5).Value)
                    .strNewSet = Trim(CStr(cells(6).Value & ""))
                    .strMemo1 = Trim(CStr(cells(7).Value & ""))
                    .strMemo2 = Trim(CStr(cells(8).Value & ""))
                End With
            Next
        Catch ex As InvalidCastException
            ' Exit Sub keeps the dialog open with the user's input so it can be corrected.
            MessageBox.Show("数値項目には数字を入力して下さい", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' Copied only after all nine rows have converted, so the shared entries are replaced all
        ' at once.
        For intI = 2 To 10
            gudt項目Data(intI) = udt項目(intI)
        Next

        ' Setting DialogResult closes the modal form and returns Yes to the caller.
        Me.DialogResult = DialogResult.Yes

    End Sub

End Class
