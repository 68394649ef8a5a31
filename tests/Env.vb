' Test helpers: a fresh settings folder and database for every test, direct database access, and
' a host that runs the program in a process of its own (for the paths that end the program).
Public Module Env

    Public ReadOnly IniFile As String = IO.Path.Combine(AppDir, "INI", "clsCommDB.xml")
    Public ReadOnly ScreenFile As String = IO.Path.Combine(AppDir, "INI", "H0407MH_振替入力.xml")
    Public ReadOnly DbFile As String = IO.Path.Combine(AppDir, "DB", "H0407MH.db")

    ''' <summary>Restores both settings files, applies the change to the common settings, builds the
    ''' database from the schema and the sample data, and forgets earlier dialogs.</summary>
    Public Sub Reset(Optional change As Action(Of clsCommDB.mclsXml初期設定) = Nothing)
        For Each strName In {"clsCommDB.xml", "H0407MH_振替入力.xml"}
            IO.File.Copy(IO.Path.Combine(AppDir, "pristine", "INI", strName), IO.Path.Combine(AppDir, "INI", strName), True)
        Next
        If change IsNot Nothing Then
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(clsCommDB.mclsXml初期設定))
            Dim ini As clsCommDB.mclsXml初期設定
            Using sr As New IO.StreamReader(IniFile)
                ini = CType(xs.Deserialize(sr), clsCommDB.mclsXml初期設定)
            End Using
            change(ini)
            Using sw As New IO.StreamWriter(IniFile, False)
                xs.Serialize(sw, ini)
            End Using
        End If
        Mono.Data.Sqlite.SqliteConnection.ClearAllPools()
        IO.File.Delete(DbFile)
        Exec(IO.File.ReadAllText(IO.Path.Combine(AppDir, "DB", "schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(AppDir, "pristine", "sample_data.sql")))
        Messages.Clear()
        Answers.Clear()
        Dialog = Nothing
    End Sub

    Private Function Command(cnn As Mono.Data.Sqlite.SqliteConnection, strSQL As String, args As Object()) As Mono.Data.Sqlite.SqliteCommand
        Dim cmd As New Mono.Data.Sqlite.SqliteCommand(strSQL, cnn)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        Return cmd
    End Function

    ''' <summary>Runs SQL whose values are given as @p0, @p1 …</summary>
    Public Sub Exec(strSQL As String, ParamArray args As Object())
        Using cnn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile)
            cnn.Open()
            Command(cnn, strSQL, args).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Query(strSQL As String, ParamArray args As Object()) As DataTable
        Using cnn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile)
            cnn.Open()
            Dim dtb As New DataTable
            dtb.Load(Command(cnn, strSQL, args).ExecuteReader())
            Return dtb
        End Using
    End Function

    ''' <summary>Runs the program in a process of its own (this assembly's Main), answering its
    ''' message boxes; returns what they said, or Nothing when it did not end in time.</summary>
    Public Function RunProgram(Optional intTimeoutMs As Integer = 60000) As String
        Dim psi As New ProcessStartInfo("mono", """" & GetType(Env).Assembly.Location & """ run") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(intTimeoutMs) Then
                p.Kill()
                Return Nothing
            End If
            Return output.Result
        End Using
    End Function

End Module

Public Module Host

    ''' <summary>"run": starts the program as its start does, printing each message box's text.</summary>
    Public Function Main(args As String()) As Integer
        If args.Length = 0 OrElse args(0) <> "run" Then Return 1
        StartAnswering(True)
        Application.Run(New H0407MH.frmH0407MH())
        Return 0
    End Function

End Module
