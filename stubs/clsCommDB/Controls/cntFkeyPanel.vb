' Stand-in for the maker's function-key panel control (cntFkeyPanel), written for this project
' from what frmH0407MH calls: a message line, a progress bar and twelve key buttons F1..F12.
' Keys 1..12 show on the buttons normally; keys 13..24 show on them in shifted display.
Namespace Global.cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean     ' key usable
        Public mcntFPstrL_NAME(24) As String      ' key label, e.g. "F1"
        Public mcntFPstrB_NAME(24) As String      ' key caption, e.g. "終了"
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar(1) As Integer        ' 0 = maximum (0 hides the bar), 1 = value

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private ReadOnly mlblMsg As New Label()
        Private ReadOnly mpbrBar As New ProgressBar()
        Private ReadOnly mbtnKey(11) As FkeyButton
        Private mblnShift As Boolean

        ' A key button that does not take the focus when clicked, so the form's field is not
        ' left (and not validated) by a click; cntsubFP_Focus can still focus it.
        Private Class FkeyButton
            Inherits Button
            Protected Overrides Sub WndProc(ByRef m As Message)
                If m.Msg = &H201 OrElse m.Msg = &H203 Then    ' WM_LBUTTONDOWN / WM_LBUTTONDBLCLK
                    SetStyle(ControlStyles.Selectable, False)
                    Try
                        MyBase.WndProc(m)
                    Finally
                        SetStyle(ControlStyles.Selectable, True)
                    End Try
                Else
                    MyBase.WndProc(m)
                End If
            End Sub
        End Class

        Public Sub New()
            Me.Size = New Size(1012, 100)
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.BackColor = Color.White
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mpbrBar.Visible = False
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)
            For i As Integer = 0 To 11
                Dim btn As New FkeyButton()
                btn.Name = "btnF" & (i + 1)
                btn.TabStop = False
                btn.UseVisualStyleBackColor = False
                btn.Tag = i + 1
                AddHandler btn.Click, Sub(s, e) cntFkey_Down_Chk(CInt(CType(s, Control).Tag))
                AddHandler btn.MouseEnter, Sub(s, e) RaiseEvent cntFkey_Mouse(True, fncKey(CInt(CType(s, Control).Tag)))
                AddHandler btn.MouseLeave, Sub(s, e) RaiseEvent cntFkey_Mouse(False, fncKey(CInt(CType(s, Control).Tag)))
                mbtnKey(i) = btn
                Controls.Add(btn)
            Next
            mcntFP_Init()
            subLayout()
        End Sub

        ' The key number shown on button n (1..12).
        Private Function fncKey(ByVal n As Integer) As Integer
            Return If(mblnShift AndAlso n <= 12, n + 12, n)
        End Function

        ' Laid out after the form's scaling too, so the children are not scaled twice.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mbtnKey(11) IsNot Nothing Then subLayout()
        End Sub

        ' Message line and bar on top, the buttons below in groups of four.
        Private Sub subLayout()
            Dim intBarW As Integer = 240
            mlblMsg.SetBounds(4, 4, Math.Max(10, Width - intBarW - 14), 26)
            mpbrBar.SetBounds(Width - intBarW - 4, 6, intBarW, 22)
            Dim intGap As Integer = 12, intSp As Integer = 2
            Dim intW As Integer = Math.Max(10, (Width - 8 - 2 * intGap - 11 * intSp) \ 12)
            Dim intX As Integer = 4
            For i As Integer = 0 To 11
                If i = 4 OrElse i = 8 Then intX += intGap
                mbtnKey(i).SetBounds(intX, 36, intW, Math.Max(10, Height - 40))
                intX += intW + intSp
            Next
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = If(i = 0, "", "F" & ((i - 1) Mod 12 + 1))
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
        End Sub

        ' 1 keys 1..12, 2 keys 13..24 (shifted), 5 the message line, 6 the progress bar.
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mblnShift = (intMode = 2)
                    For i As Integer = 1 To 12
                        Dim k As Integer = fncKey(i)
                        With mbtnKey(i - 1)
                            .Text = mcntFPstrL_NAME(k) & vbCrLf & mcntFPstrB_NAME(k)
                            .BackColor = mcntFPcolBColor(k)
                            .ForeColor = mcntFPcolFColor(k)
                            .Enabled = mcntFPintF_FUNC(k)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    If mcntFPintPbar(0) <= 0 Then
                        mpbrBar.Value = 0
                        mpbrBar.Visible = False
                    Else
                        mpbrBar.Maximum = mcntFPintPbar(0)
                        mpbrBar.Value = Math.Max(0, Math.Min(mcntFPintPbar(0), mcntFPintPbar(1)))
                        mpbrBar.Visible = True
                    End If
                    mpbrBar.Refresh()
            End Select
        End Sub

        ' Key n pressed (1..24): the shifted key while shifted, raised only when usable.
        Public Sub cntFkey_Down_Chk(ByVal n As Integer)
            Dim k As Integer = fncKey(n)
            If k >= 1 AndAlso k <= 24 AndAlso mcntFPintF_FUNC(k) Then RaiseEvent cntFkey_Down(k)
        End Sub

        Public Sub cntsubFP_Focus(ByVal n As Integer)
            If n > 12 Then n -= 12
            If n >= 1 AndAlso n <= 12 Then mbtnKey(n - 1).Focus()
        End Sub

    End Class

End Namespace
