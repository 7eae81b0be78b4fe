<%@ Page AutoEventWireup="false" Inherits="AdHocTests.HostPage" %>
<%@ Register TagPrefix="ah" Namespace="Aspose.Report.AdHoc" Assembly="AsposeReportAdHoc" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Host</title>
</head>
<body>
    <form id="Form1" runat="server">
        <ah:AdHoc ID="ahMain" runat="server" />
        <asp:Label ID="lblOut" runat="server" />
        <asp:Label ID="lblData" runat="server" />
    </form>
</body>
</html>
