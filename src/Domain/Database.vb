Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain

    ' The record's SQLite database (connection string "AnaesthesiaRecord" in web.config). When its file is
    ' missing, the first use makes it from App_Data/AnaesthesiaRecord.sql. Values go in as @p0, @p1, ...
    Friend Module Database
        ''' <summary>
        ''' This lock serialises opening, so two first requests can't both find the file missing and
        ''' both run the creation script.
        ''' </summary>
        Private ReadOnly CreateLock As New Object

        Function Open() As SqliteConnection
            Dim appData As String = IO.Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data")
            Dim builder As New SqliteConnectionStringBuilder(Configuration.ConfigurationManager.ConnectionStrings("AnaesthesiaRecord").ConnectionString.Replace("|DataDirectory|", appData))
            Dim cn As New SqliteConnection(builder.ConnectionString)
            SyncLock CreateLock
                ' The file is checked before cn.Open(), because opening creates an empty file. The
                ' script then runs once, on this connection.
                Dim isNew As Boolean = Not IO.File.Exists(builder.DataSource)
                cn.Open()
                If isNew Then Execute(cn, IO.File.ReadAllText(IO.Path.Combine(appData, "AnaesthesiaRecord.sql")))
            End SyncLock
            Return cn
        End Function

        Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' Each call opens and disposes its own connection. Fill reads every row first, so the
            ' table is still usable after the Using block.
            Using cn As SqliteConnection = Open(), cmd As SqliteCommand = Command(cn, sql, values)
                Call New SqliteDataAdapter(cmd).Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' This takes the caller's connection so that several statements can share its transaction,
        ''' as the save and delete methods need.
        ''' </summary>
        Function Execute(ByVal cn As SqliteConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As SqliteCommand = Command(cn, sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Function LastInsertId(ByVal cn As SqliteConnection) As Long
            ' last_insert_rowid() reports only inserts made on this same connection, so it must be
            ' called on the connection that ran the INSERT.
            Using cmd As SqliteCommand = Command(cn, "SELECT last_insert_rowid()", {})
                Return CLng(cmd.ExecuteScalar())
            End Using
        End Function

        Private Function Command(ByVal cn As SqliteConnection, ByVal sql As String, ByVal values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                ' Value i is bound as @pi, so values(0) is @p0. Nothing goes in as DBNull and is
                ' stored as NULL.
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function
    End Module

End Namespace
