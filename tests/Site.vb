Imports System.Diagnostics
Imports System.IO

''' <summary>
''' The site the page tests drive: a copy of src/ (its build, web.config, images and the database's
''' SQL, so a fresh database) served by the project's start.sh on a port of its own.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Default port, used by the parameterless constructor and as the default of Url.
    ''' </summary>
    Public Const Port As Integer = 8091
    ''' <summary>
    ''' The repository root, taken as two directories above the test assembly's base directory.
    ''' </summary>
    Public Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."))
    Public ReadOnly Root As String
    Private ReadOnly _host As Process

    Public Sub New()
        Me.New(Port, True)
    End Sub

    ''' <summary>A site on its own port; without sign-in, its web.config names no user or hospital code.</summary>
    Friend Sub New(ByVal onPort As Integer, ByVal signedIn As Boolean)
        ' Each port gets its own temp folder, wiped first so every site starts from a fresh copy.
        Root = Path.Combine(Path.GetTempPath(), "theatre-site-" & onPort)
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Dim src As String = Path.Combine(Repo, "src")
        For Each file As String In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim relative As String = file.Substring(src.Length + 1)
            ' AndAlso binds tighter than OrElse, so everything under obj is skipped, and App_Data
            ' files are skipped unless they end in .sql.
            If relative.StartsWith("obj") OrElse relative.StartsWith("App_Data") AndAlso Not relative.EndsWith(".sql") Then Continue For
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Root, relative)))
            System.IO.File.Copy(file, Path.Combine(Root, relative))
        Next
        If Not signedIn Then
            Dim config As String = Path.Combine(Root, "web.config")
            ' Strips every add element whose key is UserCode or HoCode.
            System.IO.File.WriteAllText(config, Text.RegularExpressions.Regex.Replace(System.IO.File.ReadAllText(config), "<add key=""(UserCode|HoCode)""[^>]*>", ""))
        End If
        ' start.sh gets the port and the copied root; SKIP_BUILD=1 goes into its environment.
        Dim start As New ProcessStartInfo("bash", Path.Combine(Repo, "start.sh") & " " & onPort & " " & Root) With {.UseShellExecute = False}
        start.EnvironmentVariables("SKIP_BUILD") = "1"
        _host = Process.Start(start)
        ' Polls every 500 ms for up to 90 seconds.
        Dim until As Date = Date.Now.AddSeconds(90)
        Do
            Threading.Thread.Sleep(500)
            Try
                Dim status As Integer = New Browser(onPort).Open("").Status
                ' Either 200 or 401 counts as up.
                If status = 200 OrElse status = 401 Then Exit Do
                ' Before the deadline, the filter below swallows this and loops again; after it,
                ' the bare Catch stops the host and rethrows.
                Throw New WebException("The site answers " & status)
            Catch ex As WebException When Date.Now < until
            Catch
                Dispose()
                Throw
            End Try
        Loop
    End Sub

    Public Shared Function Url(ByVal query As String, Optional ByVal onPort As Integer = Port) As String
        Return "http://127.0.0.1:" & onPort & "/Theatre/TheatreBookingBegning.aspx" & If(query = "", "", "?" & query)
    End Function

    ''' <summary>Runs SQL against the site's database and returns the result.</summary>
    Public Function Query(ByVal sql As String) As DataTable
        Dim result As New DataTable
        ' Opens a new connection per call to theatre.db inside the copied App_Data.
        Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Root, "App_Data", "theatre.db")),
              adapter As New Mono.Data.Sqlite.SqliteDataAdapter(sql, connection)
            adapter.Fill(result)
        End Using
        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sends SIGTERM via kill, then waits up to ten seconds for the host to exit.
        Process.Start("kill", "-TERM " & _host.Id).WaitForExit()
        _host.WaitForExit(10000)
    End Sub
End Class

''' <summary>
''' xUnit builds one Site for every test class in the "Site" collection and disposes it after they
''' all finish.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class
