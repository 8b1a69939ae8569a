' Shows today's available seat blocks as HTML cards and fills the route and currency lists on the
' page. On the first request Page_Load calls llenardiv, which gets rows from GetData and writes
' one card per row into a literal in plcHold_TestID. CargaVariables then binds lstRutasID and
' lstMonedaID through the Rutas and Monedas list methods. Nothing runs on postbacks, so all
' content comes from the single pass made when the page is first served.
Imports System.Web.UI
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class Disponibilidad
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The cards are added as a dynamic Literal, which ASP.NET does not recreate from view
        ' state, so they appear on the first request and not on postbacks.
        If (Not IsPostBack) Then
            llenardiv()

            CargaVariables()
        End If
    End Sub

    ''' <summary>
    ''' Binds both selection lists; the two calls do not depend on each other and could run in
    ''' either order.
    ''' </summary>
    Public Sub CargaVariables()
        ListarRutas()
        ListarMonedas()
    End Sub

    Public Sub ListarRutas()
        ' The Rutas instance is built only to reach listarRutas; none of its fields are read in
        ' this method.
        Dim _objRutas As Rutas = New Rutas(0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Date.MinValue)
        Dim _List As List(Of Rutas)

        _List = _objRutas.listarRutas()

        lstRutasID.DataSource = _List
        ' DataValueField and DataTextField name public properties of Rutas; a name that Rutas
        ' lacks makes DataBind throw.
        lstRutasID.DataValueField = "id"
        lstRutasID.DataTextField = "str_ruta"
        lstRutasID.DataBind()
    End Sub

    Public Sub ListarMonedas()
        Dim _objMoneda As Monedas = New Monedas(0, Nothing, Nothing, Nothing)
        Dim _List As List(Of Monedas)

        _List = _objMoneda.ListarMonedas()

        lstMonedaID.DataSource = _List
        ' As with routes, id becomes each item's value and str_Codigo its text, so both must be
        ' properties of Monedas.
        lstMonedaID.DataValueField = "id"
        lstMonedaID.DataTextField = "str_Codigo"
        lstMonedaID.DataBind()
    End Sub

    ''' <summary>
    ''' Returns one row per seat block flying today on an active route. llenardiv reads the columns
    ''' by position, so the select list must keep this order: 0 id, 1 str_localizador, 3 str_vuelo, 4
    ''' str_ruta, 5 departure time, 6 arrival time, 7 int_cuposRest, 10 dt_fecReserva, 11 dc_tarifa,
    ''' 12 currency code.
    ''' </summary>
    Private Function GetData() As DataTable
        Dim query As Object = Nothing
        ' Each seat block (CL) is joined to its airline (LA) and its route (CR); only blocks
        ' reserved for @fecha on routes with bit_activo = 1 are kept. The CASE maps int_moneda 1
        ' to Bs.F and 2 to USD; any other value yields NULL, which becomes an empty string when
        ' llenardiv calls ToString.
        query = "SELECT CL.id,CL.str_localizador,LA.str_descripcion, CL.str_vuelo,CR.str_ruta,CR.str_hora_salida, CR.str_hora_llegada,CL.int_cuposRest,LA.id_la, CR.id_ruta,CL.dt_fecReserva,CR.dc_tarifa,CASE CL.int_moneda WHEN '1' THEN 'Bs.F' WHEN '2' THEN 'USD' END AS int_moneda FROM Desarrollo_FuerzadeVenta.dbo.Fv_BloqCupos_CuposxLocalizador AS CL INNER JOIN Desarrollo_FuerzadeVenta.dbo.Fv_BlqCupos_Aerolineas AS LA ON CL.int_la = LA.id_la INNER JOIN Desarrollo_FuerzadeVenta.dbo.Fv_BlqCupos_Rutas AS CR ON CL.id_ruta = CR.id_ruta WHERE CL.dt_fecReserva = @fecha AND CR.bit_activo = 1"
        ' _str_Conexion supplies the connection string; Fill opens the connection itself and
        ' closes it again because it was closed on entry.
        Using con As New SqlConnection(_str_Conexion)
            Using cmd As New SqlCommand(query)
                Using sda As New SqlDataAdapter()
                    cmd.Connection = con
                    ' Today has no time part and is sent as yyyy-MM-dd text, which SQL Server
                    ' converts for the comparison, so a row matches only when its dt_fecReserva
                    ' equals the server's current date.
                    cmd.Parameters.AddWithValue("@fecha", Today.ToString("yyyy-MM-dd"))
                    sda.SelectCommand = cmd
                    Using dt As New DataTable()
                        sda.Fill(dt)
                        Return dt
                    End Using
                End Using
            End Using
        End Using
    End Function


    Public Sub llenardiv()


        Dim dt As DataTable = Nothing
        Dim horaSalida As String = Nothing
        Dim horaLlegada As String = Nothing
        Dim vuelo As String = Nothing
        Dim localizador As String = Nothing
        Dim cupos As String = Nothing
        Dim fechaSalida As String = Nothing
        Dim moneda As String = Nothing

        Dim arrayRuta As String() = Nothing
        Dim tarifa As String = Nothing
        Dim idFila As String = Nothing
        Dim fechacast As Date
        Dim _sbTarjetas As Text.StringBuilder
        Dim _literal As Literal
        Try
            dt = GetData()
            ' With no rows nothing is added to the placeholder, and the page shows an empty list.
            If dt.Rows.Count > 0 Then
                _sbTarjetas = New Text.StringBuilder
                ' a holds the index of the current row; it advances once per pass at the end of
                ' the loop, so dt.Rows(a) is always the same row as the loop variable.
                Dim a As Integer = 0

                For Each row As DataRow In dt.Rows

                    idFila = dt.Rows(a)(0).ToString()
                    horaSalida = dt.Rows(a)(5).ToString()
                    horaLlegada = dt.Rows(a)(6).ToString()
                    vuelo = dt.Rows(a)(3).ToString()
                    localizador = dt.Rows(a)(1).ToString()
                    cupos = dt.Rows(a)(7).ToString()
                    ' Column 11 is dc_tarifa and column 12 is the currency code.
                    tarifa = dt.Rows(a)(11).ToString()
                    moneda = dt.Rows(a)(12).ToString()
                    ' The date is turned into text and parsed back with CDate under the current
                    ' culture, then printed day first; the three-y year pattern still prints the
                    ' full four-digit year.
                    fechacast = CDate(dt.Rows(a)(10).ToString())
                    fechaSalida = fechacast.ToString("dd-MM-yyy")
                    ' str_ruta is split on single spaces; element 0 labels the departure side of
                    ' the card and element 1 the arrival side. A route with no space has no
                    ' element 1, so indexing it raises an error that the Catch absorbs. The
                    ' literal is only built after the loop, so in that case no cards are shown at
                    ' all.
                    arrayRuta = Split(dt.Rows(a)(4).ToString(), " ", -1, CompareMethod.Binary)


                    ' Each card is concatenated directly from the column text, so the values
                    ' appear exactly as stored. The Seleccionar link carries the row's CL.id as
                    ' its element id and passes itself to the client-side myFunction.
                    _sbTarjetas.Append("<li class='list-item'><div class='list-item-inner'>" +
                                            "<div class='list-item-footer' style='margin-left: 0;'>" +
                                                "<div class='list-item-logo'>" +
                                                    "<img src='../../../img/la/laser_2.png' alt='' style='height:100px;width:80%;border-radius: 50%;'/>" +
                                                "</div>" +
                                            "</div>" +
                                            "<div class='list-item-main'>" +
                                                    "<div class='list-item-top'>" +
                                                        "<div class='list-item-content'>" +
                                                            "<div class='list-item-content-left'>" +
                                                                "<div class='text-bold text-base'><h6 class='text-bold list-item-price'>" + horaSalida + "</h6></div>" +
                                                                "<span class='small reveal-block'>" + arrayRuta(0) + "</span>" +
                                                            "</div>" +
                                                            "<div class='list-item-content-line-wrapper small'>" +
                                                                "<div class='list-item-content-line-top'>6h 50m</div>" +
                                                                "<div class='list-item-content-line'></div>" +
                                                                "<div class='list-item-content-line-bottom text-primary'>Directo</div>" +
                                                            "</div>" +
                                                            "<div class='list-item-content-right'>" +
                                                                "<div class='text-bold text-base'><h6 class='text-bold list-item-price'>" + horaLlegada + "</h6></div>" +
                                                                "<span class='small reveal-block'>" + arrayRuta(1) + "</span>" +
                                                            "</div>" +
                                                        "</div>" +
                                                    "</div>" +
                                                "<hr class='divider divider-wide' style='margin-left: 20%;'>" +
                                                "<div class='list-item-bottom'>" +
                                                    "<div class='list-item-content'>" +
                                                        "<div class='list-item-content-left'>" +
                                                            "<div class='text-bold text-base'><h6 class='text-bold list-item-price'>" + vuelo + "</h6></div>" +
                                                            "<span class='small reveal-block'>N° Vuelo</span>" +
                                                        "</div>" +
                                                        "<div class='list-item-content-line-wrapper small'>" +
                                                            "<div class='list-item-content-line-top'>" + localizador + "</div>" +
                                                            "<div class='list-item-content-line-bottom'>" +
                                                                "<span class='text-primary-dr'>Localizador</span>" +
                                                            "</div>" +
                                                        "</div>" +
                                                        "<div class='list-item-content-right'>" +
                                                            "<div class='text-bold text-base'><span class='badge badge-primary'><h6 style='padding-left: 8px;padding-right: 8px;'>" + cupos + "</h6></span></div>" +
                                                            "<span class='small reveal-block'>Cupos</span>" +
                                                        "</div>" +
                                                    "</div>" +
                                                "</div>" +
                                            "</div>" +
                                            "<div class='list-item-footer'>" +
                                                "<span class='small'>" + moneda + "</span>" +
                                                    "<h5 class='text-bold list-item-price'>" + tarifa + "</h5>" +
                                                    "<a id='" + idFila + "' onclick='myFunction(this)' class='btn btn-info btn-xs btn-no-shadow' href='#'>Seleccionar</a>" +
                                            "</div>" +
                                       "</div>" +
                                            "<div class='small text-gray-light list-item-subtitle'>" +
                                                "Fecha Reserva: " + fechaSalida +
                                            "</div>" +
                                       "</li>")

                    a = a + 1
                Next
                ' All cards go into one Literal that is added once, so the placeholder receives a
                ' single control however many rows there are.
                _literal = New Literal
                _literal.Text = _sbTarjetas.ToString
                plcHold_TestID.Controls.Add(_literal)

            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
