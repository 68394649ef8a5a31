' Stand-in for GrapeCity MultiRow (GrapeCity.Win.MultiRow), written for this project.
' This file: the grid control GcMultiRow and its editing controls. A plain owner-drawn grid:
' the header sections are painted on the control, the rows on a child panel that also hosts the
' editing control of the current cell, with a vertical scroll bar at the right.
'
' How it behaves (only what H0407MH relies on):
' - Rows are clones of Template.Row; Item(row, name) gives a row's cell by name.
' - One current cell. While the grid has the focus the current NumericUpDownCell/TextBoxCell is
'   edited in an editing control placed over it (EditingControlShowing each time it is shown).
' - Leaving a cell raises CellValidating (FormattedValue = the edited value). Cancel keeps the
'   cell; otherwise the edited value is written to the cell, then CellLeave and CellEnter follow.
'   Focus leaving the grid validates the same way (Cancel keeps the focus in the grid).
' - Keys: the ShortcutKeyManager's keys, Tab = next cell, Up/Down = row above/below, Space on a
'   check box cell = CellContentClick. Clicking a check box cell raises CellContentClick too; the
'   value only changes where the caller sets it.
Namespace Global.GrapeCity.Win.MultiRow

    Public Class GcMultiRow
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event CellEnter As EventHandler(Of CellEventArgs)
        Public Event CellLeave As EventHandler(Of CellEventArgs)
        Public Event CellContentClick As EventHandler(Of CellEventArgs)
        Public Event CellValidating As EventHandler(Of CellValidatingEventArgs)
        Public Event EditingControlShowing As EventHandler(Of EditingControlShowingEventArgs)

        Private mTemplate As Template
        Private ReadOnly mRows As New List(Of Row)
        Private mCurRow As Integer = -1
        Private mCurCol As Integer = -1
        Private mTop As Integer                 ' first row shown
        Private mReadOnly As Boolean
        Private mScrollBars As ScrollBars = ScrollBars.Both
        Private mActive As Boolean              ' the focus is inside the grid
        Private mEditor As Control              ' the editing control shown, or Nothing
        Private mEditorCell As Cell             ' the cell it was loaded from
        Private mValidating As Boolean          ' inside CellValidating: value writes leave the editor alone
        Private mSwitching As Boolean           ' focus parked on the grid while editors change
        Private mInScroll As Boolean
        Private ReadOnly mNumEditor As New NumericUpDownEditingControl
        Private ReadOnly mTextEditor As New TextBoxEditingControl
        Private ReadOnly mBody As New BodyPanel
        Private ReadOnly mScroll As New VScrollBar

        Public Property AllowUserToAddRows As Boolean
        Public Property AllowUserToDeleteRows As Boolean
        Public Property AllowUserToResize As Boolean
        Public Property EditMode As EditMode
        Public ReadOnly Property ShortcutKeyManager As New ShortcutKeyManager
        Public ReadOnly Property AlternatingRowsDefaultCellStyle As New CellStyle
        Public ReadOnly Property Rows As System.Collections.ObjectModel.ReadOnlyCollection(Of Row)

        Public Sub New()
            Rows = mRows.AsReadOnly()
            DoubleBuffered = True
            BackColor = SystemColors.AppWorkspace
            mScroll.TabStop = False
            For Each ed As Control In {mNumEditor, mTextEditor}
                ed.Visible = False
                mBody.Controls.Add(ed)
            Next
            Controls.Add(mBody)
            Controls.Add(mScroll)
            AddHandler mBody.Paint, AddressOf PaintBody
            AddHandler mBody.MouseDown, AddressOf BodyMouseDown
            AddHandler mBody.MouseWheel, Sub(s, e) ScrollTo(mTop - Math.Sign(e.Delta))
            AddHandler mScroll.ValueChanged, Sub(s, e) ScrollTo(mScroll.Value)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            PerformLayout()
        End Sub

