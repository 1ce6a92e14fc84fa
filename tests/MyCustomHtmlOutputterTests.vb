Imports System.Web
Imports System.Web.Hosting
Imports GrapeCity.ActiveReports.Export.Html

Public Class MyCustomHtmlOutputterTests

    <Fact>
    Public Sub EachPieceLandsInReportOutputUnderANewNameWithItsKindsExtension()
        Dim siteFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim reportOutput As String = Path.Combine(siteFolder, "ReportOutput")
        Directory.CreateDirectory(reportOutput)
        ' These hosting keys make the runtime treat the temporary folder as the site root, so the
        ' test expects pieces to land in ReportOutput beneath it.
        AppDomain.CurrentDomain.SetData(".appPath", siteFolder & "/")
        AppDomain.CurrentDomain.SetData(".appVPath", "/")
        ' SimpleWorkerRequest gives a real HttpContext without a web server.
        Dim context As New HttpContext(New SimpleWorkerRequest("WebForm1.aspx", "", New StringWriter()))
        Dim outputter As New MyCustomHtmlOutputter(context)
        Dim output As IOutputHtml = outputter
        Try
            Dim written As New List(Of String)
            ' Kind 99 is no defined member, and the test expects such a kind to be written with
            ' .html.
            For Each piece In {(HtmlOutputKind.FramesetHtml, ".html"), (HtmlOutputKind.HtmlPage, ".html"),
                               (HtmlOutputKind.ImageJpg, ".jpg"), (HtmlOutputKind.ImagePng, ".png"),
                               (CType(99, HtmlOutputKind), ".html")}
                Dim content As Byte() = Text.Encoding.UTF8.GetBytes("piece " & piece.Item1.ToString())
                Dim stream As New MemoryStream()
                stream.Write(content, 0, content.Length) ' leaves the position at the end
                Dim filePath As String = output.OutputHtmlData(New HtmlOutputInfoArgs(piece.Item1, stream))

                Assert.Equal(reportOutput, Path.GetDirectoryName(filePath))
                ' The file name must be digits only, followed by the kind's extension; the
                ' backslash escapes the extension's leading dot.
                Assert.Matches("^\d+\" & piece.Item2 & "$", Path.GetFileName(filePath))
                ' The write left the position at the end, so matching bytes show that the
                ' outputter reads the stream from its start.
                Assert.Equal(content, File.ReadAllBytes(filePath))
                If piece.Item1 = HtmlOutputKind.HtmlPage Then Assert.Equal(filePath, outputter.mainPage)
                written.Add(filePath)
            Next
            ' Every piece needs a fresh name, so no piece overwrites another.
            Assert.Equal(written.Count, written.Distinct().Count())

            Dim bookmarks As New MemoryStream(New Byte() {1, 2, 3})
            ' Bookmarks yield Nothing, and the file count on the next line shows that no file was
            ' written for them.
            Assert.Null(output.OutputHtmlData(New HtmlOutputInfoArgs(HtmlOutputKind.BookmarksHtml, bookmarks)))
            Assert.Equal(written.Count, Directory.GetFiles(reportOutput).Length)

            Assert.Throws(Of ArgumentNullException)(Function() New MyCustomHtmlOutputter(Nothing))
        Finally
            Directory.Delete(siteFolder, True)
        End Try
    End Sub

End Class
