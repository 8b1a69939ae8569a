<%@ Page AutoEventWireup="false" CodeBehind="Reportes.aspx.vb" Inherits="QvFuerzaVenta.Reportes" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<%@ Register Src="~/ctr_footer.ascx" TagPrefix="uc" TagName="ctr_footer" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title>Reporte de bloqueos</title></head>
<body>
    <form id="form1" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <h3>Reporte de bloqueos</h3>
        <label>Estatus <select id="lstEstatusID" runat="server"></select></label>
        <label>Vuelo desde <input type="text" id="inpFecFlyDesdeID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Vuelo hasta <input type="text" id="inpFecFlyHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Registro desde <input type="text" id="inpFecRegDesdeID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Registro hasta <input type="text" id="inpFecRegHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <button id="btnConsultaRptID" runat="server">Consultar</button>
        <asp:GridView ID="GrvRptCuposID" runat="server" />
        <uc:ctr_footer ID="ctrFooterID" runat="server" />
    </form>
</body>
</html>
