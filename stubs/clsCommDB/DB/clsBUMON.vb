' Stand-in for the maker's department master class clsBUMON.mclsBUMON (table BUMON), written for
' this project: only the members the program calls.
Namespace Global.clsBUMON

    Public Class mclsBUMON

        ''' <summary>One department (fields map to the BUMON columns of the same name).</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mintTAXNO As Integer     ' consumption-tax rate number (TAXMF.CD)
            Public mintSIRTAX As Integer    ' tax class used for products with SIRTAX 9
            Public mintSIZEKUBN As Integer
            Public mstrNM As String
        End Structure

        Public mintKaisya As Integer
        Public mudtBUMON() As Data = New Data(0) {}

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Refills dtb (CD, NM) with the company's departments in code order; returns the
        ''' count, -1 on error.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByRef dtb As DataTable) As Integer
            Return clsCommDB.DBKit.FillTable(dtb, mobjCommDB.mcnnMate,
                "SELECT CD, NM FROM BUMON WHERE KAISYA = @KAISYA ORDER BY CD", "@KAISYA", mintKaisya)
        End Function

        ''' <summary>Reads the department keyed by mudtBUMON(0).mintKAISYA and mintCD into
        ''' element 0. False (keys kept, the rest cleared) when missing or on error.</summary>
        Public Function fnc部門_get() As Boolean
            Dim udtKey As Data = mudtBUMON(0)
            mudtBUMON(0) = clsCommDB.DBKit.Cleared(Of Data)()
            mudtBUMON(0).mintKAISYA = udtKey.mintKAISYA
            mudtBUMON(0).mintCD = udtKey.mintCD
            Try
                Using c = clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate, "SELECT * FROM BUMON WHERE KAISYA = @KAISYA AND CD = @CD",
                                              "@KAISYA", udtKey.mintKAISYA, "@CD", udtKey.mintCD), rdr = c.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mudtBUMON(0) = clsCommDB.DBKit.ReadStruct(rdr, mudtBUMON(0))
                    Return True
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("fnc部門_get", ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
