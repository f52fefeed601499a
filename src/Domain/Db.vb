Imports System.Configuration
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The SQLite database named by the "TheatreDb" connection string. A relative file path is taken
    ''' from the application's folder. When the file is missing it is created from schema.sql and
    ''' seed.sql, which lie beside it.
    ''' </summary>
    Friend NotInheritable Class Db
        Private Shared ReadOnly _lock As New Object

        Private Sub New()
        End Sub

        Public Shared Function Open() As SqliteConnection
            Dim builder As New SqliteConnectionStringBuilder(ConfigurationManager.ConnectionStrings("TheatreDb").ConnectionString)
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, builder.DataSource)
            builder.DataSource = file
            Dim connection As New SqliteConnection(builder.ConnectionString)
            SyncLock _lock
                Dim isNew As Boolean = Not System.IO.File.Exists(file)
                connection.Open()
                If isNew Then
                    Dim folder As String = Path.GetDirectoryName(file)
                    Using command As New SqliteCommand(System.IO.File.ReadAllText(Path.Combine(folder, "schema.sql")) & System.IO.File.ReadAllText(Path.Combine(folder, "seed.sql")), connection)
                        command.ExecuteNonQuery()
                    End Using
                End If
            End SyncLock
            Return connection
        End Function

        ''' <summary>
        ''' A command whose values are the parameters @p0, @p1, ... in the order given.
        ''' </summary>
        Public Shared Function Command(ByVal connection As SqliteConnection, ByVal sql As String, ByVal ParamArray values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Shared Function Table(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim result As New DataTable
            Using connection As SqliteConnection = Open(), adapter As New SqliteDataAdapter(Command(connection, sql, values))
                adapter.Fill(result)
            End Using
            Return result
        End Function
    End Class
End Namespace
