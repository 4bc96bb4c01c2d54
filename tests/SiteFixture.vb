''' <summary>
''' The site, started with serve/site.sh on its own ports for the tests that use it as a browser would.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public Const Port As Integer = 18080

    Public Sub New()
        Assert.Equal(0, Site("start"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Site("stop")
    End Sub

    Private Shared Function Site(command As String) As Integer
        Dim start As New ProcessStartInfo("bash", "serve/site.sh " & command) With {.WorkingDirectory = Root, .UseShellExecute = False}
        start.EnvironmentVariables("NS_PORT") = Port.ToString()
        start.EnvironmentVariables("NS_FASTCGI_PORT") = (Port + 1).ToString()
        Using process As Process = Process.Start(start)
            process.WaitForExit()
            Return process.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Runs SQL on the site's own database.
    ''' </summary>
    Public Sub Execute(sql As String)
        Call New TestDatabase(Path.Combine(Root, "src", "App_Data")).Execute(sql)
    End Sub

    ''' <summary>
    ''' Signs in through the stand-in with the query given, in a browser of its own.
    ''' </summary>
    Public Function SignIn(query As String) As HttpClient
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {
            .BaseAddress = New Uri("http://127.0.0.1:" & Port & "/")}
        Assert.Equal(HttpStatusCode.Found, client.GetAsync("SignIn.axd?" & query).Result.StatusCode)
        Return client
    End Function

    Public Shared Function Home(client As HttpClient) As String
        Return client.GetStringAsync("NS/Home.aspx").Result
    End Function

    ''' <summary>
    ''' The home page of a user signed in with the query given.
    ''' </summary>
    Public Function HomeOf(query As String) As String
        Return Home(SignIn(query))
    End Function

    ''' <summary>
    ''' The inner text of the element with the id given.
    ''' </summary>
    Public Shared Function TextOf(html As String, id As String) As String
        Return Regex.Match(html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value.Trim()
    End Function
End Class

<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
