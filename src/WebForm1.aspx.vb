Imports System.IO
Imports System.Web
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Html
Imports GrapeCity.ActiveReports.Export.Html.Section
Imports GrapeCity.ActiveReports.Extensibility.Rendering
Imports GrapeCity.ActiveReports.Extensibility.Rendering.IO
Imports GrapeCity.ActiveReports.Extensibility.Rendering.SectionDocument
Imports GrapeCity.ActiveReports.Extensibility.Rendering.Components.Text


Public Class WebForm1
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The Request indexer searches the query string, form, cookies and server variables. Only
        ' a Task value containing "Print" runs the report.
        If Request("Task") IsNot Nothing Then
            If Request("Task").Contains("Print") Then


                Dim rpt As New SectionReport1
                Try
                    rpt.Run(False)
                Catch ex As Exception
                    ' The error text replaces any buffered output, and the return skips the
                    ' export. The exception's details go to the page's trace, not to the client.
                    Response.Clear()
                    Response.Write("<h1>Error running report:</h1>")
                    Trace.Warn("Report", "Error running report", ex)
                    Return
                End Try
                'Create the html pages here
                Response.Buffer = True
                Response.ClearContent()
                Response.ClearHeaders()
                Response.Cache.SetCacheability(HttpCacheability.NoCache)
                Response.ContentType = "text/HTML"

                Dim he As New HtmlExport()
                'We will create our HTML outputter
                Dim myHtmlOutputter As New MyCustomHtmlOutputter(Me.Context)

                ' mainPage is set only during this call, so the redirect must come after it.
                he.Export(rpt.Document, myHtmlOutputter, "")

                ' Redirect ends the response, so nothing after it runs.
                Response.Redirect("ReportOutput/" & Path.GetFileName(myHtmlOutputter.mainPage))
            End If
        End If
    End Sub

End Class
