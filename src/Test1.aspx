<%@ Page AutoEventWireup="false" CodeBehind="Test1.aspx.vb" Inherits="QvFuerzaVenta.Test1" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<%@ Register Src="~/ctr_footer.ascx" TagPrefix="uc" TagName="ctr_footer" %>
<!DOCTYPE html>
<html>
<head><title>Test1</title></head>
<body>
    <form id="form1" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <asp:TextBox ID="TextBox1" runat="server" />
        <select id="lstMultID" runat="server" multiple="true">
            <option>A</option>
            <option>B</option>
            <option>C</option>
            <option>D</option>
        </select>
        <asp:Button ID="Button1" runat="server" Text="Button" />
        <asp:Label ID="Label1" runat="server" />
        <a id="lnkTestID" runat="server" href="#">Ver</a>
        <div id="popup1" runat="server" style="visibility: hidden; opacity: 0;">
            <asp:Label ID="Label2" runat="server" />
        </div>
        <uc:ctr_footer ID="ctrFooterID" runat="server" />
    </form>
</body>
</html>