#Region "Public surface"

        ''' <summary>Setting a template rebuilds the rows (same count, the template's default values).</summary>
        Public Property Template As Template
            Get
                Return mTemplate
            End Get
            Set(value As Template)
                DropCurrent()
                mTemplate = value
                Dim n = mRows.Count
                mRows.Clear()
                RowCount = n
                PerformLayout()
                Invalidate(True)
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return mRows.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value < mRows.Count Then
                    If mCurRow >= value Then DropCurrent()
                    mRows.RemoveRange(value, mRows.Count - value)
                End If
                Do While mRows.Count < value
                    mRows.Add(NewRow(mRows.Count))
                Loop
                ScrollTo(mTop)
            End Set
        End Property

        Default Public ReadOnly Property Item(rowIndex As Integer, cellName As String) As Cell
            Get
                Dim c = mRows(rowIndex).Cells.Find(Function(x) x.Name = cellName)
                If c Is Nothing Then Throw New ArgumentException("No cell named " & cellName, NameOf(cellName))
                Return c
            End Get
        End Property

        Public ReadOnly Property CurrentRow As Row
            Get
                Return If(mCurRow < 0, Nothing, mRows(mCurRow))
            End Get
        End Property

        Public ReadOnly Property CurrentCell As Cell
            Get
                Return If(mCurRow < 0, Nothing, mRows(mCurRow).Cells(mCurCol))
            End Get
        End Property

        ''' <summary>The editing control shown over the current cell, Nothing when none.</summary>
        Public ReadOnly Property EditingControl As Control
            Get
                Return mEditor
            End Get
        End Property

        ''' <summary>A read-only grid shows no editing control; moving between cells still works.</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return mReadOnly
            End Get
            Set(value As Boolean)
                mReadOnly = value
                If mActive Then ShowEditor()
                mBody.Invalidate()
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return mScrollBars
            End Get
            Set(value As ScrollBars)
                mScrollBars = value
                PerformLayout()
            End Set
        End Property

        ''' <summary>There is no range selection: only repaints.</summary>
        Public Sub ClearSelection()
            mBody.Invalidate()
        End Sub

#End Region

