' Stand-in for the maker's staff master class clsTANTO.mclsTANTO (table TANTO), written for this
' project: only the members the program calls.
Namespace Global.clsTANTO

    Public Class mclsTANTO

        Public mintKAISYA As Integer
        Public mlngCD As Long
        ' Set by fncTANTO_Check.
        Public mstrTANTO_Name As String = ""
        Public mintPassWord As Integer
        Public mintLevel As Integer

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Refills dtb (CD, NM) with the company's staff in code order; returns the
        ''' count, -1 on error.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT CD, NM FROM TANTO WHERE KAISYA = @KAISYA ORDER BY CD", "@KAISYA", mintKAISYA)
        End Function

        ''' <summary>True when staff mlngCD is registered for mintKAISYA; sets the name, password
        ''' (0 = none) and level, or clears them when not found or on error.</summary>
        Public Function fncTANTO_Check() As Boolean
            mstrTANTO_Name = "" : mintPassWord = 0 : mintLevel = 0
            Try
                Using c = clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate,
                        "SELECT NM, PASSWORD, LEVEL FROM TANTO WHERE KAISYA = @KAISYA AND CD = @CD",
                        "@KAISYA", mintKAISYA, "@CD", mlngCD), rdr = c.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mstrTANTO_Name = rdr.GetValue(0).ToString()
                    mintPassWord = CInt(rdr.GetValue(1))
                    mintLevel = CInt(rdr.GetValue(2))
                    Return True
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("fncTANTO_Check", ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
