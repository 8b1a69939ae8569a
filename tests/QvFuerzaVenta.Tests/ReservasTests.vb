Imports System.Text.RegularExpressions

Public Class ReservasTests

    ''' <summary>
    ''' These are the status options expected in lstEstatusID, in the "value=text" form that
    ''' Pagina.Opciones returns. Reportes and Reservas expect the same list.
    ''' </summary>
    Private Shared ReadOnly Estatus As String() = {"Todos=Todos", "1=Activo", "2=Vendido", "4=Anulado"}

    ' The text of each row of the grid.
    Private Shared Function FilasDe(pagina As Pagina, grid As String) As String()
        ' Cuts the HTML at the grid's id so that only rows from there on are matched, and Skip(1)
        ' drops the header row. If the id is absent, IndexOf gives -1 and Substring throws.
        Return Regex.Matches(pagina.Html.Substring(pagina.Html.IndexOf("id=""" & grid & """")), "<tr>(.*?)</tr>", RegexOptions.Singleline).
            Skip(1).Select(Function(m) Pagina.Plano(m.Groups(1).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Each query opens the page fresh and posts the filter pairs with __EVENTTARGET set to the
    ''' button, so the hidden fields come from that page and no earlier filter carries over.
    ''' </summary>
    Private Shared Function Consultar(pagina As String, boton As String, ParamArray filtro() As String) As Pagina
        Return Sitio.Abrir(pagina).Enviar(filtro.Concat({"__EVENTTARGET", boton}).ToArray())
    End Function

    <Fact>
    Public Sub Reportes_FiltraLosBloqueosPorEstatusYFechas()
        Assert.Equal(Estatus, Sitio.Abrir("Reportes.aspx").Opciones("lstEstatusID"))

        ' Active blocks whose flight date falls in the two-day range: blocks 1 and 4.
        Dim pagina As Pagina = Consultar("Reportes.aspx", "btnConsultaRptID", "lstEstatusID", "1", "inpFecFlyDesdeID", "2018-05-30", "inpFecFlyHastaID", "2018-05-31")
        Dim filas As String() = FilasDe(pagina, "GrvRptCuposID")
        Assert.Equal(2, filas.Length)
        ' Pagina.Plano folds each row's cells into one spaced string, so the whole row up to its
        ' status is compared at once.
        Assert.StartsWith("1 LOCA01 Laser QL1001 Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ 20 12 2018-05-30 2018-05-01 Activo", filas(0))
        Assert.StartsWith("4 LOCD04 Conviasa", filas(1))

        pagina = Consultar("Reportes.aspx", "btnConsultaRptID", "lstEstatusID", "Todos", "inpFecRegDesdeID", "2018-05-04", "inpFecRegHastaID", "2018-05-15")
        ' A row's first eight characters are its number and locator, e.g. "2 LOCB02".
        Assert.Equal({"2 LOCB02", "4 LOCD04"}, FilasDe(pagina, "GrvRptCuposID").Select(Function(f) f.Substring(0, 8)))

        ' Anulado is the list's third status but its id is 4: the filter takes the id.
        pagina = Consultar("Reportes.aspx", "btnConsultaRptID", "lstEstatusID", "4")
        Assert.Equal({"3 LOCC03"}, FilasDe(pagina, "GrvRptCuposID").Select(Function(f) f.Substring(0, 8)))
    End Sub

    <Fact>
    Public Sub Reservas_FiltraLosPasajerosPorEstatusYFechas()
        Assert.Equal(Estatus, Sitio.Abrir("Reservas.aspx").Opciones("lstEstatusID"))

        Dim pagina As Pagina = Consultar("Reservas.aspx", "btnConsultaID", "lstEstatusID", "1", "inpFecFlyDesdeID", "2018-05-30", "inpFecFlyHastaID", "2018-05-31")
        ' Reservas rows begin with the "Ver" link text, so the single matching row is compared in
        ' full.
        Assert.Equal({"Ver 1 LOCA01 Pérez Ana 0414-1111111 V-11111111 P111 ana@correo.example QL1001 Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ 2018-05-30 2018-05-02 Activo CF-001"},
                     FilasDe(pagina, "GrvCuposRsvID"))

        pagina = Consultar("Reservas.aspx", "btnConsultaID", "lstEstatusID", "Todos", "inpFecRegDesdeID", "2018-05-10", "inpFecRegHastaID", "2018-05-31")
        ' Twelve characters cover "Ver", the number and the locator, e.g. "Ver 2 LOCB02".
        Assert.Equal({"Ver 2 LOCB02", "Ver 3 LOCC03"}, FilasDe(pagina, "GrvCuposRsvID").Select(Function(f) f.Substring(0, 12)))

        ' No date field is posted here, so status alone selects the row.
        pagina = Consultar("Reservas.aspx", "btnConsultaID", "lstEstatusID", "4")
        Assert.Equal({"Ver 3 LOCC03"}, FilasDe(pagina, "GrvCuposRsvID").Select(Function(f) f.Substring(0, 12)))
    End Sub

    <Fact>
    Public Sub Reservas_EditRegAbreElDetalleDeEsaReserva()
        ' Only a registration start date is posted; reservations 2 and 3 come back in that order.
        Dim pagina As Pagina = Consultar("Reservas.aspx", "btnConsultaID", "lstEstatusID", "Todos", "inpFecRegDesdeID", "2018-05-10")
        ' The second row is reservation 3: the link hands on its id, not its position.
        Dim enlace As String = Regex.Matches(pagina.Html, "__doPostBack\(&#39;(GrvCuposRsvID\$[^&]+)&#39;")(1).Groups(1).Value

        ' The server answers the link's postback with a redirect that HttpClient follows, so
        ' Direccion holds the final address.
        Dim detalle As Pagina = pagina.Enviar("__EVENTTARGET", enlace)

        Assert.EndsWith("/Reserva_Detalle.aspx?id=3", detalle.Direccion.ToString())
        Assert.Contains("value=""Eva""", detalle.Etiqueta("txtNombreID"))
    End Sub

    <Fact>
    Public Sub ReservaDetalle_MuestraCadaCampoDeLaReserva()
        Dim pagina As Pagina = Sitio.Abrir("Reserva_Detalle.aspx?id=1")
        ' Reads the value attribute from the element's opening tag; an element without one yields
        ' an empty string.
        Dim valor = Function(id As String) Regex.Match(pagina.Etiqueta(id), "value=""([^""]*)""").Groups(1).Value

        ' Values are HTML-decoded so that encoded characters, such as the é in Pérez, compare as
        ' plain text.
        Assert.Equal({"Ana", "Pérez", "V-11111111", "P111", "0414-1111111", "ana@correo.example", "CF-001"},
                     {"txtNombreID", "txtApellidoID", "txtCedulaID", "txtPasaporteID", "txtTelefonoID", "inpEmailID", "txtCodFactClntID"}.Select(Function(id) Net.WebUtility.HtmlDecode(valor(id))))
        Assert.Equal({"1=Adulto", "2=Niño", "3=Infante"}, pagina.Opciones("lstTipoPaxID"))

        ' Without an id the form opens blank.
        Assert.DoesNotContain("value=", Sitio.Abrir("Reserva_Detalle.aspx").Etiqueta("txtNombreID"))
    End Sub
End Class
