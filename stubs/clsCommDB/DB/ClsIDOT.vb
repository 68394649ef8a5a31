' Stand-in for the maker's transfer-slip class ClsIDOT.ClsIDOT (table IDOTZ), written for this
' project: only the members the program calls.
' A slip is KAISYA + S_DATE (processing date) + TENPO + SEQ (連番, unique per company, date and
' store); its rows are one per line (GYO from 1, BGYO 0) plus one per set component (the parent's
' GYO, BGYO = component line). Deleting a slip stamps DELDATE; live rows have DELDATE = 0.
' Data_M fields map to the IDOTZ column of the same name without the type prefix (decKOSU <-> KOSU,
' strCOLONAME <-> COLOR, strSIZENAME <-> SSIZE); the screen-only fields have no column.
Namespace Global.ClsIDOT

    Public Class ClsIDOT

        Public Structure Data_Key
            Public intKAISYA As Integer
            Public intS_DATE As Integer
            Public intTENPO As Integer
            Public intSEQ As Integer
            Public intKUBN As Integer       ' 11 振替マイナス, 12 振替プラス
            Public intATEN As Integer
            Public intDDATE As Integer      ' slip date
            Public intDENP As Integer       ' slip number
        End Structure

        Public Structure Data_M
            ' Stored in IDOTZ.
            Public intGYO As Integer
            Public intBGYO As Integer
            Public intMKUBN As Integer
            Public lngTANTO As Long
            Public intSIIRE As Integer
            Public intMAKER As Integer
            Public intBUMON As Integer
            Public intABUMON As Integer
            Public lngJAN As Long
            Public intITAK As Integer
            Public intTAXKUBN As Integer
            Public decKOSU As Decimal
            Public decDKIN As Decimal
            Public decDKINS As Decimal
            Public decUKIN As Decimal
            Public decUKINS As Decimal
            Public decDKEI As Decimal
            Public decDKEIS As Decimal
            Public decUKEI As Decimal
            Public decUKEIS As Decimal
            Public decSDKIN As Decimal
            Public decSDKINS As Decimal
            Public decSDKEI As Decimal
            Public decSDKEIS As Decimal
            Public decBUDUMI_P As Decimal
            Public decBUDUMI_PKIN As Decimal
            Public decBUDUMI_KIN As Decimal
            Public decBUDUMI_PKEI As Decimal
            Public decBUDUMI_KEI As Decimal
            Public intFRKUBN As Integer     ' 振替種別
            Public intSKUBN As Integer
            Public intZKOSIN As Integer
            Public intNDATE As Integer
            Public strHINBAN As String
            Public intCOLONO As Integer
            Public intSIZENO As Integer
            Public intKISETU As Integer
            Public intKIKAKCD1 As Integer
            Public intKIKAKCD2 As Integer
            Public intKIKAKCD3 As Integer
            Public intKIKAKCD4 As Integer
            Public intKIKAKCD5 As Integer
            Public intKIKAKCD6 As Integer
            Public intHINKUBN1 As Integer
            Public intHINKUBN2 As Integer
            Public intGENKA As Integer
            Public intPRES As Integer
            Public intSIRTAX As Integer
            Public strCOLONAME As String
            Public strSIZENAME As String
            Public strMEMO As String        ' slip memo, kept on line 1
            Public intDENPR As Integer      ' 1 = waiting to be printed
            ' Screen only (intERR is set by FncIdotz_DATA_Get: 99999999 = product not in SYOHN).
            Public intLine As Integer
            Public intchkDelete As Integer
            Public intERR As Integer
            Public intJAN_Out_Flag As Integer
            Public intJAN_In_Flag As Integer
            Public strNAME As String
            Public strBUMONNM As String
            Public strKISETUNM As String
            Public lngJan_Old As Long
            Public decZKOSU_Old As Decimal
            Public decZDKEI_Old As Decimal
            Public decZUKEI_Old As Decimal
        End Structure

        Public mintTNMTNO As Integer        ' terminal, stored with each row
        Public mlngTANTO As Long            ' staff, stored with each row
        Public mintKaisya As Integer
        Public mstrPGMID As String = ""
        Public mintM_udt_Max As Integer     ' last line index in mudtM to write
        Public mintMB_udt_Max As Integer    ' last component index in mudtMB to write
        Public mintM_Raed_Max As Integer    ' lines read by FncIdotz_DATA_Get
        Public mudtKey As Data_Key
        Public mudtM() As Data_M = New Data_M(0) {}     ' lines from index 1
        Public mudtMB() As Data_M = New Data_M(0) {}    ' set components from index 1

        Private Shared ReadOnly mdicAlias As New Dictionary(Of String, String) From {{"strCOLONAME", "COLOR"}, {"strSIZENAME", "SSIZE"}}
        Private Const C_SLIP As String = " KAISYA = @KAISYA AND S_DATE = @S_DATE AND TENPO = @TENPO AND SEQ = @SEQ "
        Private ReadOnly mobjCommDB As clsCommDB.mclsCommDB

        ''' <summary>Company and terminal start from the common settings; the program may set them.</summary>
        Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
            If objCommDB.Xml初期設定 IsNot Nothing Then
                mintKaisya = CInt(Val(objCommDB.Xml初期設定.Xml会社))
                mintTNMTNO = CInt(Val(objCommDB.Xml初期設定.Xml端末))
            End If
        End Sub

        Private Function Cmd(ByVal strSQL As String, ByVal ParamArray args() As Object) As Mono.Data.Sqlite.SqliteCommand
            Return clsCommDB.DBKit.Cmd(mobjCommDB.mcnnMate, strSQL, args)
        End Function

        ''' <summary>Parameters naming the slip of mudtKey (for C_SLIP).</summary>
        Private Function SlipArgs(ByVal ParamArray more() As Object) As Object()
            Return New Object() {"@KAISYA", mudtKey.intKAISYA, "@S_DATE", mudtKey.intS_DATE,
                                 "@TENPO", mudtKey.intTENPO, "@SEQ", mudtKey.intSEQ}.Concat(more).ToArray()
        End Function

