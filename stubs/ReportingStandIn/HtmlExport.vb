' Stand-in for the reporting library's HTML export, which no registry here serves: only the members
' that the site calls. It writes the laid-out document as one HTML page; no images, no bookmarks.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text

Namespace GrapeCity.ActiveReports.Export.Html

    Public Enum HtmlOutputKind
        BookmarksHtml
        FramesetHtml
        HtmlPage
        ImageJpg
        ImagePng
    End Enum

    Public Class HtmlOutputInfoArgs
        Public Sub New(ByVal outputKind As HtmlOutputKind, ByVal outputStream As Stream)
            Me.OutputKind = outputKind
            Me.OutputStream = outputStream
        End Sub

        Public ReadOnly Property OutputKind As HtmlOutputKind
        Public ReadOnly Property OutputStream As Stream
    End Class

    ''' <summary>Takes each piece that the export produces.</summary>
    Public Interface IOutputHtml
        Function OutputHtmlData(ByVal info As HtmlOutputInfoArgs) As String
        Sub Finish()
    End Interface

End Namespace

Namespace GrapeCity.ActiveReports.Export.Html.Section

    Public Class HtmlExport

        ''' <summary>
        ''' Hands the document to outputHandler as one HtmlPage, each page a box of its paper size
        ''' with each text HTML-encoded at its place, then calls Finish. The stand-in writes every
        ''' page, as an empty pageRange asks.
        ''' </summary>
        Public Sub Export(ByVal document As SectionDocument, ByVal outputHandler As IOutputHtml, ByVal pageRange As String)
            Dim html As New StringBuilder("<html><head><meta charset=""utf-8""></head><body>")
            For Each page As Page In document.Pages
                html.AppendFormat(CultureInfo.InvariantCulture, "<div style=""position:relative;width:{0}in;height:{1}in"">", page.Width, page.Height)
                For Each item As PageText In page.Items
                    html.AppendFormat(CultureInfo.InvariantCulture, "<div style=""position:absolute;left:{0}in;top:{1}in;width:{2}in;height:{3}in"">{4}</div>",
                                      item.Left, item.Top, item.Width, item.Height, WebUtility.HtmlEncode(item.Text))
                Next
                html.Append("</div>")
            Next
            html.Append("</body></html>")
            Using stream As New MemoryStream(Encoding.UTF8.GetBytes(html.ToString()))
                outputHandler.OutputHtmlData(New HtmlOutputInfoArgs(HtmlOutputKind.HtmlPage, stream))
            End Using
            outputHandler.Finish()
        End Sub

    End Class

End Namespace
