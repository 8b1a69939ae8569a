<%@ Page AutoEventWireup="false" CodeBehind="Ftu.aspx.vb" Inherits="QvFuerzaVenta.Ftu" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="ctr_header" %>
<%@ Register Src="~/ctr_footer.ascx" TagPrefix="uc" TagName="ctr_footer" %>
<!DOCTYPE html>
<html>
<head>
    <title>FTU</title>
    <style type="text/css">
        /* Hidden until FtuModalOpen or AlertModalOpen shows them with inline styles. */
        .modal { visibility: hidden; opacity: 0; position: fixed; top: 10%; left: 10%; right: 10%; background: #fff; border: 1px solid #999; padding: 1em; }
    </style>
</head>
<body id="ftuBodyID" runat="server">
    <form id="form1" runat="server">
        <uc:ctr_header ID="ctrHeaderID" runat="server" />
        <div id="myModal" runat="server">
            <h3>Generar FTU</h3>
            <label>Tarifa <input type="text" id="inpTarifaID" runat="server" /></label>
            <label>Comisión % <input type="text" id="inpComisionID" runat="server" /></label>
            <label>IVA <input type="text" id="inpIvaID" runat="server" /></label>
            <label>Tasa <input type="text" id="inpTasaID" runat="server" /></label>
            <label>Service fee <input type="text" id="inpServFeeID" runat="server" /></label>
            <label>IVA del service fee % <input type="text" id="inpIvaServFeeID" runat="server" value="16" /></label>
            <asp:Panel ID="pnlChkRutasID" runat="server">
                <label>Rutas <select id="lstRutasID" runat="server" multiple="true"></select></label>
            </asp:Panel>
            <label>Vigente hasta <input type="text" id="inpVigHastaID" runat="server" placeholder="yyyy-mm-dd" /></label>
            <label>Activo <input type="checkbox" id="chkActivoID" runat="server" checked="checked" /></label>
            <label>Observaciones <textarea id="txtObservID" runat="server"></textarea></label>
            <a id="lnkGenerarFtuID" runat="server" href="#">Generar</a>
        </div>
        <div id="dv_modalFadeID" runat="server"></div>

        <div id="FtuModalID" runat="server" class="modal">
            <a id="lnkCloseFtuID" runat="server" href="#">Cerrar</a>
            <h3>FTU N° <span id="lblNoFtuID" runat="server"></span></h3>
            <p>Fecha: <span id="lbldateFtuID" runat="server"></span></p>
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
            <p>Flash: <span id="lblComs_MontoFlasID" runat="server"></span></p>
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
            <asp:GridView ID="GrvRutaSelecID" runat="server" />
            <button id="btnGuardarFtuID" runat="server">Guardar</button>
            <button id="btnCancelarFtuID" runat="server" type="button" onclick="document.getElementById('FtuModalID').style.visibility = 'hidden'; return false;">Cancelar</button>
        </div>

        <div id="AlertModalID" runat="server" class="modal">
            <div id="dvAlertID" runat="server">
                <span id="lblAlertID" runat="server"></span>
                <button id="btnClosedvAlertID" runat="server">Cerrar</button>
            </div>
        </div>
        <uc:ctr_footer ID="ctrFooterID" runat="server" />
    </form>
</body>
</html>