#Region "更新"
        ''' <summary>Writes the live lines (intchkDelete = 0) of mudtM(1..mintM_udt_Max) and the set
        ''' components mudtMB(1..mintMB_udt_Max) as a new slip with the next SEQ (set into
        ''' mudtKey.intSEQ), all in one transaction.</summary>
        Public Function FncIdotz_Insert_Syori() As Boolean
            Return fncWriteSlip(False)
        End Function

        ''' <summary>Replaces the live rows of slip mudtKey (incl. intSEQ) by the current lines,
        ''' keeping its SEQ. False when the slip has no live rows any more.</summary>
        Public Function FncIdotz_Update_Syori() As Boolean
            Return fncWriteSlip(True)
        End Function

        ''' <summary>Stamps DELDATE (today) on the live rows of slip mudtKey; False when none.</summary>
        Public Function FncIdotz_Delete_Syori() As Boolean
            Try
                Using c = Cmd("UPDATE IDOTZ SET DELDATE = @DELDATE WHERE" & C_SLIP & "AND DELDATE = 0",
                              SlipArgs("@DELDATE", clsCommDB.DBKit.Today8()))
                    Return c.ExecuteNonQuery() > 0
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncIdotz_Delete_Syori", ex)
                Return False
            End Try
        End Function

        ''' <summary>Clears the print flag (DENPR 1 -> 0) of the company's live rows with KUBN from
        ''' intKubnFrom to intKubnTo and, when mintTNMTNO is set, of this terminal only: the
        ''' print query (fncMakePrintSQL) picks this terminal's rows only, so other terminals keep
        ''' their waiting slips. The store is not narrowed: the caller passes none.</summary>
        Public Function FncIdotz_Update_DENPR(ByVal intKubnFrom As Integer, ByVal intKubnTo As Integer) As Boolean
            Try
                Using c = Cmd("UPDATE IDOTZ SET DENPR = 0 WHERE KAISYA = @KAISYA AND KUBN BETWEEN @FROM AND @TO" &
                              " AND DENPR = 1 AND DELDATE = 0 AND (@TNMTNO = 0 OR TNMTNO = @TNMTNO)",
                              "@KAISYA", mintKaisya, "@FROM", intKubnFrom, "@TO", intKubnTo, "@TNMTNO", mintTNMTNO)
                    c.ExecuteNonQuery()
                    Return True
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncIdotz_Update_DENPR", ex)
                Return False
            End Try
        End Function

        Private Function fncWriteSlip(ByVal blnReplace As Boolean) As Boolean
            Dim cnn = mobjCommDB.mcnnMate
            If cnn.State <> ConnectionState.Open Then cnn.Open()
            Using tr = cnn.BeginTransaction()
                Try
                    If blnReplace Then
                        Using c = Cmd("DELETE FROM IDOTZ WHERE" & C_SLIP & "AND DELDATE = 0", SlipArgs())
                            If c.ExecuteNonQuery() = 0 Then tr.Rollback() : Return False
                        End Using
                    Else
                        Using c = Cmd("SELECT IFNULL(MAX(SEQ), 0) + 1 FROM IDOTZ WHERE KAISYA = @KAISYA AND S_DATE = @S_DATE AND TENPO = @TENPO",
                                      SlipArgs())
                            mudtKey.intSEQ = CInt(c.ExecuteScalar())
                        End Using
                    End If

                    Dim strMEMO As String = If(mudtM.Length > 1, mudtM(1).strMEMO, "")
                    Dim dicParent As New Dictionary(Of Integer, Data_M)     ' intLine -> stored line
                    For i As Integer = 1 To Math.Min(mintM_udt_Max, mudtM.Length - 1)
                        If mudtM(i).intchkDelete <> 0 Then Continue For
                        Dim udt As Data_M = mudtM(i)
                        udt.intGYO = dicParent.Count + 1
                        udt.intBGYO = 0
                        dicParent(If(udt.intLine > 0, udt.intLine, i)) = udt
                        subInsertRow(udt, strMEMO)
                    Next
                    If dicParent.Count = 0 Then tr.Rollback() : Return False

                    For j As Integer = 1 To Math.Min(mintMB_udt_Max, If(mudtMB Is Nothing, 0, mudtMB.Length - 1))
                        Dim udt As Data_M = mudtMB(j)
                        Dim udtParent As New Data_M
                        If Not dicParent.TryGetValue(udt.intLine, udtParent) Then
                            Throw New InvalidOperationException("set component " & j & " names line " & udt.intLine & ", which is not a live line")
                        End If
                        udt.intGYO = udtParent.intGYO
                        udt.intDENPR = udtParent.intDENPR
                        subInsertRow(udt, strMEMO)
                    Next
                    tr.Commit()
                    Return True
                Catch ex As Exception
                    clsCommDB.DBKit.LogError(If(blnReplace, "FncIdotz_Update_Syori", "FncIdotz_Insert_Syori"), ex)
                    tr.Rollback()
                    Return False
                End Try
            End Using
        End Function

        ''' <summary>Inserts one IDOTZ row: the line's own fields plus the slip key and the values
        ''' common to every row of the slip.</summary>
        Private Sub subInsertRow(ByVal udt As Data_M, ByVal strMEMO As String)
            Dim vals = clsCommDB.DBKit.StructValues(udt, mdicAlias)
            With mudtKey
                vals("KAISYA") = .intKAISYA : vals("S_DATE") = .intS_DATE : vals("TENPO") = .intTENPO
                vals("SEQ") = .intSEQ : vals("KUBN") = .intKUBN : vals("ATEN") = .intATEN
                vals("DDATE") = .intDDATE : vals("DENP") = .intDENP
            End With
            vals("TANTO") = mlngTANTO
            vals("MEMO") = If(strMEMO, "")
            vals("TNMTNO") = mintTNMTNO
            vals("PGMID") = If(mstrPGMID, "")
            vals("INSDATE") = clsCommDB.DBKit.Today8()
            vals("DELDATE") = 0

            Dim cols As New List(Of String)
            Using c = Cmd("PRAGMA table_info(IDOTZ)"), rdr = c.ExecuteReader()
                While rdr.Read()
                    If vals.ContainsKey(rdr("name").ToString()) Then cols.Add(rdr("name").ToString())
                End While
            End Using
            Dim args As New List(Of Object)
            For Each strCol In cols
                args.Add("@" & strCol) : args.Add(vals(strCol))
            Next
            Using c = Cmd("INSERT INTO IDOTZ (" & String.Join(", ", cols) & ") VALUES (@" & String.Join(", @", cols) & ")", args.ToArray())
                c.ExecuteNonQuery()
            End Using
        End Sub
#End Region

#Region "読込"
        Private Const C_DENP As String = " KAISYA = @KAISYA AND KUBN = @KUBN AND TENPO = @TENPO AND DENP = @DENP" &
            " AND S_DATE = @S_DATE AND (@DDATE = 0 OR DDATE = @DDATE) AND DELDATE = 0 "

        Private Function DenpArgs() As Object()
            Return New Object() {"@KAISYA", mudtKey.intKAISYA, "@KUBN", mudtKey.intKUBN, "@TENPO", mudtKey.intTENPO,
                                 "@DENP", mudtKey.intDENP, "@S_DATE", mudtKey.intS_DATE, "@DDATE", mudtKey.intDDATE}
        End Function

        ''' <summary>Number of live slips with mudtKey's company, KUBN, store, slip number and
        ''' processing date, and its slip date unless intDDATE is 0; negative on error.</summary>
        Public Function FncIdotz_Check_SEQ() As Integer
            Try
                Using c = Cmd("SELECT COUNT(DISTINCT SEQ) FROM IDOTZ WHERE" & C_DENP, DenpArgs())
                    Return CInt(c.ExecuteScalar())
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncIdotz_Check_SEQ", ex)
                Return -1
            End Try
        End Function

        ''' <summary>Sets mudtKey.intSEQ and intDDATE from the live slip matching the same key as
        ''' FncIdotz_Check_SEQ (the lowest SEQ if there are several); False when none.</summary>
        Public Function FncIdotz_SEQ_Get() As Boolean
            Try
                Using c = Cmd("SELECT SEQ, DDATE FROM IDOTZ WHERE" & C_DENP & "ORDER BY SEQ LIMIT 1", DenpArgs()),
                      rdr = c.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mudtKey.intSEQ = CInt(rdr.GetValue(0))
                    mudtKey.intDDATE = CInt(rdr.GetValue(1))
                    Return True
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncIdotz_SEQ_Get", ex)
                Return False
            End Try
        End Function

        ''' <summary>Reads the live lines (BGYO = 0) of slip mudtKey (company, processing date, store,
        ''' SEQ) in GYO order into mudtM(1..n) (mudtM(0) empty), sets mintM_Raed_Max = n and the
        ''' slip's KUBN, ATEN, DDATE and DENP into mudtKey. intLine is the index; intERR is 99999999
        ''' when the product is not in SYOHN for the slip's store. False when no line.</summary>
        Public Function FncIdotz_DATA_Get() As Boolean
            Dim lst As New List(Of Data_M) From {New Data_M}
            Try
                Using c = Cmd("SELECT A.*, CASE WHEN EXISTS (SELECT 1 FROM SYOHN S WHERE S.KAISYA = A.KAISYA" &
                              " AND S.TENPO = A.TENPO AND S.CD = A.JAN) THEN 0 ELSE 99999999 END AS ERR" &
                              " FROM IDOTZ A WHERE" & C_SLIP & "AND DELDATE = 0 AND BGYO = 0 ORDER BY GYO", SlipArgs()),
                      rdr = c.ExecuteReader()
                    While rdr.Read()
                        Dim udt As Data_M = clsCommDB.DBKit.ReadStruct(rdr, clsCommDB.DBKit.Cleared(Of Data_M)(), mdicAlias)
                        udt.intLine = lst.Count
                        lst.Add(udt)
                        If lst.Count = 2 Then
                            mudtKey.intKUBN = CInt(rdr("KUBN")) : mudtKey.intATEN = CInt(rdr("ATEN"))
                            mudtKey.intDDATE = CInt(rdr("DDATE")) : mudtKey.intDENP = CInt(rdr("DENP"))
                        End If
                    End While
                End Using
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncIdotz_DATA_Get", ex)
                lst.RemoveRange(1, lst.Count - 1)
            End Try
            mudtM = lst.ToArray()
            mintM_Raed_Max = lst.Count - 1
            Return mintM_Raed_Max > 0
        End Function
