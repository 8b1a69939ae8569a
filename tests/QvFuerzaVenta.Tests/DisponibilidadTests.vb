Imports System.Text.RegularExpressions

Public Class DisponibilidadTests

    <Fact>
    Public Sub Disponibilidad_ListaRutasYMonedas()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad.aspx")

        Assert.Equal({"1=Maracaibo/Caracas 09:35 a 10:40", "2=Caracas/Porlamar 13:10 a 14:00"}, pagina.Opciones("lstRutasID"))
        Assert.Equal({"1=VES", "2=USD"}, pagina.Opciones("lstMonedaID"))
    End Sub

    <Fact>
    Public Sub Disponibilidad_MuestraUnaTarjetaPorCupoDelDiaEnRutaActiva()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad.aspx")
        Dim tarjetas As String() = Regex.Matches(pagina.Html, "<li class='list-item'>.*?</li>").
            Select(Function(m) Pagina.Plano(m.Value)).ToArray()

        Assert.Equal(2, tarjetas.Length)
        Assert.Equal("09:35 Maracaibo/Caracas 6h 50m Directo 10:40 09:35 QL1001 N° Vuelo LOCA01 Localizador 12 Cupos Bs.F 120 Seleccionar Fecha Reserva: 30-05-2018", tarjetas(0))
        Assert.Contains("QL1003 N° Vuelo LOCB02 Localizador 7 Cupos USD 120", tarjetas(1))
        ' The Seleccionar link opens the block's detail through the page's own script.
        Assert.Contains("<a id='1' onclick='myFunction(this)'", pagina.Html)
        Assert.Matches("function myFunction\(enlace\) \{\s*window.location.href = 'Disponibilidad_Detalle.aspx\?id=' \+ enlace.id;", pagina.Html)
        Assert.Equal("image/png", Sitio.Tipo("img/la/laser_2.png"))
    End Sub

    <Fact>
    Public Sub DisponibilidadDetalle_MuestraLaFilaEnBlancoYLosTiposDePasajero()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad_Detalle.aspx?id=1")

        Assert.Equal("Dni Nombres Apellidos Pasaporte Telefono Correo Tipo_Pax CodFact_Clnt", pagina.Texto("gvDisponPaxID"))
        Assert.Equal(8, Regex.Matches(pagina.Html, "<td>&nbsp;</td>").Count)
        Assert.Equal({"1=Adulto", "2=Niño"}, pagina.Opciones("lstTipoPaxID"))
    End Sub

    <Fact>
    Public Sub DisponibilidadDetalle_CambiarElDniLlenaLosNombres()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad_Detalle.aspx?id=1")

        Dim respuesta As Pagina = pagina.EnviarParcial("UpdatePanel1", "txtDniID", "", "txtDniID", "12345678")

        Assert.Contains("|updatePanel|UpdatePanel1|", respuesta.Html)
        Assert.Contains("value=""TEST"" name=""txtNombresID""", respuesta.Html)
    End Sub
End Class
