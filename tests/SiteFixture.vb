Imports System.Diagnostics
Imports System.IO

''' <summary>Starts the site with the README's start command on test ports and a fresh database.</summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' The port of this address is also passed to the start script as SITE_PORT, so the site
    ''' listens where Browser sends its requests.
    ''' </summary>
    Public Shared ReadOnly Root As New Uri("http://127.0.0.1:18080/")
    ''' <summary>
    ''' AddRecord writes through this string, and its port is passed to the start script as
    ''' SQL_PORT.
    ''' </summary>
    Public Const ConnectionString As String = "Data Source=127.0.0.1,14332;Initial Catalog=school;User ID=sa;Password=sa"
    ''' <summary>
    ''' Each run builds into its own folder, which Dispose removes.
    ''' </summary>
    Private ReadOnly outDir As String = Path.Combine(Path.GetTempPath(), "school-site-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim output As String = StartScript("")
        ' Startup counts as successful only if the script's output mentions login.aspx. Otherwise
        ' the script output is reported in the exception.
        If Not output.Contains("login.aspx") Then Throw New InvalidOperationException("start.sh: " & output)
    End Sub

    Private Function StartScript(ByVal args As String) As String
        ' Dispose runs the same script with the argument "stop".
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(DatabaseFixture.FindRoot(), "start.sh") & """ " & args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("OUT") = outDir
        info.EnvironmentVariables("SITE_PORT") = CStr(Root.Port)
        info.EnvironmentVariables("FCGI_PORT") = "19000"
        info.EnvironmentVariables("SQL_PORT") = New SqlClient.SqlConnectionStringBuilder(ConnectionString).DataSource.Split(","c)(1)
        Using p As Process = Process.Start(info)
            ' The output is read to the end before waiting, so a full output pipe cannot hold the
            ' script up.
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        StartScript("stop")
        Directory.Delete(outDir, True)
    End Sub
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
