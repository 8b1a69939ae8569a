Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Each test opens a page of the site and checks what its HTML shows; the second test also writes
''' rows straight into the database that the site reads.
''' </summary>
Public Class DisponibilidadTests

    <Fact>
    Public Sub Disponibilidad_ListaRutasYMonedas()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad.aspx")

        Assert.Equal({"1=Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ", "2=Caracas/Porlamar 13:10 ARQ a 14:00 ARQ"}, pagina.Opciones("lstRutasID"))
        Assert.Equal({"1=VES", "2=USD"}, pagina.Opciones("lstMonedaID"))
    End Sub

    <Fact>
    Public Sub Disponibilidad_MuestraUnaTarjetaPorCupoDelDiaEnRutaActiva()
        ' Three blocks fly today, the third on the inactive route; the rows of datos/ flew in 2018.
        Dim id As Object
        Using cnx As New SqlConnection(Sitio.BaseDeDatos)
            cnx.Open()
            Dim cmd As New SqlCommand("INSERT INTO Fv_BloqCupos_CuposxLocalizador (str_localizador, int_la, str_vuelo, id_ruta, int_cupos, int_cuposRest, int_moneda, dt_fecReserva, id_statusxbloqueo) " &
                                      "VALUES ('LOCH01', 1, 'QL2001', 1, 20, 12, 1, @hoy, 1), ('LOCH02', 1, 'QL2003', 1, 10, 7, 2, @hoy, 1), ('LOCH03', 2, 'V02203', 2, 30, 30, 2, @hoy, 1)", cnx)
            ' @hoy is sent as yyyy-MM-dd text, and the id of LOCH01 is read back below so the test
            ' can find that block's Seleccionar link.
            cmd.Parameters.AddWithValue("@hoy", Today.ToString("yyyy-MM-dd"))
            cmd.ExecuteNonQuery()
            id = New SqlCommand("SELECT id FROM Fv_BloqCupos_CuposxLocalizador WHERE str_localizador = 'LOCH01'", cnx).ExecuteScalar()
        End Using
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad.aspx")
        Dim tarjetas As String() = Regex.Matches(pagina.Html, "<li class='list-item'>.*?</li>").
            Select(Function(m) Pagina.Plano(m.Value)).ToArray()

        Assert.Equal(2, tarjetas.Length)
        ' The card shows int_cuposRest (12), not int_cupos (20), shows moneda 1 as Bs.F, and shows
        ' the reservation date as dd-MM-yyyy.
        Assert.Equal("09:35 Maracaibo/Caracas 6h 50m Directo 10:40 09:35 QL2001 N° Vuelo LOCH01 Localizador 12 Cupos Bs.F 120 Seleccionar Fecha Reserva: " & Today.ToString("dd-MM-yyyy"), tarjetas(0))
        ' The second block shows its 7 remaining seats and shows moneda 2 as USD.
        Assert.Contains("QL2003 N° Vuelo LOCH02 Localizador 7 Cupos USD 120", tarjetas(1))
        ' The Seleccionar link opens the block's detail through the page's own script.
        Assert.Contains("<a id='" & id.ToString() & "' onclick='myFunction(this)'", pagina.Html)
        Assert.Matches("function myFunction\(enlace\) \{\s*window.location.href = 'Disponibilidad_Detalle.aspx\?id=' \+ enlace.id;", pagina.Html)
        ' The image under img/la must be served with the PNG content type.
        Assert.Equal("image/png", Sitio.Tipo("img/la/laser_2.png"))
    End Sub

    <Fact>
    Public Sub DisponibilidadDetalle_MuestraLaFilaEnBlancoYLosTiposDePasajero()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad_Detalle.aspx?id=1")

        Assert.Equal("Dni Nombres Apellidos Pasaporte Telefono Correo Tipo_Pax CodFact_Clnt", pagina.Texto("gvDisponPaxID"))
        ' Eight blank cells, one under each of the eight headings checked above, make up the
        ' single empty row of the grid.
        Assert.Equal(8, Regex.Matches(pagina.Html, "<td>&nbsp;</td>").Count)
        Assert.Equal({"1=Adulto", "2=Niño", "3=Infante"}, pagina.Opciones("lstTipoPaxID"))
    End Sub

    <Fact>
    Public Sub DisponibilidadDetalle_CambiarElDniLlenaLosNombres()
        Dim pagina As Pagina = Sitio.Abrir("Disponibilidad_Detalle.aspx?id=1")

        ' Changing the DNI triggers an asynchronous postback of UpdatePanel1, whose answer comes
        ' in the pipe-delimited delta format rather than as a full page.
        Dim respuesta As Pagina = pagina.EnviarParcial("UpdatePanel1", "txtDniID", "", "txtDniID", "12345678")

        Assert.Contains("|updatePanel|UpdatePanel1|", respuesta.Html)
        ' In the returned panel, the name field is filled in from DNI 12345678.
        Assert.Contains("value=""TEST"" name=""txtNombresID""", respuesta.Html)
    End Sub
End Class
