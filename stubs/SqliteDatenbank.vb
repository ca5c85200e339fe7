' Part of the stand-ins for SQL Server (SqlClient.vb) and the Jet OLE DB provider (OleDb.vb): both
' hand on to SQLite through Mono.Data.Sqlite and make their database from a readable SQL script.
Imports Mono.Data.Sqlite

Friend Module SqliteDatenbank
    ''' <summary>
    ''' Opens the SQLite database in datei (":memory:" for one that lives as long as the
    ''' connection). Where it does not exist yet, the script makes it first.
    ''' </summary>
    Function Verbindung(ByVal datei As String, ByVal skript As Func(Of String)) As SqliteConnection
        Dim neu As Boolean = datei = ":memory:" OrElse Not IO.File.Exists(datei)
        Dim conn As New SqliteConnection("Data Source=" & datei)
        conn.Open()
        If neu Then
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = skript()
                cmd.ExecuteNonQuery()
            End Using
        End If
        Return conn
    End Function
End Module
