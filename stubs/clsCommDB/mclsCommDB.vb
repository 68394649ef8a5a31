' Stand-in for the maker's shared database class clsCommDB.mclsCommDB, written for this project.
' It reads the common settings file INI\clsCommDB.xml, holds the connection to the SQLite database
' that stands in for the field's Oracle server (created from DB\schema.sql when missing), writes the
' settings back at the end and hands out slip numbers from the counter table DENPSEQ.
Namespace Global.clsCommDB

    ''' <summary>The common settings, one string per entry as the settings file holds them.</summary>
    Public Class mclsXml初期設定
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "1"
        Public Xml端末 As String = "1"
        Public Xml担当者 As String = "0"
        Public Xml担当Level As String = "0"
        Public Xml処理店舗 As String = "99999"
        Public Xml伝票変更Pass As String = "0"
        Public Xml実行chk As String = "1"
        Public Xml下代表示 As String = "1"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "0"
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlLockDate_SDate As String = "0"
        Public XmlLockDate_DDate As String = "0"
        Public XmlDB As String = "DB/H0407MH.db"
    End Class

    Public Class mclsCommDB

        Public Const C_FILE_INI As String = "INI/clsCommDB.xml"
        Public Const C_FILE_SCHEMA As String = "DB/schema.sql"

        Public mcnnMate As Mono.Data.Sqlite.SqliteConnection
        Public gintSYS_TYPE As Integer = 0
        Public Xml初期設定 As mclsXml初期設定
        Public mintIdotzSEQ_999 As Integer

        Private mstrAplPath As String

        ''' <summary>Reads the settings and points a new, closed connection at the database file.
        ''' Settings that can't be read leave Xml初期設定 Nothing and the connection without a file.</summary>
        Public Sub New()
            mstrAplPath = IO.Path.GetDirectoryName(GetType(mclsCommDB).Assembly.Location)
            mcnnMate = New Mono.Data.Sqlite.SqliteConnection()
            Try
                Dim xs As New Xml.Serialization.XmlSerializer(GetType(mclsXml初期設定))
                Using sr As New IO.StreamReader(IO.Path.Combine(mstrAplPath, C_FILE_INI), Text.Encoding.UTF8)
                    Xml初期設定 = CType(xs.Deserialize(sr), mclsXml初期設定)
                End Using
            Catch ex As Exception
                Xml初期設定 = Nothing
                Exit Sub
            End Try

            Dim strDB As String = IO.Path.Combine(mstrAplPath, Xml初期設定.XmlDB.Replace("\", "/"))
            Dim blnNew As Boolean = Not IO.File.Exists(strDB)
            mcnnMate.ConnectionString = "Data Source=" & strDB
            If blnNew Then
                Using cmd = DBKit.Cmd(mcnnMate, IO.File.ReadAllText(IO.Path.Combine(mstrAplPath, C_FILE_SCHEMA)))
                    cmd.ExecuteNonQuery()
                End Using
                mcnnMate.Close()
            End If
        End Sub

        ''' <summary>Writes the settings (staff, level, CSV path and the rest) back to the file.</summary>
        Public Sub psb共通終了()
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(mclsXml初期設定))
            Using sw As New IO.StreamWriter(IO.Path.Combine(mstrAplPath, C_FILE_INI), False, New Text.UTF8Encoding(False))
                xs.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Takes the next slip number of the company from DENPSEQ into mintIdotzSEQ_999
        ''' (1 after 99999999).</summary>
        Public Sub pfcGetIdotzSEQ_999()
            Using cmd = DBKit.Cmd(mcnnMate, "INSERT INTO DENPSEQ (KAISYA, IDOTZ_SEQ) VALUES (@K, 1) ON CONFLICT (KAISYA) DO UPDATE" &
                    " SET IDOTZ_SEQ = CASE WHEN IDOTZ_SEQ >= 99999999 THEN 1 ELSE IDOTZ_SEQ + 1 END RETURNING IDOTZ_SEQ",
                    "@K", CInt(Val(Xml初期設定.Xml会社)))
                mintIdotzSEQ_999 = CInt(cmd.ExecuteScalar())
            End Using
        End Sub

    End Class

End Namespace
