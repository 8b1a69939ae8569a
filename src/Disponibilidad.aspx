<%@ Page AutoEventWireup="false" CodeBehind="Disponibilidad.aspx.vb" Inherits="QvFuerzaVenta.Disponibilidad" %>
<!DOCTYPE html>
<html>
<head>
    <title>Disponibilidad</title>
    <script type="text/javascript">
        // Opens the detail of the chosen seat block: the Seleccionar link's id is the block's id.
        function myFunction(enlace) {
            window.location.href = 'Disponibilidad_Detalle.aspx?id=' + enlace.id;
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <label>Fecha de vuelo <input type="text" id="inpFecFlyDesdeID" runat="server" placeholder="yyyy-mm-dd" /></label>
        <label>Ruta <select id="lstRutasID" runat="server"></select></label>
        <label>Moneda <select id="lstMonedaID" runat="server"></select></label>
        <ul class="list">
            <asp:PlaceHolder ID="plcHold_TestID" runat="server" />
        </ul>
    </form>
</body>
</html>
