<%@ Page AutoEventWireup="false" Inherits="AdHoc._Default" %>
<%@ Register TagPrefix="ah" Namespace="Aspose.Report.AdHoc" Assembly="AsposeReportAdHoc" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>AdHoc</title>
</head>
<body>
    <form id="Form1" method="post" runat="server">
        <asp:Panel ID="pnlHolder" runat="server">
            <ah:AdHoc ID="ahMain" runat="server" />
        </asp:Panel>
        <asp:Button ID="cmdShow" runat="server" Text="Show SQL" />
        <asp:Button ID="cmdHide" runat="server" Text="Hide SQL" />
        <asp:Button ID="cmdOut7" runat="server" Text="Parse SQL Statement" />
        <br />
        <asp:Button ID="cmdOut1" runat="server" Text="Select Statement" Visible="false" />
        <asp:Button ID="cmdOut2" runat="server" Text="Where Statement" Visible="false" />
        <asp:Button ID="cmdOut3" runat="server" Text="Order By Statement" Visible="false" />
        <br />
        <asp:Button ID="cmdOut4" runat="server" Text="Row Filter Statement" Visible="false" />
        <asp:Button ID="cmdOut5" runat="server" Text="Full SQL Statement" Visible="false" />
        <asp:Button ID="cmdOut6" runat="server" Text="Human-Readable Where Statement" Visible="false" />
        <br />
        <asp:Label ID="lblOut2" runat="server" Text="Export the filtered rows:" Visible="false" />
        <asp:Button ID="cmdOut8" runat="server" Text="Export to Excel" Visible="false" />
        <asp:Button ID="cmdOut9" runat="server" Text="Export to Word" Visible="false" />
    </form>
</body>
</html>
