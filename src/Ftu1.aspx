<%@ Page AutoEventWireup="false" CodeBehind="Ftu1.aspx.vb" Inherits="QvFuerzaVenta.Ftu1" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<!DOCTYPE html>
<html>
<head><title>FTU</title></head>
<body>
    <form id="formFtuID" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <div id="regForm" runat="server">
            <label>Tarifa <input type="text" id="inpTarifaID" runat="server" /></label>
            <label>Comisión % <input type="text" id="inpComisionID" runat="server" /></label>
            <label>IVA <input type="text" id="inpIvaID" runat="server" /></label>
            <label>Tasa <input type="text" id="inpTasaID" runat="server" /></label>
            <label>Comisión 2 % <input type="text" id="inpComision2ID" runat="server" /></label>
            <label>Service fee <input type="text" id="inpServFeeID" runat="server" /></label>
            <label>IVA del service fee % <input type="text" id="inpIvaServFeeID" runat="server" value="16" /></label>
            <asp:Panel ID="pnlChkRutasID" runat="server">
                <label>Rutas <select id="lstRutasID" runat="server" multiple="true"></select></label>
            </asp:Panel>
            <label>Línea aérea <select id="lstLaID" runat="server"></select></label>
            <label>Vigente hasta <input type="text" id="inpVigHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
            <label>Activo <input type="checkbox" id="chkActivoID" runat="server" checked="checked" /></label>
            <label>Observaciones <textarea id="txtObservID" runat="server"></textarea></label>
            <a id="lnkGenerarFtuID" runat="server" href="#">Generar</a>
        </div>
        <div>
            <h4>Cliente</h4>
            <p>Tarifa: <span id="lblClnt_TarifaID" runat="server"></span></p>
            <p>IVA: <span id="lblClnt_IvaID" runat="server"></span></p>
            <p>Tasa y comisión: <span id="lblClnt_TaxCmsID" runat="server"></span></p>
            <p>Total tarifa: <span id="lblClnt_TotalTfaID" runat="server"></span></p>
            <p>Service fee: <span id="lblClnt_ServFeeID" runat="server"></span></p>
            <p>IVA service fee: <span id="lblClnt_IvaServfeeID" runat="server"></span></p>
            <p>Total service fee: <span id="lblClnt_TotalServFeeID" runat="server"></span></p>
            <p>Total a facturar: <span id="lblClnt_TotalFactID" runat="server"></span></p>
            <h4>Proveedor</h4>
            <p>Monto neto: <span id="lblProv_MontoNtID" runat="server"></span></p>
            <p>Comisión: <span id="lblProv_ComsnID" runat="server"></span></p>
            <p>IVA comisión: <span id="lblProv_IvaComsnID" runat="server"></span></p>
            <p>Monto bruto: <span id="lblProv_MontoBrtID" runat="server"></span></p>
            <p>Total a pagar: <span id="lblProv_TotalPagarID" runat="server"></span></p>
            <h4>Comisiones</h4>
            <p>Cytabex: <span id="lblComs_MontoCytabexID" runat="server"></span></p>
            <p>QV: <span id="lblComs_MontoQvID" runat="server"></span></p>
            <p>Productos: <span id="lblComs_ProdctID" runat="server"></span></p>
            <p>Total: <span id="lblComs_TotalID" runat="server"></span></p>
            <table>
                <tr><th></th><th>Monto neto proveedor</th><th>Comisión</th></tr>
                <tr><th>Tarifa</th><td id="tdTfaTkt_MntNtProvID" runat="server"></td><td id="tdTfaTkt_ComsID" runat="server"></td></tr>
                <tr><th>IVA</th><td id="tdIvaTkt_MntNtProvID" runat="server"></td><td id="tdIvaTkt_ComsID" runat="server"></td></tr>
                <tr><th>Tasa</th><td id="tdTaxTkt_MntNtProvID" runat="server"></td><td id="tdTaxTkt_ComsID" runat="server"></td></tr>
                <tr><th>Total servicio</th><td id="tdTtlServ_MntNtProvID" runat="server"></td><td id="tdTtlServ_ComsID" runat="server"></td></tr>
                <tr><th>Total proveedor</th><td id="tdTtlProv_MntNtProvID" runat="server"></td><td id="tdTtlProv_ComsID" runat="server"></td></tr>
            </table>
            <p>Sub total tarifa: <span id="lbl_SubTotalTfaID" runat="server"></span></p>
            <p><span id="lbl_TotalSvFeeID" runat="server"></span></p>
            <p><span id="lbl_TotalTfaID" runat="server"></span></p>
        </div>
    </form>
</body>
</html>
