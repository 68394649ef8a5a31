' Stand-in for the maker's supplier master class clsSIIRE.mclsSIIRE (table SIIRE), written for this
' project: only the members the program calls.
Namespace Global.clsSIIRE

    Public Class mclsSIIRE

        Public mintKAISYA As Integer
        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Refills dtb (CD, NM) with the company's suppliers in code order; returns the
        ''' count, -1 on error.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT CD, NM FROM SIIRE WHERE KAISYA = @KAISYA ORDER BY CD", "@KAISYA", mintKAISYA)
        End Function

    End Class

End Namespace
