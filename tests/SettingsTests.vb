' Shift+F5 edits and saves the screen definition (frmH0407MH_設定).
Public Class SettingsTests
    Inherits FormTest

    ''' <summary>
    ''' Set only by the dialog handler from AnswerSettings, so the cancel test can tell that the
    ''' settings form really appeared and was not skipped. xUnit builds a new instance for each
    ''' test, so it starts False every time.
    ''' </summary>
    Private mblnShown As Boolean

    ''' <summary>
    ''' The returned handler returns False for any other form so that form is left alone; for the
    ''' settings form it edits two grid rows in place and then presses OK or Cancel, depending on
    ''' blnSave.
    ''' </summary>
    Private Function AnswerSettings(blnSave As Boolean) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   If Not TypeOf f Is H0407MH.frmH0407MH_設定 Then Return False
                   mblnShown = True
                   Dim dgv = CType(f.Controls.Find("dgvItems", True)(0), DataGridView)
                   dgv.Rows(2).Cells(0).Value = "種別X"     ' item 4 振替種別: caption, default, guide text
                   dgv.Rows(2).Cells(6).Value = "3"
                   dgv.Rows(2).Cells(7).Value = "ガイドX"
                   dgv.Rows(5).Cells(1).Value = 0           ' item 7 備考: level 0
                   CType(f.Controls.Find(If(blnSave, "btnOK", "btnCancel"), True)(0), Button).PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub ShiftF5_SavesTheDefinitionAndAppliesIt()
        Open()
        Ui.Dialog = AnswerSettings(True)
        Ui.Keys("key shift+F5")
        Dim strXml = IO.File.ReadAllText(ScreenFile)
        ' The default "3" typed into cell 6 is saved right-aligned in an eight-character field,
        ' and the guide text follows it.
        Assert.Contains("<Xml振替種別>種別X,0001,0001,0002,0001,00000,       3,ガイドX,</Xml振替種別>", strXml)
        ' The level 0 set in cell 1 is written as the four-digit second field of the item.
        Assert.Contains("<Xml備考>備考,0000,", strXml)
        Assert.Equal("種別X", Ctl(Of Label)("lbl振替種別").Text)
        ' Level 0 hides the field at once, without a restart.
        Assert.False(Ctl(Of Control)("txtBiko").Visible)
        Focus("txt振替種別")
        Assert.Equal("ガイドX", StatusText())
        ' F3 resets the screen, and the reset fills the new default into the field.
        Ui.Keys("key F3")
        Assert.Equal("3", Ctl(Of Control)("txt振替種別").Text)

        ' a new start keeps them
        Ui.Run(Sub() frm.Close())
        ' Passing blnReset:=False keeps the saved screen file, so this checks that the definition
        ' is read back from disk.
        Open(blnReset:=False)
        Assert.Equal("種別X", Ctl(Of Label)("lbl振替種別").Text)
        Assert.False(Ctl(Of Control)("txtBiko").Visible)
    End Sub

    <Fact>
    Public Sub ShiftF5_CancelChangesNothing()
        Open()
        Dim strBefore = IO.File.ReadAllText(ScreenFile)
        Ui.Dialog = AnswerSettings(False)
        Ui.Keys("key shift+F5")
        Assert.True(mblnShown)
        ' After Cancel the file must match byte for byte, and the screen keeps its old caption and
        ' field visibility.
        Assert.Equal(strBefore, IO.File.ReadAllText(ScreenFile))
        Assert.Equal("振替種別", Ctl(Of Label)("lbl振替種別").Text)
        Assert.True(Ctl(Of Control)("txtBiko").Visible)
    End Sub

End Class
