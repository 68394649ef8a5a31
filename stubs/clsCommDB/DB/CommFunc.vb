' Stand-in for the maker's calculators in com.Dralalin.CommFunc (consumption tax, JAN check digit,
' 歩積み rebate), written for this project: only the members the program calls.
'
' One rounding rule for all of them (mintInType / mintInKeta):
'   mintInKeta = number of decimal digits kept (0 = whole yen; a negative value rounds to tens…).
'   mintInType 0 = truncate (toward zero), 1 = round up (away from zero),
'              2 = round half up (half away from zero). Any other value is taken as 0.
'   Example at mintInKeta 0: 909.09 gives 909 / 910 / 909, -909.5 gives -909 / -910 / -910.
Namespace Global.com.Dralalin.CommFunc

    Friend Module modCommFuncRound
        Friend Function fncRound(ByVal decValue As Decimal, ByVal intType As Integer, ByVal intKeta As Integer) As Decimal
            Dim decScale As Decimal = 1D
            For i As Integer = 1 To Math.Abs(intKeta)
                decScale *= 10D
            Next
            If intKeta < 0 Then decScale = 1D / decScale
            Dim decX As Decimal = decValue * decScale
            Select Case intType
                Case 1 : decX = Math.Sign(decX) * Math.Ceiling(Math.Abs(decX))
                Case 2 : decX = Math.Round(decX, MidpointRounding.AwayFromZero)
                Case Else : decX = Math.Truncate(decX)
            End Select
            Return decX / decScale
        End Function
    End Module

    ''' <summary>Consumption tax: mintTAX is the rate in percent (Decimal, so 8.5 works).</summary>
    Public Class mclsTAX
        Public mdecTAXOutData As Decimal    ' amount without tax
        Public mdecTAXInData As Decimal     ' amount with tax
        Public mintInType As Integer
        Public mintInKeta As Integer
        Public mintTAX As Decimal

        ''' <summary>mdecTAXInData = mdecTAXOutData × (100 + mintTAX) / 100, rounded.</summary>
        Public Sub subTAXIN()
            mdecTAXInData = fncRound(mdecTAXOutData * (100D + mintTAX) / 100D, mintInType, mintInKeta)
        End Sub

        ''' <summary>mdecTAXOutData = mdecTAXInData × 100 / (100 + mintTAX), rounded.</summary>
        Public Sub subTAXOut()
            mdecTAXOutData = fncRound(mdecTAXInData * 100D / (100D + mintTAX), mintInType, mintInKeta)
        End Sub
    End Class

    ''' <summary>JAN (EAN) check digit. Any code of 1 to 13 digits is checked as an EAN-13 with
    ''' leading zeros: the weights 1, 3, 1, 3 … run from the check digit leftwards, so EAN-8, UPC-A
    ''' (12 digits) and short in-store codes give the same answer as their zero-padded EAN-13.</summary>
    Public Class mclsJAN
        Public mlngInJAN As Long

        Public Function fncＪＡＮ_Chk() As Boolean
            If mlngInJAN <= 0 OrElse mlngInJAN > 9999999999999L Then Return False
            Dim strJAN As String = mlngInJAN.ToString("0000000000000")
            Dim intSum As Integer = 0
            For i As Integer = 0 To 11
                intSum += CInt(Val(strJAN(i))) * If(i Mod 2 = 0, 1, 3)
            Next
            Return (10 - intSum Mod 10) Mod 10 = CInt(Val(strJAN(12)))
        End Function
    End Class

    ''' <summary>歩積み: the amount left after taking mdecBUDUMIP percent off.</summary>
    Public Class mclsBUDUMI
        Public mdecBUDUMIInData As Decimal
        Public mdecBUDUMIP As Decimal
        Public mintInType As Integer
        Public mintInKeta As Integer
        Public mdecBUDUMIOutData As Decimal

        ''' <summary>mdecBUDUMIOutData = mdecBUDUMIInData × (100 − mdecBUDUMIP) / 100, rounded
        ''' (900 at 10 % gives 810).</summary>
        Public Sub subBUDUMIOut()
            mdecBUDUMIOutData = fncRound(mdecBUDUMIInData * (100D - mdecBUDUMIP) / 100D, mintInType, mintInKeta)
        End Sub
    End Class

End Namespace
