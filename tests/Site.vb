''' <summary>
''' A copy of the site run by the start command (the page, fastcgi-mono-server4, nginx and the
''' stand-in for the item search service), stopped with TERM on Dispose.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Root is found by walking up from the test binaries until a folder holds the start script.
    ''' </summary>
    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    ''' <summary>
    ''' One client serves all instances. It bypasses any proxy and keeps redirects visible, so a
    ''' test can read a 302 and its Location header.
    ''' </summary>
    Public Shared ReadOnly Http As New HttpClient(New HttpClientHandler With {.UseProxy = False, .AllowAutoRedirect = False})
    Public ReadOnly Port As Integer
    Public ReadOnly StandInPid As Integer
    Private ReadOnly start As Process
    ''' <summary>
    ''' Holds Nothing when src is served directly; Dispose deletes the folder only when it is set.
    ''' </summary>
    Private ReadOnly copy As String

    ''' <summary>
    ''' The fixture's port. Tests that build their own copies use 18090, 18100 and 18110 so they do
    ''' not clash with it.
    ''' </summary>
    Public Sub New()
        Me.New(18080, Nothing)
    End Sub

    ''' <summary>With an autosearch value, serves a copy of src/ whose Web.config holds it.</summary>
    Friend Sub New(ByVal port As Integer, ByVal autosearch As String)
        Me.Port = port
        Dim siteRoot As String = Path.Combine(Root, "src")
        If autosearch IsNot Nothing Then
            ' The folder is named after the port, so copies on different ports never share files.
            ' Copy with overwrite reuses a folder left behind by an earlier run.
            copy = Path.Combine(Path.GetTempPath(), "site-" & port)
            Directory.CreateDirectory(Path.Combine(copy, "bin"))
            For Each name As String In {"rakutenweb.aspx", "card.gif", Path.Combine("bin", "rakutenwebservice.dll")}
                File.Copy(Path.Combine(siteRoot, name), Path.Combine(copy, name), True)
            Next
            ' Only the exact text key="autosearch" value="0" is replaced. If it is absent, the
            ' copy keeps whatever value src has.
            File.WriteAllText(Path.Combine(copy, "Web.config"), File.ReadAllText(Path.Combine(siteRoot, "Web.config")).Replace("key=""autosearch"" value=""0""", "key=""autosearch"" value=""" & autosearch & """"))
            siteRoot = copy
        End If
        Dim info As New ProcessStartInfo("bash", "start") With {.WorkingDirectory = Root, .UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("SITE") = siteRoot
        info.EnvironmentVariables("PORT") = port.ToString()
        start = Process.Start(info)
        Dim line As String = start.StandardOutput.ReadLine()
        Do Until line Is Nothing OrElse line.StartsWith("serving")
            If line.StartsWith("stand-in pid ") Then StandInPid = CInt(line.Substring(13))
            line = start.StandardOutput.ReadLine()
        Loop
        ' The rest of the output is drained in the background so that the script never blocks on a
        ' full pipe.
        start.StandardOutput.ReadToEndAsync()
        ' The page is polled up to 120 times, 500 ms apart, for about a minute. Connection
        ' failures arrive as AggregateException from Result and are simply retried, as are non-OK
        ' statuses.
        For attempt As Integer = 1 To 120
            Try
                If Http.GetAsync(Url("rakutenweb.aspx")).Result.StatusCode = HttpStatusCode.OK Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(500)
        Next
        ' Stops the started processes and removes the copy before reporting the timeout.
        Dispose()
        Throw New TimeoutException("the site did not start on port " & port)
    End Sub

    Public Function Url(ByVal path As String) As String
        Return "http://127.0.0.1:" & Port & "/" & path
    End Function

    Public Function GetPage(ByVal path As String) As String
        ' GetStringAsync fails on any non-success status. A redirect or a server error therefore
        ' fails the test instead of returning a body.
        Return Http.GetStringAsync(Url(path)).Result
    End Function

    ''' <summary>The text of Label1.</summary>
    Public Shared Function Label1(ByVal html As String) As String
        ' The lazy match takes the first Label1 span. The result is an empty string when the span
        ' is absent.
        Return Regex.Match(html, "<span id=""Label1"">(.*?)</span>").Groups(1).Value
    End Function

    ''' <summary>The names in the grid's links, in row order.</summary>
    Public Shared Function Names(ByVal html As String) As String()
        Return Regex.Matches(html, "target=""_blank"">(.*?)</A>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>An appSettings value of src/Web.config.</summary>
    Public Shared Function Setting(ByVal key As String) As String
        ' This always reads src/Web.config, never a copy, which holds only because copies differ
        ' from it solely in autosearch. First throws if the key is missing.
        Return XDocument.Load(Path.Combine(Root, "src", "Web.config")).Descendants("add").First(Function(a) a.@key = key).@value
    End Function

    Private Shared Function FindRoot(ByVal folder As String) As String
        Do Until File.Exists(Path.Combine(folder, "start"))
            ' Trimming the trailing separator makes GetDirectoryName step up one level instead of
            ' returning the same folder.
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sends TERM to the start process and then waits for both kill and start to exit. This
        ' happens before the copy is deleted, so the site no longer holds its files.
        Process.Start("kill", "-TERM " & start.Id).WaitForExit()
        start.WaitForExit()
        If copy IsNot Nothing Then Directory.Delete(copy, True)
    End Sub
End Class
