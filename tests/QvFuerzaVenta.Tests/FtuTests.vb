Imports System.Data.SqlClient

''' <summary>
''' Each test posts the FTU form, whole or with fields left out, and checks which dialog opens, the
''' amounts it shows and, on saving, the row written to Fv_BloqFtu.
''' </summary>
Public Class FtuTests

    ' The form as an agent fills it: FTU_Calculos's own example, route 1, valid until 2027-01-31.
    Private Shared ReadOnly Formulario As String() = {"inpTarifaID", "85", "inpComisionID", "10", "inpIvaID", "13.6", "inpTasaID", "5",
        "inpServFeeID", "20", "inpIvaServFeeID", "16", "lstRutasID", "1", "inpVigHastaID", "2027-01-31", "chkActivoID", "on", "txtObservID", "Grupo escolar"}

    ' The form without the fields named.
    Private Shared Function FormularioSin(sin() As String) As IEnumerable(Of String)
        ' Walks the form by name/value pair index: with sin = {inpTarifaID}, pair 0 is dropped and
        ' the other nine pairs, 18 strings, remain in order.
        Return Enumerable.Range(0, Formulario.Length \ 2).
            Where(Function(i) Not sin.Contains(Formulario(2 * i))).SelectMany(Function(i) {Formulario(2 * i), Formulario(2 * i + 1)})
    End Function

    ' Generates the FTU from the form, leaving out the fields named.
    Private Shared Function Generar(ParamArray sin() As String) As Pagina
        ' Setting __EVENTTARGET to the link's id makes ASP.NET treat the postback as a click on
        ' that link.
        Return Sitio.Abrir("Ftu.aspx").Enviar(FormularioSin(sin).Concat({"__EVENTTARGET", "lnkGenerarFtuID"}).ToArray())
    End Function

    Private Shared Function Visible(pagina As Pagina, id As String) As Boolean
        ' Spaces are removed so that both "visibility: visible" and "visibility:visible" count.
        Return pagina.Etiqueta(id).Replace(" ", "").Contains("visibility:visible")
    End Function

    <Fact>
    Public Sub Ftu_ListaLasRutas()
        Assert.Equal({"1=Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ", "2=Caracas/Porlamar 13:10 ARQ a 14:00 ARQ"}, Sitio.Abrir("Ftu.aspx").Opciones("lstRutasID"))
    End Sub

    <Fact>
    Public Sub Ftu_GenerarMuestraLosMontosYLasRutas()
        Dim pagina As Pagina = Generar()

        Assert.True(Visible(pagina, "FtuModalID"))
        Assert.False(Visible(pagina, "AlertModalID"))
        Assert.Equal("85.00", pagina.Texto("lblClnt_TarifaID"))
        ' 16.60 equals 10 + 1.60 + 5: the commission, 16% of it, and the tasa.
        Assert.Equal("16.60", pagina.Texto("lblClnt_TaxCmsID"))
        ' 115.20 = 85 + 13.60 + 16.60; 3.20 is 16% of the 20 service fee, and 138.40 = 115.20 + 20
        ' + 3.20.
        Assert.Equal("115.20", pagina.Texto("lblClnt_TotalTfaID"))
        Assert.Equal("3.20", pagina.Texto("lblClnt_IvaServfeeID"))
        Assert.Equal("Bs.F 138.40", pagina.Texto("lbl_TotalTfaID"))
        ' 103.60 = 85 + 13.60 + 5, which is the fare, its IVA and the tasa.
        Assert.Equal("103.60", pagina.Texto("lblProv_TotalPagarID"))
        Assert.Equal("10.00", pagina.Texto("lblProv_ComsnID"))
        Assert.Equal("100.00", pagina.Texto("tdTfaTkt_ComsID"))
        Assert.Equal(Today.ToString("yyyy/MM/dd"), pagina.Texto("lbldateFtuID"))
        Assert.Equal("id origen destino hora_salida hora_llegada la 1 Maracaibo Caracas 09:35 10:40 Laser", pagina.Texto("GrvRutaSelecID"))

        ' Closing the dialog hides it and binds the routes again, with none selected.
        pagina = pagina.Enviar(Formulario.Concat({"__EVENTTARGET", "lnkCloseFtuID"}).ToArray())
        Assert.Contains("visibility:hidden", pagina.Etiqueta("FtuModalID").Replace(" ", ""))
        ' Only the markup from lstRutasID to its first closing select tag is searched, so the
        ' options of other lists are not involved.
        Assert.DoesNotContain("selected", pagina.Html.Substring(pagina.Html.IndexOf("id=""lstRutasID""")).Split("</select>")(0))
    End Sub

    <Fact>
    Public Sub Ftu_GenerarConUnCampoVacioOSinRutaMuestraLaAlerta()
        ' Each left-out field gives its own alert message, and the FTU dialog stays hidden.
        Dim pagina As Pagina = Generar("inpTarifaID")
        Assert.True(Visible(pagina, "AlertModalID"))
        Assert.False(Visible(pagina, "FtuModalID"))
        Assert.Equal("Debe haber un valor válido para la tarifa.", pagina.Texto("lblAlertID"))

        pagina = Generar("inpIvaServFeeID")
        Assert.True(Visible(pagina, "AlertModalID"))
        Assert.Equal("Debe haber un valor válido para el Iva del Service Fee.", pagina.Texto("lblAlertID"))

        ' Leaving out lstRutasID posts no route at all.
        pagina = Generar("lstRutasID")
        Assert.True(Visible(pagina, "AlertModalID"))
        Assert.Equal("Debe seleccionar por lo menos una ruta.", pagina.Texto("lblAlertID"))

        ' Closing the alert hides it again.
        pagina = pagina.Enviar("__EVENTTARGET", "btnClosedvAlertID")
        Assert.Contains("visibility:hidden", pagina.Etiqueta("AlertModalID").Replace(" ", ""))
    End Sub

    <Fact>
    Public Sub Ftu_GuardarRegistraLaFtuConLosMontosDelDialogo()
        ' Saving follows a generation and posts the same form values again.
        Dim pagina As Pagina = Generar().Enviar(Formulario.Concat({"__EVENTTARGET", "btnGuardarFtuID"}).ToArray())

        Assert.True(Visible(pagina, "AlertModalID"))
        Assert.Contains("visibility:hidden", pagina.Etiqueta("FtuModalID").Replace(" ", ""))
        Dim mensaje As String = pagina.Texto("lblAlertID")
        Assert.Matches("^FTU N° \d+ registrada\.$", mensaje)

        Using cnx As New SqlConnection(Sitio.BaseDeDatos)
            cnx.Open()
            Using rd As SqlDataReader = New SqlCommand("SELECT * FROM Fv_BloqFtu", cnx).ExecuteReader()
                Dim fila As Dictionary(Of String, String) = Nothing
                While rd.Read()
                    ' The row is picked by the id in the alert, since the table may hold FTUs
                    ' saved by other tests.
                    If mensaje = "FTU N° " & rd("id_ftu").ToString() & " registrada." Then
                        fila = Enumerable.Range(0, rd.FieldCount).ToDictionary(Function(i) rd.GetName(i), Function(i) rd(i).ToString())
                    End If
                End While
                Assert.NotNull(fila)
                ' Only the leading date is compared, so any time part of the stored value does not
                ' matter.
                Assert.StartsWith(Today.ToString("yyyy-MM-dd"), fila("VIG_DESDE"))
                Assert.StartsWith("2027-01-31", fila("VIG_HASTA"))
                Assert.Equal("Grupo escolar", fila("OBSERVACIONES"))
                ' The bit column comes back as a Boolean, whose ToString is True.
                Assert.Equal("True", fila("ACTIVO"))
                Assert.Equal("1", fila("RUTAS"))
                Assert.Equal({"85.00", "13.60", "16.60", "115.20", "20.00", "3.20", "23.20", "138.40"},
                             {fila("TARIFA"), fila("IVA_FACT"), fila("TAX_COM"), fila("SUB_TAF"), fila("SEV_FEE"), fila("IVA_SEVFEE"), fila("TOTAL_SEVFEE"), fila("TOTAL_FACT")})
                ' COM_QV 9 and COM_PROD 1 add up to COM_TOTAL 10, the commission that was entered.
                Assert.Equal({"0.00", "9.00", "1.00", "10.00"}, {fila("COM_FLAS"), fila("COM_QV"), fila("COM_PROD"), fila("COM_TOTAL")})
                Assert.Equal({"85.00", "10.00", "1.60", "96.60", "103.60"}, {fila("PROV_NETO"), fila("PROV_COM"), fila("PROV_IVACOM"), fila("PROV_BRUTO"), fila("PROV_TOTAL")})
                ' The two empty strings are NULL columns, since DBNull converts to an empty
                ' string.
                Assert.Equal({"85.00", "13.60", "5.00", "100.00", "", "", "103.60", "100.00", "103.60", "100.00"},
                             {fila("SV_TFANETAPROV"), fila("SV_IVANETOPROV"), fila("SV_TAXNETOPROV"), fila("SV_TAFCOM"), fila("SV_IVACOM"), fila("SV_TAXCOM"),
                              fila("SV_SERVTOTALPROV"), fila("SV_TOTALCOM"), fila("SV_TOTALPROV"), fila("SV_TOTALPROVCOM")})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Ftu_GuardarSinVigenciaMuestraLaAlerta()
        ' The save posts the form without inpVigHastaID, after a generation that included it.
        Dim pagina As Pagina = Generar().Enviar(FormularioSin({"inpVigHastaID"}).Concat({"__EVENTTARGET", "btnGuardarFtuID"}).ToArray())

        Assert.True(Visible(pagina, "AlertModalID"))
        Assert.Equal("Debe haber una fecha válida para la vigencia.", pagina.Texto("lblAlertID"))
    End Sub

    <Fact>
    Public Sub Ftu1_ListaRutasYAerolineas()
        Dim pagina As Pagina = Sitio.Abrir("Ftu1.aspx")

        Assert.Equal({"1=Maracaibo/Caracas 09:35 ARQ a 10:40 ARQ", "2=Caracas/Porlamar 13:10 ARQ a 14:00 ARQ"}, pagina.Opciones("lstRutasID"))
        Assert.Equal({"1=Laser", "2=Conviasa"}, pagina.Opciones("lstLaID"))
    End Sub
End Class
