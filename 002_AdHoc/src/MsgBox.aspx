<%@ Page AutoEventWireup="false" Inherits="AdHoc.MsgBox" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Message</title>
</head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:Label ID="lblMsg1" runat="server" /><br />
        <asp:TextBox ID="txtMsg1" runat="server" TextMode="MultiLine" /><br />
        <asp:Button ID="cmdMsg1" runat="server" Text="Close" />
    </form>
</body>
</html>
