<%@ Page AutoEventWireup="false" CodeBehind="usuarios1.aspx.vb" Inherits="QvFuerzaVenta.usuarios1" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<%@ Register Src="~/ctr_footer.ascx" TagPrefix="uc" TagName="ctr_footer" %>
<!DOCTYPE html>
<html>
<head><title>Usuarios</title></head>
<body>
    <form id="frm_confUserID" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <h3>Usuarios</h3>
        <asp:GridView ID="GridView1" runat="server" />
        <uc:ctr_footer ID="ctrFooterID" runat="server" />
    </form>
</body>
</html>
