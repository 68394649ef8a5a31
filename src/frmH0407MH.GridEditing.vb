' Supports editing in the mrsMeisai MultiRow detail grid and saves print settings. Each time an
' editing control opens, it gets key and double-click handlers, and numeric cells also get a
' keystroke filter that checks sign, decimal point and integer digit count against the cell's own
' limits. Row helpers change the background colour of a row and turn negative numbers red.
' fncGetDenpCount builds a lookup key on the shared gobjIDOTZ object from the header text boxes
' and returns the result of its check.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0407MH
    Inherits System.Windows.Forms.Form

#Region "コントロール特別処理"

    Private Function fncGetDenpCount(ByVal blnFullKey As Boolean) As Integer
        ' The date is read before the key is filled, so it can be sent as 0 when only a partial
        ' key is wanted.
        Dim intDDate As Integer = fncCheck_CInt(txtDDate.Text)

        With gobjIDOTZ
            .mintKaisya = gintIni会社

            With .mudtKey
                .intKAISYA = gintIni会社
                .intS_DATE = fncCheck_CInt(txtSDate.Text)
                .intTENPO = fncCheck_CInt(txtTenpo.Text)
                ' The combo index is shifted by 11, so the first item (index 0) gives 11.
                .intKUBN = cboKUBUN.SelectedIndex + 11
                ' A False blnFullKey sends 0 instead of the slip date.
                .intDDATE = IIf(blnFullKey = True, intDDate, 0)
                .intDENP = fncCheck_CInt(txtDenp.Text)
            End With

            Return .FncIdotz_Check_SEQ
        End With
    End Function

    '桁数 .     数字をセット
    Private Sub mrsMeisai_EditingControlShowing(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.MultiRow.EditingControlShowingEventArgs) _
    Handles mrsMeisai.EditingControlShowing
        If Not e.Control Is Nothing Then
            ' The grid can reuse an editing control, so each handler is removed before it is
            ' added. Otherwise it would run once more for each time the control was shown.
            RemoveHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown
            AddHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown
            RemoveHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick
            AddHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick

            ' The digit filter depends on NumericUpDownCell limits, so only numeric cells get it.
            If TypeOf mrsMeisai.CurrentCell Is NumericUpDownCell Then
                RemoveHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress
                AddHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress
            End If
        End If
    End Sub

    Private Sub EditingControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim str As String
        Dim i As Integer
        Dim ctl As Control

        Debug.WriteLine(e.KeyChar)
        Dim cc As NumericUpDownCell = mrsMeisai.CurrentCell
        '入力可能な文字をしているする
        Select Case e.KeyChar
            ' Backspace and Enter always pass through.
            Case ControlChars.Back, ControlChars.Cr
                Return
        End Select

        '入力された文字が「-」やったら
        If e.KeyChar = "-"c Then
            '最小値が0以上なら
            If cc.Minimum >= 0 Then
                '入力を無効
                e.Handled = True
            End If
        ElseIf e.KeyChar = "."c Then
            ' A cell with no decimal places refuses the decimal point.
            If cc.DecimalPlaces = 0 Then
                e.Handled = True
            End If
        Else
            ctl = CType(sender, Control)
            'テキストが無い場合は無視
            If ctl.Text Is Nothing Then
                Return
            End If

            str = ctl.Text
            ' The typed character replaces the selection, so the text is counted as it will be
            ' after this keystroke.
            Dim txtEdit As TextBoxBase = ctl.Controls.OfType(Of TextBoxBase)().FirstOrDefault()
            If txtEdit IsNot Nothing Then str = str.Remove(txtEdit.SelectionStart, txtEdit.SelectionLength).Insert(txtEdit.SelectionStart, e.KeyChar)

            '小数点より前の文字を取得
            i = str.IndexOf("."c)
            If i >= 0 Then
                str = str.Substring(0, i)
            End If

            ' Digits are counted without decimals or separators: "1,234.5" counts as 4.
            str = str.Replace(",", "") '三桁区切りを削除

            '整数部の桁数が最大値の桁数を超えたら入力を無効
            If Len(str) > cc.Maximum.ToString.Length Then
                e.Handled = True
            End If
        End If
    End Sub

    '行を着色する
    Private Sub ChangeRowColor(ByVal intMRow As Integer, ByVal color As System.Drawing.Color)
        Dim mcc As GrapeCity.Win.MultiRow.Cell
        For Each mcc In mrsMeisai.Rows(intMRow).Cells

            ' Gradient is turned off so the plain back colour shows.
            mcc.Style.GradientStyle = GradientStyle.None 'グラデーション

            '行を着色する
            mcc.Style.BackColor = color
            ' The disabled back colour is set too, so disabled cells match the rest of the row.
            mcc.Style.DisabledBackColor = color
        Next
    End Sub


    '数字のフォント色の設定
    Private Sub SetForeColor(ByVal intMRow As Integer)
        Dim mCc As GrapeCity.Win.MultiRow.Cell
        For Each mCc In mrsMeisai.Rows(intMRow).Cells
            If TypeOf mCc Is NumericUpDownCell Then
                ' Only numeric cells are checked, and a cell with no value (Nothing) converts to 0
                ' and stays black.
                If CDec(mCc.Value) < 0 Then
                    mCc.Style.ForeColor = Color.Red
                Else
                    mCc.Style.ForeColor = Color.Black
                End If
            End If
        Next
    End Sub
#End Region

#Region "変数定義"

#Region "DB用クラス"
    '帳票出力直前の画面設定条件を保存するための構造体
    Public Structure XmlData
        ''' <summary>
        ''' All settings are stored as strings, whatever type the screen control uses.
        ''' </summary>
        Public Xml名称 As String
        Public XmlTitle As String
        Public XmlMyPrinter As String
        Public Xml区分 As String
        Public Xml伝票印刷 As String

        Public Xml振替種別 As String
        Public Xml店舗 As String
        Public Xml担当者 As String
        Public Xml備考 As String

        Public Xml処理日付 As String

        Public Xml伝票日付 As String
        Public Xml伝票番号 As String

    End Structure

#End Region

#End Region

End Class