#End Region

#Region "SQL"
        ''' <summary>Runs the program's Oracle-flavoured SELECT (see fncToSQLite) and replaces dtb's
        ''' rows with its result. Columns dtb lacks are added: Decimal for numbers (as Oracle's
        ''' NUMBER), String otherwise, judged by the first value - so none is added from a result
        ''' without rows; text longer than a column's MaxLength is cut to fit.
        ''' Returns the row count, negative on error.</summary>
        Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, ByRef dtb As DataTable) As Integer
            Try
                Dim rows As New List(Of Object())
                Dim names As New List(Of String)
                Using c = Cmd(fncToSQLite(strSQL)), rdr = c.ExecuteReader()
                    For i As Integer = 0 To rdr.FieldCount - 1
                        names.Add(rdr.GetName(i))
                    Next
                    While rdr.Read()
                        Dim v(rdr.FieldCount - 1) As Object
                        rdr.GetValues(v)
                        rows.Add(v)
                    End While
                End Using

                If dtb Is Nothing Then dtb = New DataTable
                For i As Integer = 0 To names.Count - 1
                    If dtb.Columns.Contains(names(i)) OrElse rows.Count = 0 Then Continue For
                    Dim intCol As Integer = i
                    Dim objFirst = rows.Select(Function(r) r(intCol)).FirstOrDefault(Function(v) Not IsDBNull(v))
                    dtb.Columns.Add(names(i), If(TypeOf objFirst Is Long OrElse TypeOf objFirst Is Integer OrElse
                                                 TypeOf objFirst Is Double OrElse TypeOf objFirst Is Decimal,
                                                 GetType(Decimal), GetType(String)))
                Next

                dtb.Rows.Clear()
                dtb.BeginLoadData()
                For Each v In rows
                    Dim drw As DataRow = dtb.NewRow()
                    For i As Integer = 0 To names.Count - 1
                        Dim col As DataColumn = dtb.Columns(names(i))
                        If col.DataType Is GetType(String) AndAlso col.MaxLength > 0 AndAlso Not IsDBNull(v(i)) _
                                AndAlso v(i).ToString().Length > col.MaxLength Then
                            v(i) = v(i).ToString().Substring(0, col.MaxLength)
                        End If
                        drw(col) = v(i)
                    Next
                    dtb.Rows.Add(drw)
                Next
                dtb.EndLoadData()
                Return rows.Count
            Catch ex As Exception
                clsCommDB.DBKit.LogError("FncSQL_DataTable_EXEC", ex)
                Return -1
            End Try
        End Function

        ''' <summary>Turns the program's Oracle SQL into SQLite without touching the program's text:
        ''' NVL( becomes IFNULL(; when the SQL has (+) outer joins (one SELECT, FROM a comma list,
        ''' WHERE a plain AND list - what Oracle allows with (+)), each condition with "alias.col(+)"
        ''' moves, without the (+), into the ON clause of "LEFT JOIN table alias", the other
        ''' conditions stay in WHERE, and the tables without (+) stay in the FROM list ahead of the
        ''' LEFT JOINs. ORDER BY / GROUP BY stay at the end.</summary>
        Friend Shared Function fncToSQLite(ByVal strSQL As String) As String
            Const RO As System.Text.RegularExpressions.RegexOptions =
                System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Singleline
            Dim strOut As String = System.Text.RegularExpressions.Regex.Replace(strSQL, "\bNVL\s*\(", "IFNULL(", RO)
            If Not strOut.Contains("(+)") Then Return strOut

            Dim m = System.Text.RegularExpressions.Regex.Match(strOut,
                "^(?<head>.*?\bFROM\b)(?<from>.*?)\bWHERE\b(?<where>.*?)(?<tail>\b(?:ORDER|GROUP)\s+BY\b.*)?$", RO)
            If Not m.Success Then Return strOut

            ' Tables of the FROM list by alias (the last word; the table name when there is none).
            Dim lstTables As New List(Of KeyValuePair(Of String, String))
            For Each strT In m.Groups("from").Value.Split(","c)
                Dim strWords() As String = strT.Trim().Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                lstTables.Add(New KeyValuePair(Of String, String)(strWords(strWords.Length - 1), strT.Trim()))
            Next

            Dim dicOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim lstWhere As New List(Of String)
            For Each strCond In fncSplitAnd(m.Groups("where").Value)
                Dim mo = System.Text.RegularExpressions.Regex.Match(strCond, "(\w+)\s*\.\s*\w+\s*\(\+\)")
                If mo.Success Then
                    Dim strAlias As String = mo.Groups(1).Value
                    If Not dicOn.ContainsKey(strAlias) Then dicOn(strAlias) = New List(Of String)
                    dicOn(strAlias).Add(System.Text.RegularExpressions.Regex.Replace(strCond, "\s*\(\+\)", ""))
                Else
                    lstWhere.Add(strCond)
                End If
            Next

            Dim sb As New System.Text.StringBuilder(m.Groups("head").Value)
            sb.Append(" ").Append(String.Join(", ", lstTables.Where(Function(t) Not dicOn.ContainsKey(t.Key)).Select(Function(t) t.Value)))
            For Each t In lstTables.Where(Function(x) dicOn.ContainsKey(x.Key))
                sb.Append(" LEFT JOIN ").Append(t.Value).Append(" ON ").Append(String.Join(" AND ", dicOn(t.Key)))
            Next
            If lstWhere.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", lstWhere))
            Return sb.Append(" ").Append(m.Groups("tail").Value).ToString()
        End Function

        ''' <summary>Splits a WHERE text at its top-level ANDs, keeping "x BETWEEN a AND b",
        ''' parentheses and quoted text whole.</summary>
        Private Shared Function fncSplitAnd(ByVal strWhere As String) As List(Of String)
            Const RO As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnoreCase
            Dim lst As New List(Of String)
            Dim strCur As String = Nothing
            For Each strPart In System.Text.RegularExpressions.Regex.Split(strWhere, "\s+AND\s+", RO)
                strCur = If(strCur Is Nothing, strPart, strCur & " AND " & strPart)
                Dim blnOpen As Boolean =
                    strCur.Count(Function(ch) ch = "("c) <> strCur.Count(Function(ch) ch = ")"c) OrElse
                    strCur.Count(Function(ch) ch = "'"c) Mod 2 = 1 OrElse
                    System.Text.RegularExpressions.Regex.Matches(strCur, "\bBETWEEN\b", RO).Count >
                    System.Text.RegularExpressions.Regex.Matches(strCur, "\bAND\b", RO).Count
                If Not blnOpen Then lst.Add(strCur.Trim()) : strCur = Nothing
            Next
            If strCur IsNot Nothing Then lst.Add(strCur.Trim())
            Return lst.Where(Function(s) s <> "").ToList()
        End Function
#End Region

    End Class

End Namespace
