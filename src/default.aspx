<%@ Page Inherits="_Default" AutoEventWireup="false" %>
<%@ Register Src="UserControl/Menu.ascx" TagName="Menu" TagPrefix="uc" %>
<%@ Register Src="UserControl/Footer.ascx" TagName="Footer" TagPrefix="uc" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Inventory</title>
</head>
<body>
    <form id="form1" runat="server">
        <uc:Menu ID="menu" runat="server" />
        <div id="cpanel" runat="server"></div>
        <asp:Label ID="lh1" runat="server" Visible="false" />
        <asp:Label ID="lh2" runat="server" Visible="false" />
        <asp:Label ID="lh3" runat="server" Visible="false" />
        <asp:Label ID="lh4" runat="server" Visible="false" />
        <asp:Label ID="lh5" runat="server" Visible="false" />
        <asp:Label ID="lh6" runat="server" Visible="false" />
        <asp:Label ID="lh7" runat="server" Visible="false" />
        <asp:Label ID="lh8" runat="server" Visible="false" />
        <asp:Label ID="lh9" runat="server" Visible="false" />
        <asp:Label ID="lh10" runat="server" Visible="false" />
        <asp:Label ID="lh11" runat="server" Visible="false" />
        <h3><asp:Label ID="lb1" runat="server" /></h3>
        <div id="NotApprove" runat="server"></div>
        <h3><asp:Label ID="lb3" runat="server" /></h3>
        <div id="PODocument" runat="server"></div>
        <h3><asp:Label ID="lb2" runat="server" /></h3>
        <div id="OtherBranch" runat="server"></div>
        <uc:Footer ID="Footer1" runat="server" />
    </form>
</body>
</html>
