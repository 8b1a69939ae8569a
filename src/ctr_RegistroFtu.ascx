<%@ Control AutoEventWireup="false" CodeBehind="ctr_RegistroFtu.ascx.vb" Inherits="QvFuerzaVenta.ctr_RegistroFtu" %>
<div id="ctrFtumodalID" runat="server" class="modal"></div>
