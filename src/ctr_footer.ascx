<%@ Control AutoEventWireup="false" CodeBehind="ctr_footer.ascx.vb" Inherits="QvFuerzaVenta.ctr_footer" %>
<footer class="footer">QvFuerzaVenta - Fuerza de Venta</footer>
