' Stand-in for the maker's product master class clsSYOHN.mclsSYOHN (table SYOHN), written for
' this project: only the members the program calls. A product is kept per company, store and code
' (the JAN code). When the company keeps its products for all stores (KAISYA.SYOHN_TENPO_LOCK 1)
' they are kept under store 0, and fnc商品_get reads store 0 whatever store it is given: the
' program hands it the slip's store and leaves the lock to this class.
Namespace Global.clsSYOHN

    Public Class mclsSYOHN

        ''' <summary>One product (fields map to the SYOHN columns of the same name).</summary>
        Public Structure Data
            ' Keys.
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mlngCD As Long
            Public mstrNM As String
            Public mintBUMON As Integer
            Public mintSIRTAX As Integer        ' tax class, 9 = the department's
            Public mdecDKIN As Decimal          ' cost, cost incl. tax
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal          ' retail price, retail incl. tax
            Public mdecUKINS As Decimal
            Public mdecSDKIN As Decimal         ' cost net of 歩積み, incl. tax
            Public mdecSDKINS As Decimal
            Public mdecBUDUMI_P As Decimal      ' 歩積み percent, its amount, fixed 歩積み amount
            Public mdecBUDUMI_PKIN As Decimal
            Public mdecBUDUMI_KIN As Decimal
            Public mintSETKUB As Integer        ' 1 = set product (components in SETMF)
            Public mintSIIRE As Integer
            Public mintMAKER As Integer
            Public mintITAK As Integer
            Public mstrHINBAN As String
            Public mintCOLONO As Integer
            Public mintSIZENO As Integer
            Public mintKISETU As Integer
            Public mintKIKAKCD1 As Integer
            Public mintKIKAKCD2 As Integer
            Public mintKIKAKCD3 As Integer
            Public mintKIKAKCD4 As Integer
            Public mintKIKAKCD5 As Integer
            Public mintKIKAKCD6 As Integer
            Public mintHINKUBN1 As Integer
            Public mintHINKUBN2 As Integer
            Public mintGENKA As Integer
            Public mintPRES As Integer
            Public mstrCOLOR As String          ' colour and size names kept on the product
            Public mstrSSIZE As String
        End Structure

        Public mudtSYOHN() As Data = New Data(0) {}

        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
            sub商品_Clear_All()
        End Sub

        ''' <summary>mudtSYOHN becomes one cleared element 0 (numbers 0, strings "").</summary>
        Public Sub sub商品_Clear_All()
            mudtSYOHN = New Data() {clsCommDB.DBKit.Cleared(Of Data)()}
        End Sub

        ''' <summary>Reads the product keyed by mudtSYOHN(0).mintKAISYA, mintTENPO (0 under the
        ''' company's store lock) and mlngCD into element 0. False (keys kept, the rest cleared)
        ''' when missing or on error.</summary>
        Public Function fnc商品_get() As Boolean
            Dim udtKey As Data = mudtSYOHN(0)
            mudtSYOHN(0) = clsCommDB.DBKit.Cleared(Of Data)()
            mudtSYOHN(0).mintKAISYA = udtKey.mintKAISYA
            mudtSYOHN(0).mintTENPO = udtKey.mintTENPO
            mudtSYOHN(0).mlngCD = udtKey.mlngCD
            Try
                Using c = clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate,
                        "SELECT * FROM SYOHN WHERE KAISYA = @KAISYA AND CD = @CD AND TENPO = CASE WHEN" &
                        " (SELECT SYOHN_TENPO_LOCK FROM KAISYA WHERE KAISYA = @KAISYA) = 1 THEN 0 ELSE @TENPO END",
                        "@KAISYA", udtKey.mintKAISYA, "@TENPO", udtKey.mintTENPO, "@CD", udtKey.mlngCD), rdr = c.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mudtSYOHN(0) = clsCommDB.DBKit.ReadStruct(rdr, mudtSYOHN(0))
                    Return True
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("fnc商品_get", ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
