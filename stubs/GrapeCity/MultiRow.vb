' Stand-in for GrapeCity MultiRow (GrapeCity.Win.MultiRow), written for this project.
' This file: the template model (enums, styles, cells, sections, template), event arguments and
' the selection actions. The grid control itself is in GcMultiRow.vb. Only what H0407MH uses.
Namespace Global.GrapeCity.Win.MultiRow

    ''' <summary>
    ''' None is the only line style in this stub, while the MultiRow LineStyle also has drawn styles
    ''' such as Thin, so a template that sets another style will not build against it.
    ''' </summary>
    Public Enum LineStyle
        None
    End Enum

    Public Enum MultiRowContentAlignment
        NotSet
        MiddleLeft
        MiddleCenter
        MiddleRight
    End Enum

    Public Enum MultiRowTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum TextEffect
        Flat
    End Enum

    Public Enum MultiRowTextImageRelation
        ImageBeforeText
    End Enum

    Public Enum MultiRowSelectionMode
        None
        ColumnHeaderSection
    End Enum

    Public Enum ImeSentenceMode
        NoConversion
    End Enum

    Public Enum HoverDirection
        None
    End Enum

    Public Enum CellButtonVisibility
        NotShown
        ShowForCurrentCell
    End Enum

    Public Enum ResizeMode
        None
    End Enum

    Public Enum GradientStyle
        ''' <summary>
        ''' Only None and Vertical exist here, while the MultiRow GradientStyle also has Horizontal
        ''' and other styles.
        ''' </summary>
        None
        Vertical
    End Enum

    Public Enum GradientDirection
        Center
    End Enum

    ''' <summary>Only one mode: the current cell is always edited while the grid has the focus.</summary>
    Public Enum EditMode
        EditOnKeystrokeOrShortcutKey
    End Enum

    Public Structure Line
        Public Sub New(style As LineStyle, color As Color)
            Me.Style = style
            Me.Color = color
        End Sub
        Public Property Style As LineStyle
        Public Property Color As Color
    End Structure

    ''' <summary>Kept for the designer only: the grid draws its own light grid lines.</summary>
    Public Class Border
        Public Property Top As Line
        Public Property Bottom As Line
        Public Property Left As Line
        Public Property Right As Line
        Public Property Outline As Line
    End Class

    Public Class CellStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property DisabledBackColor As Color
        Public Property DisabledForeColor As Color
        Public Property Font As Font
        Public Property Border As Border
        Public Property ImeMode As ImeMode
        Public Property ImeSentenceMode As ImeSentenceMode
        Public Property TextAlign As MultiRowContentAlignment
        Public Property ImageAlign As MultiRowContentAlignment
        Public Property TextEffect As TextEffect
        Public Property TextImageRelation As MultiRowTextImageRelation
        Public Property TextAngle As Single
        Public Property TextIndent As Integer
        Public Property Multiline As MultiRowTriState
        Public Property WordWrap As MultiRowTriState
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection

        Private mGradientStyle As GradientStyle
        ''' <summary>True once GradientStyle was set: then the cell no longer takes the alternating rows' gradient.</summary>
        Friend GradientStyleSet As Boolean

        Public Property GradientStyle As GradientStyle
            Get
                Return mGradientStyle
            End Get
            Set(value As GradientStyle)
                mGradientStyle = value
                GradientStyleSet = True
            End Set
        End Property

        Friend Function Clone() As CellStyle
            Return DirectCast(MemberwiseClone(), CellStyle)
        End Function
    End Class

    ''' <summary>One cell of a section. Rows of the grid hold clones of the template's cells.</summary>
    Public Class Cell
        Private mValue As Object
        ''' <summary>The style; painting reads this field, the Style property also repaints the grid.</summary>
        Friend mStyle As New CellStyle
        Friend Grid As GcMultiRow

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property Selectable As Boolean = True
        Public Property [ReadOnly] As Boolean

        ''' <summary>Callers change the style in place (cell.Style.BackColor = …), so reading it repaints.</summary>
        Public Property Style As CellStyle
            Get
                If Grid IsNot Nothing Then Grid.InvalidateBody()
                Return mStyle
            End Get
            Set(value As CellStyle)
                mStyle = If(value, New CellStyle)
                If Grid IsNot Nothing Then Grid.InvalidateBody()
            End Set
        End Property

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                mValue = value
                If Grid IsNot Nothing Then Grid.OnCellValueChanged(Me)
            End Set
        End Property

        Friend Overridable Function Clone() As Cell
            Dim c = DirectCast(MemberwiseClone(), Cell)
            c.mStyle = mStyle.Clone()
            c.Grid = Nothing
            Return c
        End Function

        ''' <summary>The text shown for the value in row rowIndex.</summary>
        Friend Overridable Function DisplayText(rowIndex As Integer) As String
            If mValue Is Nothing OrElse IsDBNull(mValue) Then Return ""
            Return mValue.ToString()
        End Function
    End Class

    Public Class TextBoxCell
        Inherits Cell
        Public Property HighlightText As Boolean
        Public Property MaxLength As Integer = 32767
    End Class

    Public Class NumericUpDownCell
        Inherits Cell
        Public Property Minimum As Decimal = Decimal.MinValue
        Public Property Maximum As Decimal = Decimal.MaxValue
        Public Property DecimalPlaces As Integer
        Public Property ThousandsSeparator As Boolean
        Public Property Increment As Decimal = 1D
        Public Property InterceptArrowKeys As Boolean = True
        Public Property HighlightText As Boolean
        Public Property ShowSpinButton As CellButtonVisibility
        Public Property ShowSpinButtonInEditState As Boolean

        Friend Overrides Function DisplayText(rowIndex As Integer) As String
            Dim v = Value
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return MyBase.DisplayText(rowIndex)
            Return CDec(v).ToString(If(ThousandsSeparator, "N", "F") & DecimalPlaces)
        End Function
    End Class

    ''' <summary>A check box; clicking it only raises CellContentClick, the caller sets the value.</summary>
    Public Class CheckBoxCell
        Inherits Cell
        Public Property CheckAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property Text As String = ""

        Friend ReadOnly Property Checked As Boolean
            Get
                Dim v = Value
                If v Is Nothing OrElse IsDBNull(v) Then Return False
                If TypeOf v Is Boolean Then Return CBool(v)
                Return IsNumeric(v) AndAlso CDec(v) <> 0
            End Get
        End Property
    End Class

    Public Class RowHeaderCell
        Inherits Cell
        Public Sub New()
            Selectable = False
        End Sub
        Public Property ShowIndicator As Boolean = True
        ''' <summary>"%1%" stands for the 1-based row number.</summary>
        Public Property ValueFormat As String = "%1%"

        Friend Overrides Function DisplayText(rowIndex As Integer) As String
            Return If(ValueFormat, "").Replace("%1%", (rowIndex + 1).ToString())
        End Function
    End Class

    ''' <summary>A caption cell; the caption is its Value.</summary>
    Public Class ColumnHeaderCell
        Inherits Cell
        Public Sub New()
            Selectable = False
        End Sub
        Public Property FlatStyle As FlatStyle
        Public Property HoverDirection As HoverDirection
        Public Property SelectionMode As MultiRowSelectionMode
        Public Property ResizeMode As ResizeMode
    End Class

    Public Class Section
        Public Property Name As String = ""
        Public Property Height As Integer
        Public Property Width As Integer
        Public ReadOnly Property Cells As New List(Of Cell)
        ''' <summary>Row number in the grid (-1 for a template section).</summary>
        Public Property Index As Integer
            Get
                Return mIndex
            End Get
            Friend Set(value As Integer)
                mIndex = value
            End Set
        End Property
        Private mIndex As Integer = -1
    End Class

    Public Class Row
        Inherits Section
        Public Property Border As Border
    End Class

    Public Class ColumnHeaderSection
        Inherits Section
    End Class

    ''' <summary>The layout of one grid row (Row) and of the header sections above the rows.</summary>
    Public Class Template
        Inherits System.ComponentModel.Component
        Public ReadOnly Property Row As New Row
        Public ReadOnly Property ColumnHeaders As New List(Of ColumnHeaderSection)
        Public Property Height As Integer
        Public Property Width As Integer
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public Sub New(rowIndex As Integer, cellName As String)
            Me.RowIndex = rowIndex
            Me.CellName = cellName
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellName As String
    End Class

    ''' <summary>Raised when a cell is left; FormattedValue is the edited value, Cancel keeps the cell.</summary>
    Public Class CellValidatingEventArgs
        Inherits CellEventArgs
        Public Sub New(rowIndex As Integer, cellName As String, formattedValue As Object)
            MyBase.New(rowIndex, cellName)
            Me.FormattedValue = formattedValue
        End Sub
        Public ReadOnly Property FormattedValue As Object
        Public Property Cancel As Boolean
    End Class

    Public Class EditingControlShowingEventArgs
        Inherits EventArgs
        Public Sub New(control As Control)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As Control
    End Class

    Public Interface IAction
        Sub Execute(target As GcMultiRow)
    End Interface

    ''' <summary>Movements of the current cell, usable as shortcut key actions.</summary>
    Public NotInheritable Class SelectionActions
        Private Sub New()
        End Sub
        Public Shared ReadOnly MoveToFirstCell As IAction = New GridAction(Function(g) g.GoFirstCell())
        Public Shared ReadOnly MoveToNextCell As IAction = New GridAction(Function(g) g.GoNextCell())
        Public Shared ReadOnly MoveToPreviousRow As IAction = New GridAction(Function(g) g.GoRow(g.CurrentRowIndex - 1))
    End Class

    Friend Class GridAction
        Implements IAction
        Private ReadOnly mRun As Func(Of GcMultiRow, Boolean)
        Friend Sub New(run As Func(Of GcMultiRow, Boolean))
            mRun = run
        End Sub
        Public Sub Execute(target As GcMultiRow) Implements IAction.Execute
            mRun(target)
        End Sub
    End Class

    Public Class ShortcutKeyManager
        Friend ReadOnly Map As New Dictionary(Of Keys, IAction)
        Public Sub Register(action As IAction, keys As Keys)
            Map(keys) = action
        End Sub
    End Class

End Namespace
