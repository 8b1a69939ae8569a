<%@ Control AutoEventWireup="false" CodeBehind="ctr_header.ascx.vb" Inherits="QvFuerzaVenta.ctr_header" %>
<nav class="navbar">
    <a href="Disponibilidad.aspx">Disponibilidad</a> |
    <a href="Reservas.aspx">Reservas</a> |
    <a href="Reportes.aspx">Reportes</a> |
    <a href="Ftu.aspx">FTU</a> |
    <a href="usuarios1.aspx">Usuarios</a>
</nav>
