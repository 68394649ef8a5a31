''' <summary>
''' 振替伝票一覧の帳票。
''' </summary>
Public Class rptF0407MH
    Inherits GrapeCity.ActiveReports.SectionReport

    Public Sub New()
        MyBase.New()
    End Sub

End Class