#Region "Rows and layout"

        Friend ReadOnly Property CurrentRowIndex As Integer
            Get
                Return mCurRow
            End Get
        End Property

        Private ReadOnly Property RowHeight As Integer
            Get
                Return If(mTemplate Is Nothing OrElse mTemplate.Row.Height <= 0, 21, mTemplate.Row.Height)
            End Get
        End Property

        Private ReadOnly Property VisibleRows As Integer
            Get
                Return Math.Max(1, mBody.ClientSize.Height \ RowHeight)
            End Get
        End Property

        Private Function NewRow(index As Integer) As Row
            Dim r As New Row With {.Index = index}
            If mTemplate IsNot Nothing Then
                r.Height = mTemplate.Row.Height
                r.Width = mTemplate.Row.Width
                For Each c In mTemplate.Row.Cells
                    Dim k = c.Clone()
                    k.Grid = Me
                    r.Cells.Add(k)
                Next
            End If
            Return r
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim header = If(mTemplate Is Nothing, 0, mTemplate.ColumnHeaders.Sum(Function(s) s.Height))
            Dim sw = If(mScrollBars = ScrollBars.Vertical OrElse mScrollBars = ScrollBars.Both, SystemInformation.VerticalScrollBarWidth, 0)
            Dim h = Math.Max(0, ClientSize.Height - header)
            mScroll.Visible = sw > 0
            mScroll.SetBounds(ClientSize.Width - sw, header, sw, h)
            mBody.SetBounds(0, header, Math.Max(0, ClientSize.Width - sw), h)
            ScrollTo(mTop)
        End Sub

        ''' <summary>Shows rows from top on (kept in range) and brings the scroll bar in line.</summary>
        Private Sub ScrollTo(top As Integer)
            If mInScroll Then Return
            mInScroll = True
            Try
                Dim vis = VisibleRows
                mTop = Math.Max(0, Math.Min(top, mRows.Count - vis))
                mScroll.Value = 0
                mScroll.Maximum = Math.Max(0, mRows.Count - 1)
                mScroll.LargeChange = vis
                mScroll.Value = mTop
                mScroll.Enabled = mRows.Count > vis
            Finally
                mInScroll = False
            End Try
            PlaceEditor()
            mBody.Invalidate()
        End Sub

        Private Sub EnsureVisible(row As Integer)
            If row < mTop Then
                ScrollTo(row)
            ElseIf row >= mTop + VisibleRows Then
                ScrollTo(row - VisibleRows + 1)
            End If
        End Sub

        Friend Sub InvalidateBody()
            mBody.Invalidate()
        End Sub

        ''' <summary>A cell's value was set: repaint, and show it in the editor unless it is being validated.</summary>
        Friend Sub OnCellValueChanged(c As Cell)
            If Not mValidating AndAlso mEditor IsNot Nothing AndAlso c Is CurrentCell Then LoadEditor()
            mBody.Invalidate()
        End Sub

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If mTemplate Is Nothing Then Return
            Dim y = 0
            For Each s In mTemplate.ColumnHeaders
                For Each c In s.Cells
                    PaintCell(e.Graphics, c, New Rectangle(c.Location.X, y + c.Location.Y, c.Size.Width, c.Size.Height), -1, False)
                Next
                y += s.Height
            Next
        End Sub

        Private Sub PaintBody(sender As Object, e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Dim rh = RowHeight
            For r = mTop To mRows.Count - 1
                Dim y = (r - mTop) * rh
                If y > mBody.Height Then Exit For
                Dim cells = mRows(r).Cells
                For i = 0 To cells.Count - 1
                    Dim c = cells(i)
                    Dim rc As New Rectangle(c.Location.X, y + c.Location.Y, c.Size.Width, c.Size.Height)
                    PaintCell(e.Graphics, c, rc, r, r = mCurRow AndAlso i = mCurCol)
                Next
                e.Graphics.DrawLine(Pens.Gray, 0, y + rh - 1, mRows(r).Width - 1, y + rh - 1)
            Next
        End Sub

        Private Sub PaintCell(g As Graphics, c As Cell, rc As Rectangle, row As Integer, current As Boolean)
            Dim st = c.mStyle
            Dim back = If(st.BackColor.IsEmpty, SystemColors.Window, st.BackColor)
            Dim fore = If(st.ForeColor.IsEmpty, ForeColor, st.ForeColor)
            Dim alt = AlternatingRowsDefaultCellStyle
            If row Mod 2 = 1 AndAlso Not st.GradientStyleSet AndAlso Not TypeOf c Is RowHeaderCell AndAlso
               alt.GradientStyle <> GradientStyle.None AndAlso alt.GradientColors IsNot Nothing AndAlso alt.GradientColors.Length > 0 Then
                Using b As New Drawing2D.LinearGradientBrush(rc, alt.GradientColors(0), alt.GradientColors(alt.GradientColors.Length - 1), Drawing2D.LinearGradientMode.Vertical)
                    g.FillRectangle(b, rc)
                End Using
            Else
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, rc)
                End Using
            End If
            If TypeOf c Is CheckBoxCell Then
                Dim box As New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13)
                ControlPaint.DrawCheckBox(g, box, If(DirectCast(c, CheckBoxCell).Checked, ButtonState.Checked, ButtonState.Normal) Or
                                                   If(mReadOnly, ButtonState.Inactive, ButtonState.Normal))
            Else
                Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
                Select Case st.TextAlign
                    Case MultiRowContentAlignment.MiddleRight : flags = flags Or TextFormatFlags.Right
                    Case MultiRowContentAlignment.MiddleCenter : flags = flags Or TextFormatFlags.HorizontalCenter
                End Select
                If TypeOf c Is ColumnHeaderCell AndAlso st.WordWrap = MultiRowTriState.True Then flags = flags And Not TextFormatFlags.SingleLine Or TextFormatFlags.WordBreak
                TextRenderer.DrawText(g, c.DisplayText(row), If(st.Font, Font), Rectangle.Inflate(rc, -2, 0), fore, flags)
            End If
            g.DrawRectangle(Pens.LightGray, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
            If current Then
                Using p As New Pen(SystemColors.Highlight, 2)
                    g.DrawRectangle(p, rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
                End Using
            End If
        End Sub

#End Region

#Region "Current cell, editing and validation"

        ''' <summary>Forgets the current cell without any event (rows removed, template replaced).</summary>
        Private Sub DropCurrent()
            HideEditor()
            mCurRow = -1
            mCurCol = -1
        End Sub

        ''' <summary>Validates and leaves the current cell, then enters the given one. False when it stayed.</summary>
        Friend Function MoveTo(row As Integer, col As Integer) As Boolean
            If row < 0 OrElse row >= mRows.Count OrElse col < 0 Then Return False
            If mCurRow >= 0 Then
                If row = mCurRow AndAlso col = mCurCol Then Return True
                If Not ValidateCurrent() Then Return False
                If mCurRow >= 0 Then RaiseEvent CellLeave(Me, New CellEventArgs(mCurRow, CurrentCell.Name))
                If row >= mRows.Count Then Return False
            End If
            mCurRow = row
            mCurCol = col
            EnsureVisible(row)
            ShowEditor()
            mBody.Invalidate()
            RaiseEvent CellEnter(Me, New CellEventArgs(row, CurrentCell.Name))
            Return True
        End Function

        ''' <summary>Raises CellValidating for the current cell and commits the edited value. False when cancelled.</summary>
        Private Function ValidateCurrent() As Boolean
            Dim c = CurrentCell
            If c Is Nothing Then Return True
            Dim v As Object = c.Value
            If mEditor Is mNumEditor Then v = mNumEditor.EditedValue()
            If mEditor Is mTextEditor Then v = mTextEditor.Text
            Dim e As New CellValidatingEventArgs(mCurRow, c.Name, v)
            mValidating = True
            Try
                RaiseEvent CellValidating(Me, e)
            Finally
                mValidating = False
            End Try
            If e.Cancel Then
                If mEditor IsNot Nothing Then mEditor.Focus()
                Return False
            End If
            If mEditor IsNot Nothing Then c.Value = v
            Return True
        End Function

        ''' <summary>Shows the editing control the current cell needs (while the grid has the focus).</summary>
        Private Sub ShowEditor()
            Dim c = CurrentCell
            Dim ed As Control = Nothing
            If Active AndAlso c IsNot Nothing AndAlso Not mReadOnly AndAlso Not c.ReadOnly Then
                If TypeOf c Is NumericUpDownCell Then ed = mNumEditor
                If TypeOf c Is TextBoxCell Then ed = mTextEditor
            End If
            If ed IsNot mEditor Then HideEditor()
            If ed Is Nothing Then Return
            If ed Is mEditor AndAlso c Is mEditorCell AndAlso ed.Visible Then
                If Not ed.ContainsFocus Then ed.Focus()
                Return
            End If
            mEditor = ed
            mEditorCell = c
            LoadEditor()
            PlaceEditor()
            ed.Visible = True
            ed.Focus()
            RaiseEvent EditingControlShowing(Me, New EditingControlShowingEventArgs(ed))
        End Sub

        Private Sub LoadEditor()
            Dim c = CurrentCell
            If mEditor Is mNumEditor Then mNumEditor.Setup(DirectCast(c, NumericUpDownCell))
            If mEditor Is mTextEditor Then mTextEditor.Setup(DirectCast(c, TextBoxCell))
        End Sub

        Private Sub PlaceEditor()
            If mEditor Is Nothing OrElse mCurRow < 0 Then Return
            Dim c = CurrentCell
            mEditor.SetBounds(c.Location.X + 3, (mCurRow - mTop) * RowHeight + c.Location.Y + 2, c.Size.Width - 6, c.Size.Height - 4)
        End Sub

        ''' <summary>Hides the editing control; while the grid is active its focus goes to the grid itself.</summary>
        Private Sub HideEditor()
            If mEditor Is Nothing Then Return
            Dim ed = mEditor
            mEditor = Nothing
            mEditorCell = Nothing
            If Active AndAlso ed.ContainsFocus Then
                mSwitching = True
                Focus()
                mSwitching = False
            End If
            ed.Visible = False
        End Sub

        Private Sub ClickCheckBox()
            If mReadOnly OrElse CurrentCell.ReadOnly Then Return
            RaiseEvent CellContentClick(Me, New CellEventArgs(mCurRow, CurrentCell.Name))
        End Sub

#End Region

#Region "Navigation"

        ''' <summary>Indexes of the cells Tab/Enter go through (selectable, TabStop), in TabIndex order.</summary>
        Private Function TabOrder() As List(Of Integer)
            If mTemplate Is Nothing Then Return New List(Of Integer)
            Dim cells = mTemplate.Row.Cells
            Return Enumerable.Range(0, cells.Count).Where(Function(i) cells(i).Selectable AndAlso cells(i).TabStop).
                OrderBy(Function(i) TabKey(i)).ToList()
        End Function

        Private Function TabKey(i As Integer) As Long
            Return CLng(mTemplate.Row.Cells(i).TabIndex) * 10000 + i
        End Function

        Friend Function GoFirstCell() As Boolean
            Dim order = TabOrder()
            Return mRows.Count > 0 AndAlso order.Count > 0 AndAlso MoveTo(0, order(0))
        End Function

        ''' <summary>The next cell of the row, else the first of the next row; at the very end the value is still validated.</summary>
        Friend Function GoNextCell() As Boolean
            If mCurRow < 0 Then Return GoFirstCell()
            Dim order = TabOrder()
            Dim cur = TabKey(mCurCol)
            Dim nxt = order.FindIndex(Function(i) TabKey(i) > cur)
            If nxt >= 0 Then Return MoveTo(mCurRow, order(nxt))
            If mCurRow + 1 < mRows.Count AndAlso order.Count > 0 Then Return MoveTo(mCurRow + 1, order(0))
            ValidateCurrent()
            Return False
        End Function

        ''' <summary>The same cell in another row.</summary>
        Friend Function GoRow(row As Integer) As Boolean
            Return mCurRow >= 0 AndAlso MoveTo(row, mCurCol)
        End Function

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If mCurRow >= 0 Then
                Dim a As IAction = Nothing
                If ShortcutKeyManager.Map.TryGetValue(keyData, a) Then
                    a.Execute(Me)
                    Return True
                End If
                Select Case keyData
                    Case Keys.Tab
                        GoNextCell()
                        Return True
                    Case Keys.Up
                        GoRow(mCurRow - 1)
                        Return True
                    Case Keys.Down
                        GoRow(mCurRow + 1)
                        Return True
                    Case Keys.Space
                        If mEditor Is Nothing AndAlso TypeOf CurrentCell Is CheckBoxCell Then
                            ClickCheckBox()
                            Return True
                        End If
                End Select
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub BodyMouseDown(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            Dim r = mTop + e.Y \ RowHeight
            If r >= mRows.Count Then Return
            Dim y = e.Y - (r - mTop) * RowHeight
            Dim i = mRows(r).Cells.FindIndex(Function(c) c.Selectable AndAlso New Rectangle(c.Location, c.Size).Contains(e.X, y))
            If i < 0 Then Return
            If Not ContainsFocus Then Focus()
            If Not ContainsFocus OrElse Not MoveTo(r, i) Then Return
            If mCurRow = r AndAlso mCurCol = i AndAlso TypeOf CurrentCell Is CheckBoxCell Then ClickCheckBox()
        End Sub

#End Region

#Region "Focus"

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            mActive = True
            If mCurRow < 0 Then GoFirstCell() Else ShowEditor()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If Not mSwitching AndAlso mEditor IsNot Nothing Then mEditor.Focus()
        End Sub

        ''' <summary>The focus is in the grid (or entering it: Enter comes before the focus moves).</summary>
        Private ReadOnly Property Active As Boolean
            Get
                Return mActive OrElse ContainsFocus
            End Get
        End Property

        ' Leave comes before Validating, so the editor is only hidden once the focus has gone.
        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            mActive = False
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() If Not IsDisposed AndAlso Not Active Then HideEditor()))
        End Sub

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            MyBase.OnValidating(e)
            If Not e.Cancel AndAlso Not ValidateCurrent() Then e.Cancel = True
        End Sub

#End Region

        Private Class BodyPanel
            Inherits Panel
            Public Sub New()
                DoubleBuffered = True
                ResizeRedraw = True
            End Sub
        End Class

    End Class

    ''' <summary>The editing control of a NumericUpDownCell, set up from the cell's range and format.</summary>
    Public Class NumericUpDownEditingControl
        Inherits NumericUpDown

        ''' <summary>No border and no spin buttons (the template hides them while editing). Mono's
        ''' NumericUpDown does not pass its text box's double click on, so it is passed on here.</summary>
        Public Sub New()
            BorderStyle = BorderStyle.None
            For Each c As Control In Controls
                If Not TypeOf c Is TextBox Then c.Visible = False
                If TypeOf c Is TextBox AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
                    AddHandler c.DoubleClick, Sub(s, e) OnDoubleClick(e)
                End If
            Next
        End Sub

        Friend Sub Setup(c As NumericUpDownCell)
            Minimum = Decimal.MinValue
            Maximum = Decimal.MaxValue
            DecimalPlaces = c.DecimalPlaces
            ThousandsSeparator = c.ThousandsSeparator
            Increment = c.Increment
            InterceptArrowKeys = False
            Dim v = c.Value
            Value = If(v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v), 0D, CDec(v))
            Minimum = c.Minimum
            Maximum = c.Maximum
            If v Is Nothing OrElse IsDBNull(v) Then Text = ""
            Font = If(c.mStyle.Font, Font)
            TextAlign = If(c.mStyle.TextAlign = MultiRowContentAlignment.MiddleRight, HorizontalAlignment.Right, HorizontalAlignment.Left)
            [Select](0, Text.Length)
        End Sub

        ''' <summary>The typed value as a Decimal in range, Nothing when the text is empty.</summary>
        Friend Function EditedValue() As Object
            Dim t = Text.Replace(",", "").Trim()
            If t = "" Then Return Nothing
            Dim d As Decimal
            If Not Decimal.TryParse(t, d) Then d = Value
            Return Math.Round(Math.Max(Minimum, Math.Min(Maximum, d)), DecimalPlaces)
        End Function
    End Class

    ''' <summary>The editing control of a TextBoxCell.</summary>
    Public Class TextBoxEditingControl
        Inherits TextBox

        Public Sub New()
            BorderStyle = BorderStyle.None
        End Sub

        Friend Sub Setup(c As TextBoxCell)
            MaxLength = c.MaxLength
            Font = If(c.mStyle.Font, Font)
            Text = c.DisplayText(0)
            SelectAll()
        End Sub
    End Class

End Namespace
