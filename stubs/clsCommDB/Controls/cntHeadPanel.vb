' Stand-in for the maker's screen header control (cntHaedPanel.cntHeadPanel), written for this
' project from what frmH0407MH calls: a title, program id, version, store, terminal and staff.
Namespace Global.cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

        ' 0 title, 1 program id, 2 version, 3/4 store caption/value, 5/6 terminal caption/value,
        ' 7 staff caption, 8 staff code, 9 staff name
        Public mcntHP_NAME(9) As String

        Private ReadOnly mlblName(9) As Label

        Public Sub New()
            Me.Size = New Size(1013, 96)
            For i As Integer = 0 To 9
                mlblName(i) = New Label() With {.Name = "lblHP" & i, .AutoSize = False,
                                                .TextAlign = ContentAlignment.MiddleLeft}
                Controls.Add(mlblName(i))
            Next
            With mlblName(0)
                .Font = New Font(Me.Font.FontFamily, 20.0!, FontStyle.Bold)
                .TextAlign = ContentAlignment.MiddleCenter
                .ForeColor = Color.Navy
            End With
            For Each i As Integer In {4, 6, 8, 9}
                mlblName(i).BorderStyle = BorderStyle.Fixed3D
                mlblName(i).BackColor = Color.White
            Next
            mcntHP_Init()
            subLayout()
        End Sub

        ' Laid out after the form's scaling too, so the children are not scaled twice.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mlblName(9) IsNot Nothing Then subLayout()
        End Sub

        ' Program id and version top left, title centred, store/terminal/staff along the bottom right.
        Private Sub subLayout()
            mlblName(1).SetBounds(8, 8, 120, 20)
            mlblName(2).SetBounds(8, 30, 120, 20)
            mlblName(0).SetBounds(140, 6, Math.Max(10, Width - 280), 48)
            Dim intX() As Integer = {Width - 720, Width - 640, Width - 570, Width - 490, Width - 420, Width - 350, Width - 280}
            Dim intW() As Integer = {78, 68, 78, 68, 68, 68, 272}
            For i As Integer = 0 To 6
                mlblName(i + 3).SetBounds(intX(i), 64, intW(i), 24)
            Next
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                mlblName(i).Text = mcntHP_NAME(i)
            Next
        End Sub

    End Class

End Namespace
