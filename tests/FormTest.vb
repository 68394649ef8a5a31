' Test helper: opens frmH0407MH as the program joins it, on a fresh database, and reads its parts.
Public MustInherit Class FormTest
    Implements IDisposable

    Protected frm As H0407MH.frmH0407MH

    Protected Sub Open(Optional change As Action(Of clsCommDB.mclsXml初期設定) = Nothing, Optional blnReset As Boolean = True)
        ' Reset must come before the form is built, because the mclsCommDB constructor reads the
        ' settings file and the database path at that moment. With blnReset False the previous
        ' files stay and change is ignored.
        If blnReset Then Env.Reset(change)
        Ui.Run(Sub()
                   frm = New H0407MH.frmH0407MH(New clsCommDB.mclsCommDB())
                   frm.Show()
               End Sub)
        Ui.Pump(500)
    End Sub

    Protected Function Ctl(Of T As Control)(strName As String) As T
        Return Ui.Find(Of T)(frm, strName)
    End Function

    Protected Sub Focus(strName As String)
        Ui.Run(Sub() Ctl(Of Control)(strName).Focus())
        Ui.Pump(100)
    End Sub

    Protected Function StatusText() As String
        Return Ctl(Of Control)("CntFP").Controls.OfType(Of Label)().First().Text
    End Function

    Protected Function KeyText(n As Integer) As String
        Return Ctl(Of Control)("btnF" & n).Text
    End Function

    Protected Function KeyOn(n As Integer) As Boolean
        Return Ctl(Of Control)("btnF" & n).Enabled
    End Function

    Protected Function ComboCodes(strName As String) As Integer()
        ' The combo's DataSource must be a DataTable with a CD column convertible to Integer; any
        ' other source fails the cast.
        Return Ui.Run(Function() CType(Ctl(Of ComboBox)(strName).DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("CD"))).ToArray())
    End Function

    Protected Shared Function Codes(strSQL As String) As Integer()
        ' Reads the test database directly and takes column 0 of each row, whatever the form
        ' shows.
        Return Query(strSQL).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Skips the close when Open never ran or the form has already been disposed.
        If frm IsNot Nothing Then Ui.Run(Sub() If Not frm.IsDisposed Then frm.Close() : frm.Dispose())
    End Sub

End Class
