' Stand-in for the maker's calendar dialog FrmMCalendar.mFrmMCalendar, written for this project.
' The caller sets mclMCalender1.SelectionEnd (and Location) before ShowDialog; the calendar opens
' at that date and Enter, a double-click on a day or OK hands back the selected date.
Namespace Global.FrmMCalendar

    Public Class mFrmMCalendar
        Inherits Form

        ''' <summary>First day of the week: 0 Sunday … 6 Saturday.</summary>
        Public Ini週開始曜日 As Integer
        Public mclMCalender1 As MonthCalendar
        Public mblnOutFlag As Boolean
        Public mdtmOutDate As Date

        Public Sub New()
            mclMCalender1 = New MonthCalendar With {.Name = "mclMCalender1", .MaxSelectionCount = 1, .Location = New Point(4, 4)}
            Controls.Add(mclMCalender1)
            ' Mono draws no day numbers when a text line is taller than Font.Height (it is, for some
            ' fonts and sizes): enlarge the calendar's font a little until a line fits.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                    Dim fnt As Font = mclMCalender1.Font
                    Do While g.MeasureString("30", fnt).Height > fnt.Height AndAlso fnt.Size < 20
                        fnt = New Font(fnt.FontFamily, fnt.Size + 0.25F)
                    Loop
                    mclMCalender1.Font = fnt
                End Using
            End If
            Dim btnOK As Button = clsCommDB.modDlgKit.DlgSetup(Me, "年月日の選択", 240, 220, "OK")
            StartPosition = FormStartPosition.Manual        ' the caller places it under its text box
            FormBorderStyle = FormBorderStyle.FixedDialog
            AddHandler btnOK.Click, AddressOf subChoose
            AddHandler mclMCalender1.MouseDown,
                Sub(s, e) If e.Clicks >= 2 AndAlso mclMCalender1.HitTest(e.Location).HitArea = MonthCalendar.HitArea.Date Then subChoose(s, e)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            mblnOutFlag = False
            mclMCalender1.FirstDayOfWeek = CType(((Ini週開始曜日 Mod 7) + 13) Mod 7, Day)   ' Day: Monday = 0 … Sunday = 6
            mclMCalender1.SetDate(mclMCalender1.SelectionEnd.Date)                 ' start = end, and in view
            ClientSize = New Size(Math.Max(240, mclMCalender1.Width + 8), mclMCalender1.Height + 8 + 38)
            ActiveControl = mclMCalender1
        End Sub

        Private Sub subChoose(sender As Object, e As EventArgs)
            mdtmOutDate = mclMCalender1.SelectionStart.Date
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Return clsCommDB.modDlgKit.DlgKey(Me, keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
