' Stand-in for the maker's consumption-tax rate master class clsTAXMF.mclsTAXMF (table TAXMF),
' written for this project: only the members the program calls. RITU1 applies before ZDATE,
' RITU2 from ZDATE on (the caller chooses); rates are whole percent.
Namespace Global.clsTAXMF

    Public Class mclsTAXMF

        ''' <summary>One rate number (fields map to the TAXMF columns of the same name).</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mintZDATE As Integer
            Public mdecRITU1 As Decimal
            Public mdecRITU2 As Decimal
        End Structure

        Public mudtTAXMF() As Data = New Data(0) {}
        ' Keys.
        Public mintKAISYA As Integer
        Public mintCD As Integer
        ' Set by fncTAXMF_Check.
        Public mintZDATE As Integer
        Public mdecRITU1 As Decimal
        Public mdecRITU2 As Decimal

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>True when rate number mintCD exists for mintKAISYA; sets mintZDATE, mdecRITU1,
        ''' mdecRITU2 and mudtTAXMF(0) (all 0 when missing or on error).</summary>
        Public Function fncTAXMF_Check() As Boolean
            Dim udt As Data
            udt.mintKAISYA = mintKAISYA
            udt.mintCD = mintCD
            Dim blnFound As Boolean = False
            Try
                Using c = clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate, "SELECT * FROM TAXMF WHERE KAISYA = @KAISYA AND CD = @CD",
                                              "@KAISYA", mintKAISYA, "@CD", mintCD), rdr = c.ExecuteReader()
                    blnFound = rdr.Read()
                    If blnFound Then udt = clsCommDB.DBKit.ReadStruct(rdr, udt)
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("fncTAXMF_Check", ex)
            End Try
            mintZDATE = udt.mintZDATE
            mdecRITU1 = udt.mdecRITU1
            mdecRITU2 = udt.mdecRITU2
            If mudtTAXMF Is Nothing OrElse mudtTAXMF.Length = 0 Then mudtTAXMF = New Data(0) {}
            mudtTAXMF(0) = udt
            Return blnFound
        End Function

    End Class

End Namespace
