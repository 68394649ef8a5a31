' Part of the stand-in for the maker's shared database library clsCommDB (no maker code):
' small helpers the stand-in database classes share. Friend only, so clsCommDB.dll shows nothing
' new to the program.
' Structures are mapped to columns by field name: an optional "m", a type prefix (int, lng, dec,
' str) and the column name, e.g. mdecDKIN <-> DKIN, lngJAN <-> JAN; fields without a column of
' that name (screen-only fields) are left alone.
Namespace Global.clsCommDB

    Friend NotInheritable Class DBKit

        Private Shared ReadOnly mrgxField As New System.Text.RegularExpressions.Regex("^m?(int|lng|dec|str)(\w+)$")

        ''' <summary>Opens the connection if needed and returns a command whose parameters are
        ''' given as name/value pairs: Cmd(cnn, "… @K …", "@K", 1).</summary>
        Friend Shared Function Cmd(ByVal cnn As Mono.Data.Sqlite.SqliteConnection, ByVal strSQL As String,
                                   ByVal ParamArray args() As Object) As Mono.Data.Sqlite.SqliteCommand
            If cnn.State <> ConnectionState.Open Then cnn.Open()
            Dim c As New Mono.Data.Sqlite.SqliteCommand(strSQL, cnn)
            For i As Integer = 0 To args.Length - 2 Step 2
                c.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return c
        End Function

        ''' <summary>Clears dtb (creating it with CD/NM when Nothing) and fills every column it has
        ''' from the same-named column of the query. Returns the row count, -1 on error.</summary>
        Friend Shared Function FillTable(ByRef dtb As DataTable, ByVal cnn As Mono.Data.Sqlite.SqliteConnection,
                                         ByVal strSQL As String, ByVal ParamArray args() As Object) As Integer
            Try
                If dtb Is Nothing Then
                    dtb = New DataTable
                    dtb.PrimaryKey = New DataColumn() {dtb.Columns.Add("CD", GetType(Integer))}
                    dtb.Columns.Add("NM", GetType(String))
                End If
                dtb.Rows.Clear()
                Using c = Cmd(cnn, strSQL, args), rdr = c.ExecuteReader()
                    While rdr.Read()
                        Dim drw As DataRow = dtb.NewRow()
                        For i As Integer = 0 To rdr.FieldCount - 1
                            If dtb.Columns.Contains(rdr.GetName(i)) Then drw(rdr.GetName(i)) = rdr.GetValue(i)
                        Next
                        dtb.Rows.Add(drw)
                    End While
                End Using
                Return dtb.Rows.Count
            Catch ex As Exception
                LogError("FillTable", ex)
                Return -1
            End Try
        End Function

        ''' <summary>Column name of a structure field, "" for fields outside the naming rule.</summary>
        Friend Shared Function ColumnOf(ByVal strField As String, ByVal aliases As Dictionary(Of String, String)) As String
            If aliases IsNot Nothing AndAlso aliases.ContainsKey(strField) Then Return aliases(strField)
            Dim m = mrgxField.Match(strField)
            Return If(m.Success, m.Groups(2).Value.ToUpperInvariant(), "")
        End Function

        ''' <summary>Copies the reader's current row into the fields of item that have a column.</summary>
        Friend Shared Function ReadStruct(Of T As Structure)(ByVal rdr As IDataRecord, ByVal item As T,
                                                             Optional ByVal aliases As Dictionary(Of String, String) = Nothing) As T
            Dim cols As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To rdr.FieldCount - 1
                cols(rdr.GetName(i)) = i
            Next
            Dim box As ValueType = item     ' ValueType, not Object: VB copies boxed values held in Object
            For Each f In GetType(T).GetFields()
                Dim i As Integer
                If cols.TryGetValue(ColumnOf(f.Name, aliases), i) AndAlso Not rdr.IsDBNull(i) Then
                    f.SetValue(box, Convert.ChangeType(rdr.GetValue(i), f.FieldType))
                End If
            Next
            Return CType(box, T)
        End Function

        ''' <summary>Column/value pairs of item's mapped fields (Nothing strings become "").</summary>
        Friend Shared Function StructValues(Of T As Structure)(ByVal item As T,
                                                               Optional ByVal aliases As Dictionary(Of String, String) = Nothing) As Dictionary(Of String, Object)
            Dim vals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each f In GetType(T).GetFields()
                Dim strCol As String = ColumnOf(f.Name, aliases)
                If strCol = "" Then Continue For
                Dim v As Object = f.GetValue(item)
                vals(strCol) = If(v Is Nothing AndAlso f.FieldType Is GetType(String), "", v)
            Next
            Return vals
        End Function

        ''' <summary>A structure with every string field "" instead of Nothing.</summary>
        Friend Shared Function Cleared(Of T As Structure)() As T
            Dim box As ValueType = New T
            For Each f In GetType(T).GetFields()
                If f.FieldType Is GetType(String) Then f.SetValue(box, "")
            Next
            Return CType(box, T)
        End Function

        ''' <summary>Today as yyyyMMdd.</summary>
        Friend Shared Function Today8() As Integer
            Return CInt(Date.Today.ToString("yyyyMMdd"))
        End Function

        Friend Shared Sub LogError(ByVal strWhere As String, ByVal ex As Exception)
            Console.Error.WriteLine("clsCommDB " & strWhere & ": " & ex.Message)
        End Sub

    End Class

End Namespace
