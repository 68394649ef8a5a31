' Stand-in for the maker's set-product master class clsSETMF.mclsSETMF (table SETMF: the
' components of a set product, one row per component line GYO), written for this project: only
' the members the program calls.
Namespace Global.clsSETMF

    Public Class mclsSETMF

        ''' <summary>One component: quantity per set and unit prices.</summary>
        Public Structure Data
            Public mlngJAN As Long
            Public mintGYO As Integer
            Public mdecKOSU As Decimal
            Public mdecDKIN As Decimal
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal
            Public mdecUKINS As Decimal
        End Structure

        ' Keys of the set product.
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        ''' <summary>Components from index 1 (index 0 unused), filled by fncGetAll.</summary>
        Public mudtSETMF() As Data = New Data(0) {}

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

        ''' <summary>Reads the components of set mlngCd into mudtSETMF(1..n) in GYO order and
        ''' returns n (0 = none); -1 on error.</summary>
        Public Function fncGetAll() As Integer
            Dim lst As New List(Of Data)
            Try
                Using c = clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate,
                        "SELECT * FROM SETMF WHERE KAISYA = @KAISYA AND TENPO = @TENPO AND CD = @CD ORDER BY GYO",
                        "@KAISYA", mintKaisya, "@TENPO", mintTenpo, "@CD", mlngCd), rdr = c.ExecuteReader()
                    While rdr.Read()
                        lst.Add(clsCommDB.DBKit.ReadStruct(rdr, New Data))
                    End While
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("fncGetAll", ex)
                mudtSETMF = New Data(0) {}
                Return -1
            End Try
            lst.Insert(0, New Data)
            mudtSETMF = lst.ToArray()
            Return lst.Count - 1
        End Function

    End Class

End Namespace
