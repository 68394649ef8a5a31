' Stand-in for the maker's store master class clsTENPO.mclsTENPO (table TENPO), written for this
' project: only the members the program calls.
Namespace Global.clsTENPO

    Public Class mclsTENPO

        Public mintKAISYA As Integer
        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Refills dtb (CD, NM) with the company's stores in code order; returns the
        ''' count, -1 on error.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT CD, NM FROM TENPO WHERE KAISYA = @KAISYA ORDER BY CD", "@KAISYA", mintKAISYA)
        End Function

    End Class

End Namespace
