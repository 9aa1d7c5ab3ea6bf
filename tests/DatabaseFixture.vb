Imports System.Configuration
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets

' The site tests write evaluation records through ClsPublic.StrConn, which the data tests read too.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the SQL Server stand-in on a fresh database file at the address and port of strconn.</summary>
Public Class DatabaseFixture
    Implements IDisposable

    Private ReadOnly server As Process
    Private ReadOnly dbFile As String

    Public Sub New()
        ' The Data Source of strconn must be written as "host,port". Without a comma, reading
        ' index (1) throws.
        Dim source As String = New SqlClient.SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings("strconn").ConnectionString).DataSource
        Dim host As String = source.Split(","c)(0)
        Dim port As String = source.Split(","c)(1)
        Dim root As String = FindRoot()
        ' A GUID gives each run its own database file, which Dispose deletes.
        dbFile = Path.Combine(Path.GetTempPath(), "school-test-" & Guid.NewGuid().ToString("N") & ".db")
        ' dotnet runs SqlServer.dll with the host, port, database file and schema path. Each path
        ' is quoted so that spaces in it survive.
        Dim info As New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} {2} ""{3}"" ""{4}""",
            Path.Combine(root, "stubs", "SqlServer", "bin", "SqlServer.dll"), host, port, dbFile, Path.Combine(root, "001_part", "sql", "schema.sql")))
        info.UseShellExecute = False
        server = Process.Start(info)
        ' The loop waits up to 200 × 100 ms, about 20 seconds, for the port to accept a
        ' connection. If it never does, the constructor returns anyway and tests fail when they
        ' connect.
        For attempt As Integer = 1 To 200
            Try
                Using c As New TcpClient(host, CInt(port))
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Shared Function FindRoot() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' The search climbs from the test output folder to the first parent folder that holds
        ' README.md.
        While Not File.Exists(Path.Combine(dir, "README.md"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return dir
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process is killed and waited on before the delete, so the server has released the
        ' file.
        server.Kill()
        server.WaitForExit()
        File.Delete(dbFile)
    End Sub
End Class

''' <summary>
''' Tests marked Collection("db") share one DatabaseFixture, and so one server and one database.
''' </summary>
<CollectionDefinition("db")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of DatabaseFixture)
End Class

