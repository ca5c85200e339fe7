' Stand-in for SQL Server Express (System.Data.SqlClient), which can't be had here: just the members
' that XMLWriterDemo.ExportiereFluege calls. It opens no network connection; the catalog
' WorldWideWings is an SQLite database in memory, made from WorldWideWings.sql beside this file.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlClient
    Public Class SqlConnection
        Private Sqlite As SqliteConnection

        ''' <summary>
        ''' Ignores the connection string, unlike SqlClient, which parses it and rejects unknown
        ''' keywords.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
        End Sub

        Public Sub Open()
            ' Each Open builds a fresh in-memory database from the script; nothing written
            ' outlasts Close.
            Sqlite = XMLKlassen.Verbindung(":memory:", Function() New IO.StreamReader(GetType(SqlConnection).Assembly.GetManifestResourceStream("WorldWideWings.sql")).ReadToEnd())
        End Sub

        Public Function CreateCommand() As SqlCommand
            Return New SqlCommand(Sqlite.CreateCommand())
        End Function

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class SqlCommand
        Private ReadOnly Sqlite As SqliteCommand

        Friend Sub New(ByVal cmd As SqliteCommand)
            Sqlite = cmd
        End Sub

        Public Property CommandText() As String
            Get
                Return Sqlite.CommandText
            End Get
            Set(ByVal value As String)
                Sqlite.CommandText = value
            End Set
        End Property

        Public Function ExecuteReader() As SqlDataReader
            Return New SqlDataReader(Sqlite.ExecuteReader())
        End Function
    End Class

    Public Class SqlDataReader
        Private ReadOnly Sqlite As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Sqlite = reader
        End Sub

        Public Function Read() As Boolean
            Return Sqlite.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Sqlite(name)
            End Get
        End Property

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class
End Namespace
