' Stand-in for the reporting library's report viewer, which no registry here serves: a server
' control that a page can place. It shows no report.
Namespace GrapeCity.ActiveReports.Web

    Public Class WebViewer
        Inherits System.Web.UI.WebControls.WebControl
    End Class

End Namespace
