<%@ Page AutoEventWireup="false" Inherits="AdHoc.Output" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>AdHoc Output</title>
</head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:Panel ID="pnlHolder" runat="server">
            <asp:DataGrid ID="dgMain" runat="server" Font-Names="Tahoma" Font-Size="11px" />
        </asp:Panel>
    </form>
</body>
</html>
