' A stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which this platform lacks. It
' opens the data source as an SQLite database and hands the given SQL on to it unchanged.
Namespace OleDb

    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public WriteOnly Property Provider As String
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public WriteOnly Property DataSource As String
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

    Public Class OleDbConnection
        Public ConnectionString As String
        Friend Database As SqliteConnection

        ' Only the data source is passed on; SQLite has no database password.
        Public Sub Open()
            Dim keys As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Database = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = keys("Data Source"), .FailIfMissing = True}.ConnectionString)
            Database.Open()
            ' SQLite reads the file only on the first query, so a file that is not a database
            ' fails here, as a damaged one does in Jet.
            Using check As New SqliteCommand("Select Count(*) From sqlite_master;", Database)
                check.ExecuteScalar()
            End Using
        End Sub

        Public Sub Close()
            Database.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection

        Public Sub New(sql As String, connection As OleDbConnection)
            Me.sql = sql
            Me.connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Dim command As New SqliteCommand(sql, connection.Database)
            Return New OleDbDataReader(command, command.ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly command As SqliteCommand
        Private ReadOnly rows As SqliteDataReader

        Friend Sub New(command As SqliteCommand, rows As SqliteDataReader)
            Me.command = command
            Me.rows = rows
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return rows.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(i As Integer) As Object
            Get
                Return rows(i)
            End Get
        End Property

        Public Function Read() As Boolean
            Return rows.Read()
        End Function

        Public Function GetDouble(i As Integer) As Double
            Return rows.GetDouble(i)
        End Function

        Public Function GetString(i As Integer) As String
            Return rows.GetString(i)
        End Function

        Public Sub Close()
            rows.Close()
            command.Dispose()
        End Sub
    End Class

End Namespace
