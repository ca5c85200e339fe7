' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb), which Mono does not implement and
' this host does not have: just the members that ADONET.vb and ADONET_Hilfsroutinen.vb call. It
' works on an SQLite database in the file that the connection string's Data Source names; where
' that file is missing, it is made from the SQL script of the same name beside it (EDVShop.sql), and
' changes persist in it as they would in the .mdb.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        ''' <summary>
        ''' The SQLite connection is opened here already; Open has nothing left to do.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim cs As New Common.DbConnectionStringBuilder()
            cs.ConnectionString = connectionString
            ' SQLite does not read backslashes as separators.
            Dim datei As String = CStr(cs("Data Source")).Replace("\"c, "/"c)
            Sqlite = XMLKlassen.Verbindung(datei, Function() IO.File.ReadAllText(IO.Path.ChangeExtension(datei, ".sql")))
        End Sub

        Public Sub Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Sqlite As SqliteDataAdapter

        Public Sub New(ByVal sql As String, ByVal connectionString As String)
            Me.New(sql, New OleDbConnection(connectionString))
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            Sqlite = New SqliteDataAdapter(sql, conn.Sqlite)
        End Sub

        Public Function Fill(ByVal ds As DataSet, ByVal table As String) As Integer
            Return Sqlite.Fill(ds, table)
        End Function

        Public Function Update(ByVal ds As DataSet, ByVal table As String) As Integer
            Return Sqlite.Update(ds, table)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly Sqlite As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Sqlite = New SqliteCommandBuilder(adapter.Sqlite)
        End Sub

        Public Function GetInsertCommand() As Common.DbCommand
            Return Sqlite.GetInsertCommand()
        End Function

        Public Function GetDeleteCommand() As Common.DbCommand
            Return Sqlite.GetDeleteCommand()
        End Function

        Public Function GetUpdateCommand() As Common.DbCommand
            Return Sqlite.GetUpdateCommand()
        End Function
    End Class
End Namespace
