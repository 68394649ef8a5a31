' Issue: the screen opens signed in over the stand-ins; header entry, F3, F1 and key movement.
Public Class StartTests
    Implements IDisposable

    Private frm As H0407MH.frmH0407MH

    Private Sub Open(Optional change As Action(Of clsCommDB.mclsXml初期設定) = Nothing)
        Env.Reset(change)
        Ui.Run(Sub()
                   frm = New H0407MH.frmH0407MH(New clsCommDB.mclsCommDB())
                   frm.Show()
               End Sub)
        Ui.Pump(500)
    End Sub

    Private Function Ctl(Of T As Control)(strName As String) As T
        Return Ui.Find(Of T)(frm, strName)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing Then Ui.Run(Sub() If Not frm.IsDisposed Then frm.Close() : frm.Dispose())
    End Sub

    <Fact>
    Public Sub Start_SignsInAndFillsHeaderAndCombos()
        Open()
        Dim hp = Ctl(Of cntHaedPanel.cntHeadPanel)("CntHP")
        Assert.Equal("振替伝票入力", hp.mcntHP_NAME(0))
        Assert.Equal("H0407MH", hp.mcntHP_NAME(1))
        Assert.Equal("1", hp.mcntHP_NAME(8))
        Assert.Equal("管理者", hp.mcntHP_NAME(9))
        Assert.Equal("", Ctl(Of Label)("lblPrinter").Text)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub HeaderEntry_EnterOnEmptySlipNumberTakesNextNumberAndMovesIntoGrid()
        Open()
        Ui.Run(Sub() Ctl(Of Control)("txt振替種別").Focus())
        Ui.Keys("type 1")
        Ui.Keys("key Return")
        Assert.Equal("店間移動", Ctl(Of Label)("lbl振替種別NM").Text)
        Ui.Keys("type 1") : Ui.Keys("key Return")
        Ui.Run(Sub() Ctl(Of Control)("txtDenp").Focus())
        Ui.Keys("key Return")
        Assert.Empty(Ui.Messages)
        Assert.Equal("1", Ctl(Of Control)("txtDenp").Text)
        Assert.False(Ctl(Of Control)("cboKUBUN").Enabled)
        Assert.Equal(1, Ctl(Of GrapeCity.Win.MultiRow.GcMultiRow)("mrsMeisai").RowCount)
    End Sub

End Class
