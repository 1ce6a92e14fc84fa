<%@ Page AutoEventWireup="false" CodeBehind="WebForm1.aspx.vb" Inherits="WebApplication5.WebForm1" %>
<%@ Register Assembly="ReportingStandIn" Namespace="GrapeCity.ActiveReports.Web" TagPrefix="reports" %>
<!DOCTYPE html>
<html>
<head>
    <title>WebForm1</title>
</head>
<body>
    <form id="form1" runat="server">
        <reports:WebViewer ID="WebViewer1" runat="server" />
    </form>
</body>
</html>
