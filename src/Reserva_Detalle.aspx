<%@ Page AutoEventWireup="false" CodeBehind="Reserva_Detalle.aspx.vb" Inherits="QvFuerzaVenta.Reserva_Detalle" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<!DOCTYPE html>
<html>
<head><title>Reserva</title></head>
<body>
    <form id="form1" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <h3>Reserva</h3>
        <label>Cédula <asp:TextBox ID="txtCedulaID" runat="server" /></label>
        <label>Nombre <asp:TextBox ID="txtNombreID" runat="server" /></label>
        <label>Apellido <asp:TextBox ID="txtApellidoID" runat="server" /></label>
        <label>Pasaporte <asp:TextBox ID="txtPasaporteID" runat="server" /></label>
        <label>Teléfono <asp:TextBox ID="txtTelefonoID" runat="server" /></label>
        <label>Correo <input type="text" id="inpEmailID" runat="server" /></label>
        <label>Tipo de pasajero <select id="lstTipoPaxID" runat="server"></select></label>
        <label>Código de facturación <input type="text" id="txtCodFactClntID" runat="server" /></label>
        <label>Observaciones <textarea id="txtObsvID" runat="server"></textarea></label>
    </form>
</body>
</html>
