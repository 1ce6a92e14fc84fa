Imports System.Net

''' <summary>
''' Requests to the site as run-tests.sh starts it (start-site.sh, on SITE_PORT or 8080). Both tests
''' are in one class, so they run one after the other and the files in ReportOutput can be counted.
''' </summary>
Public Class SiteTests

    Private Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("SITE_PORT"), "8080") & "/"
    ''' <summary>
    ''' The tests expect the site's exported files here: four folders up from the test assembly's
    ''' folder, then src/ReportOutput.
    ''' </summary>
    Private Shared ReadOnly ReportOutput As String =
        Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "ReportOutput")

    Private Shared Function Fetch(ByVal relativeUrl As String) As HttpWebResponse
        Dim request As HttpWebRequest = CType(WebRequest.Create(Site & relativeUrl), HttpWebRequest)
        ' Redirects are not followed, so the 302 and its Location header can be checked.
        request.AllowAutoRedirect = False
        ' GetResponse throws WebException on error statuses, so such a response fails the test
        ' instead of returning.
        Return CType(request.GetResponse(), HttpWebResponse)
    End Function

    Private Shared Function Body(ByVal response As HttpWebResponse) As String
        Using reader As New StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub PrintRedirectsToTheExportedPageShowingTheReport()
        Dim location As String
        Using response As HttpWebResponse = Fetch("WebForm1.aspx?Task=Print")
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            location = response.Headers("Location")
        End Using
        Assert.Matches("^/ReportOutput/\d+\.html$", location)

        ' Site already ends with a slash, so the Location's leading slash is dropped.
        Using page As HttpWebResponse = Fetch(location.Substring(1))
            Assert.Contains(">TEST</div>", Body(page))
        End Using
    End Sub

    <Fact>
    Public Sub TaskWithoutPrintShowsTheFormAndWritesNoFile()
        Dim filesBefore As Integer = Directory.GetFiles(ReportOutput).Length
        ' The lowercase print checks that only Task=Print, matched by case, triggers an export.
        For Each url In {"WebForm1.aspx", "WebForm1.aspx?Task=print"}
            Using response As HttpWebResponse = Fetch(url)
                Assert.Equal(HttpStatusCode.OK, response.StatusCode)
                Dim html As String = Body(response)
                Assert.Contains("id=""form1""", html)
                Assert.Contains("id=""WebViewer1""", html)
            End Using
        Next
        ' An unchanged count shows that neither request exported anything.
        Assert.Equal(filesBefore, Directory.GetFiles(ReportOutput).Length)
    End Sub

End Class
