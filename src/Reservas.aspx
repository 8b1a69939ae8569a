<%@ Page AutoEventWireup="false" CodeBehind="Reservas.aspx.vb" Inherits="QvFuerzaVenta.Reservas" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<!DOCTYPE html>
<html>
<head><title>Reservas</title></head>
<body>
    <form id="form1" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <h3>Reservas</h3>
        <label>Bloqueo <select id="lstBloqRsvID" runat="server"></select></label>
        <label>Estatus <select id="lstEstatusID" runat="server"></select></label>
        <label>Vuelo desde <input type="text" id="inpFecFlyDesdeID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Vuelo hasta <input type="text" id="inpFecFlyHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Registro desde <input type="text" id="inpFecRegDesdeID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Registro hasta <input type="text" id="inpFecRegHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <button id="btnConsultaID" runat="server">Consultar</button>
        <asp:GridView ID="GrvCuposRsvID" runat="server">
            <Columns>
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:LinkButton ID="lnkEditRegID" runat="server" CommandName="editReg" CommandArgument='<%# Eval("id") %>' Text="Ver" />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </form>
</body>
</html>
