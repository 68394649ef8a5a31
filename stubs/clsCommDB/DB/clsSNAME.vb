' Stand-in for the maker's その他名 (miscellaneous names) master class clsSNAME.mclsSNAME
' (table SNAME: MAIN 3 season, 6 size, 8 colour, 9/10 振替種別 of 区分 11/12), written for this
' project: only the members the program calls.
Namespace Global.clsSNAME

    Public Class mclsSNAME

        Public mintKaisya As Integer
        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Refills dtb (MAIN, SUB, NM) with every name of the company, ordered by MAIN and
        ''' SUB; returns the count, -1 on error.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT MAIN, SUB, NM FROM SNAME WHERE KAISYA = @KAISYA ORDER BY MAIN, SUB", "@KAISYA", mintKaisya)
        End Function

        ''' <summary>Refills dtb (CD, NM) with the names of main key intMain whose sub key is from
        ''' lngSubFrom to lngSubTo (lngSubTo 0 = no upper bound), in code order; returns the count,
        ''' -1 on error.</summary>
        Public Function fncMainDBTable(ByRef dtb As DataTable, ByVal intMain As Integer,
                                       ByVal lngSubFrom As Long, ByVal lngSubTo As Long) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT SUB AS CD, NM FROM SNAME WHERE KAISYA = @KAISYA AND MAIN = @MAIN" &
                " AND SUB >= @FROM AND (@TO = 0 OR SUB <= @TO) ORDER BY SUB",
                "@KAISYA", mintKaisya, "@MAIN", intMain, "@FROM", lngSubFrom, "@TO", lngSubTo)
        End Function

    End Class

End Namespace
