<%@ Page AutoEventWireup="false" CodeBehind="test.aspx.vb" Inherits="QvFuerzaVenta.test" %>
<!DOCTYPE html>
<html>
<head><title>Test</title></head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <asp:Calendar ID="Calendar1" runat="server" />
                <asp:Calendar ID="Calendar2" runat="server" />
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
