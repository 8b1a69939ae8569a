<%@ Page AutoEventWireup="false" CodeBehind="Disponibilidad_Detalle.aspx.vb" Inherits="QvFuerzaVenta.Disponibilidad_Detalle" %>
<!DOCTYPE html>
<html>
<head><title>Pasajeros</title></head>
<body>
    <form id="frmGrv_DisponPaxID" runat="server">
        <asp:GridView ID="gvDisponPaxID" runat="server" />
        <asp:ScriptManager ID="ScriptManager1" runat="server" />
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <label>DNI <asp:TextBox ID="txtDniID" runat="server" AutoPostBack="true" /></label>
                <input type="text" id="inpDniID" runat="server" />
                <label>Nombres <asp:TextBox ID="txtNombresID" runat="server" /></label>
                <label>Apellidos <asp:TextBox ID="txtApellidoID" runat="server" /></label>
                <label>Pasaporte <asp:TextBox ID="txtPasaporteID" runat="server" /></label>
                <label>Teléfono <asp:TextBox ID="txtTelefonoID" runat="server" /></label>
                <label>Correo <input type="text" id="inpCorreoID" runat="server" /></label>
                <label>Tipo de pasajero <select id="lstTipoPaxID" runat="server"></select></label>
                <label>Código de facturación <input type="text" id="inpFctClntID" runat="server" /></label>
                <label>Observaciones <textarea id="inpObservID" runat="server"></textarea></label>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
