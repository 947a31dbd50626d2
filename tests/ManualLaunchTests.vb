Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Serves a copy of src/ with tests/session.aspx through serve.sh, and stops it, whole tree, at the end.</summary>
Public Class Host
    Implements IDisposable

    Public ReadOnly BaseUrl As String
    Private ReadOnly Server As Process
    ''' <summary>
    ''' Holds the copied site and is handed to the server as TMPDIR, so anything the server writes
    ''' there is removed with the folder in Dispose.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateTempSubdirectory().FullName

    Public Sub New()
        Dim root As String = AppContext.BaseDirectory
        ' Walks up from the test binary folder, one parent at a time, until it reaches the folder
        ' that holds serve.sh, and treats that as the repository root.
        Do Until File.Exists(Path.Combine(root, "serve.sh"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim site As String = Path.Combine(Folder, "site")
        FileIO.FileSystem.CopyDirectory(Path.Combine(root, "src"), site)
        File.Copy(Path.Combine(root, "tests", "session.aspx"), Path.Combine(site, "session.aspx"))
        ' Binding to port 0 makes the OS choose a free loopback port; the listener is stopped
        ' straight away so serve.sh can bind that port itself.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        BaseUrl = "http://127.0.0.1:" & port & "/"
        Dim start As New ProcessStartInfo("bash")
        start.ArgumentList.Add(Path.Combine(root, "serve.sh"))
        start.ArgumentList.Add(site)
        start.ArgumentList.Add(port.ToString())
        start.Environment("TMPDIR") = Folder
        Server = Process.Start(start)
        Using client As New HttpClient()
            ' Polls the jQuery file up to 60 times, one second apart; failed connections surface
            ' from .Result as AggregateException and are ignored. If the site never answers, the
            ' constructor still returns and the tests fail on their own requests.
            For attempt As Integer = 1 To 60
                Try
                    If client.GetAsync(BaseUrl & "App_JScript/jquery-1.12.4.min.js").Result.IsSuccessStatusCode Then Exit For
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(1000)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) ends the whole tree under the bash process, not only bash, so the server it
        ' started does not outlive the tests.
        Server.Kill(True)
        Server.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Class ManualLaunchTests
    Implements IClassFixture(Of Host)

    Private ReadOnly Site As Host

    Public Sub New(site As Host)
        Me.Site = site
    End Sub

    ' Fills the session through session.aspx, then posts the page back as processManualLaunch() does.
    Private Function Launch(query As String) As String
        Using client As New HttpClient() With {.Timeout = TimeSpan.FromMinutes(2)}
            ' The same HttpClient makes every request here, so the session cookie set by
            ' session.aspx is sent with the GET and the postback that follow.
            client.GetStringAsync(Site.BaseUrl & "session.aspx?" & query).Wait()
            Dim page As String = client.GetStringAsync(Site.BaseUrl & "processwrslmanuallaunch.aspx").Result
            Dim form As New Dictionary(Of String, String) From {{"__EVENTTARGET", "ProcessManualLaunch"}, {"__EVENTARGUMENT", ""}}
            For Each name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
                ' Reads each hidden field's value out of the page HTML and decodes its entities;
                ' if a field is missing, the match fails and the value posted is an empty string.
                form(name) = WebUtility.HtmlDecode(Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value)
            Next
            Dim response = client.PostAsync(Site.BaseUrl & "processwrslmanuallaunch.aspx", New FormUrlEncodedContent(form)).Result
            Return response.Content.ReadAsStringAsync().Result
        End Using
    End Function

    <Fact>
    Public Sub PostBackOpensTabWithSessionValuesInOrder()
        Dim query As String = "WRSL_P1=user&WRSL_P2=" & Uri.EscapeDataString("O'Brien\x") & "&WRSL_RemoteConnectionType=ssh" &
            "&WRSL_HostName=host1&WRSL_KeySleep=250&SessionRecordingID=42&WRSL_FileTransfer=true"
        Assert.Contains("parent.openRSLTab('user','O\u0027Brien\\x','ssh','host1','250','42','true');", Launch(query))
    End Sub

    <Fact>
    Public Sub EmptySessionGivesEmptyStrings()
        ' With nothing stored in the session, every one of the seven arguments is rendered as an
        ' empty string.
        Assert.Contains("parent.openRSLTab('','','','','','','');", Launch(""))
    End Sub

    <Fact>
    Public Sub ServesJQuery()
        Using client As New HttpClient()
            Assert.Contains("jQuery v1.12.4", client.GetStringAsync(Site.BaseUrl & "App_JScript/jquery-1.12.4.min.js").Result)
        End Using
    End Sub
End Class
