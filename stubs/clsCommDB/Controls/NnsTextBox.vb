' Stand-in for the maker's input text box control (NnsTextBox.NnsTextBox), written for this
' project from what frmH0407MH sets and calls: numeric / date / string input, a range or date
' check when the box is left, Enter to the next field and a Shift_JIS byte limit.
' NnsCharMode, NnsDefault and NnsOnlyChar are kept as set; nothing here acts on them.
Namespace Global.NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public Enum USE_MODE
            NUMERIC
            [DATE]
            [STRING]
        End Enum

        Public Enum CHAR_MODE
            NONE
        End Enum

        ' False suspends the leave-time checks of every box (the form sets it while the pointer
        ' is on a key that must work with a wrong value in the field).
        Public Shared NnsExitCheckSh As Boolean = True

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.NONE
        Public Property NnsDecimal As Integer = 0
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean = False      ' True while the text failed its check
        Public Property NnsExitCheck As Boolean = True
        Public Property NnsFormat As String = ""            ' applied to an accepted value on leave
        Public Property NnsMaxByte As Integer = 32767       ' STRING: Shift_JIS bytes
        Public Property NnsMaxValue As Decimal = 99999999D
        Public Property NnsMinValue As Decimal = 0D
        Public Property NnsMode As USE_MODE = USE_MODE.STRING
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean = True
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean = True
        Public Property Nnsﾏｲﾅｽ As Boolean = False

        Private Shared mencSJIS As System.Text.Encoding
        Private Shared mblnNoSJIS As Boolean
        Private mblnSelPending As Boolean

        Private Shared Function fncByteCount(ByVal str As String) As Integer
            If mencSJIS Is Nothing AndAlso Not mblnNoSJIS Then
                Try
                    mencSJIS = System.Text.Encoding.GetEncoding("Shift_JIS")
                Catch
                    mblnNoSJIS = True
                End Try
            End If
            If mencSJIS IsNot Nothing Then Return mencSJIS.GetByteCount(str)
            Return str.Sum(Function(c) If(AscW(c) < 128, 1, 2))
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None AndAlso NnsNextFocus AndAlso Not e.Handled Then
                e.Handled = True
                e.SuppressKeyPress = True       ' no beep
                Dim ctl As Control = If(FindForm(), Parent)
                If ctl IsNot Nothing AndAlso Focused Then ctl.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            Dim c As Char = e.KeyChar
            Select Case NnsMode
                Case USE_MODE.NUMERIC
                    e.Handled = Not ((c >= "0"c AndAlso c <= "9"c) OrElse (c = "-"c AndAlso Nnsﾏｲﾅｽ) OrElse (c = "."c AndAlso NnsDecimal > 0))
                Case USE_MODE.DATE
                    e.Handled = Not ((c >= "0"c AndAlso c <= "9"c) OrElse c = "/"c)
                Case Else
                    Dim strNew As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, c)
                    e.Handled = fncByteCount(strNew) > NnsMaxByte
            End Select
        End Sub

        ' Pasted or set text in a STRING box is cut to NnsMaxByte.
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If NnsMode = USE_MODE.STRING AndAlso fncByteCount(Text) > NnsMaxByte Then
                Dim str As String = Text
                Do While str.Length > 0 AndAlso fncByteCount(str) > NnsMaxByte
                    str = str.Substring(0, str.Length - 1)
                Loop
                Text = str
                SelectionStart = str.Length
                Return
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then
                SelectAll()
                mblnSelPending = True
            End If
        End Sub

        ' A click that gave the box the focus keeps the whole text selected.
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mblnSelPending AndAlso SelectionLength = 0 Then SelectAll()
            mblnSelPending = False
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            mblnSelPending = False
            MyBase.OnLeave(e)
        End Sub

        ' Leave-time check: an empty box passes; NUMERIC must lie in NnsMinValue..NnsMaxValue,
        ' DATE must be a real yyyyMMdd date (slashes ignored). An accepted value gets NnsFormat.
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            If NnsExitCheck AndAlso NnsExitCheckSh AndAlso Text <> "" AndAlso NnsMode <> USE_MODE.STRING Then
                Dim decValue As Decimal
                Dim blnOK As Boolean
                If NnsMode = USE_MODE.DATE Then
                    Dim strDate As String = Text.Replace("/", "")
                    Dim dtm As Date
                    blnOK = strDate.Length = 8 AndAlso Date.TryParseExact(strDate, "yyyyMMdd",
                        System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dtm)
                    If blnOK Then decValue = CDec(strDate)
                Else
                    blnOK = Decimal.TryParse(Text.Replace(",", ""), System.Globalization.NumberStyles.Number,
                        System.Globalization.CultureInfo.InvariantCulture, decValue)
                End If
                blnOK = blnOK AndAlso decValue >= NnsMinValue AndAlso decValue <= NnsMaxValue
                NnsErrValue = Not blnOK
                If blnOK Then
                    If NnsFormat <> "" Then Text = Format(decValue, NnsFormat)
                Else
                    MessageBox.Show(NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    SelectAll()
                End If
            Else
                NnsErrValue = False
            End If
            MyBase.OnValidating(e)
        End Sub

    End Class

End Namespace
