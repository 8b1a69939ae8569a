Imports System.Web.UI.WebControls

Public Class Ftu
    Inherits System.Web.UI.Page
    Public objRequest As New Request
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Routes are bound only on the first request. Rebinding on a postback would replace the
        ' items and drop the agent's selection before RutasSeleccionadas reads it.
        If (Not Page.IsPostBack) Then
            CargaVariables()

        End If


    End Sub
    Public Sub CargaVariables()
        ListarRutas()
    End Sub


#Region "Listar Rutas"
    ''' <summary>
    ''' Permite Listar las rutas disponibles para la emision de un ftu o presupuesto
    ''' </summary>
    Public Sub ListarRutas()
        Dim rutas_disps As New Rutas(0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Date.MinValue)
        Dim listRutasDspImport As List(Of Rutas)
        listRutasDspImport = rutas_disps.listarRutas()

        lstRutasID.DataSource = listRutasDspImport
        ' These names must match properties of Rutas. The text field is the string
        ' RutasSeleccionadas parses.
        lstRutasID.DataValueField = "id"
        lstRutasID.DataTextField = "str_ruta"

        lstRutasID.DataBind()
    End Sub

#End Region

    Public Sub ViewFtu()
        ' VerificarForm sets the alert text itself and returns 1 at the first empty field. A field
        ' holding only spaces passes the check.
        If VerificarForm() = 1 Then
            AlertModalOpen(True)

        ElseIf RutasSeleccionadas() = 0 Then
            Me.lblAlertID.InnerText = "Debe seleccionar por lo menos una ruta."
            AlertModalOpen(True)
        Else
            ' The date replaces whatever text the label already holds, formatted as yyyy/MM/dd.
            lbldateFtuID.InnerText = Today.Date.ToString("yyyy/MM/dd")
            FTU_Calculos()
            FtuModalOpen(True)
        End If

    End Sub
    Function RutasSeleccionadas()
        Dim cols As Collection = New Collection
        Dim tablaRutas As DataTable = New DataTable()
        Dim PartesRuta() As String = Nothing

        Dim Origen() As String = Nothing
        Dim Destino() As String = Nothing
        Dim CiudadOrigen As String = Nothing
        Dim CiudadDestino As String = Nothing
        Dim time_salida As String = Nothing
        Dim time_llegada As String = Nothing


        With tablaRutas.Columns
            .AddRange(New DataColumn() {New DataColumn("id", GetType(Integer)),
            New DataColumn("origen", GetType(String)),
            New DataColumn("destino", GetType(String)),
            New DataColumn("hora_salida", GetType(String)),
            New DataColumn("hora_llegada", GetType(String)),
            New DataColumn("la", GetType(String))
            })
        End With

        For Each li As ListItem In lstRutasID.Items
            If li.Selected = True Then
                ' The route text must split on single spaces with "origin/destination" as the
                ' first token, departure as the second and arrival as the fifth. Fewer tokens, or
                ' no "/", throws an index error.
                PartesRuta = Split(li.Text, " ")
                Origen = Split(PartesRuta(0), "/")
                CiudadOrigen = Origen(0)
                CiudadDestino = Origen(1)
                time_salida = PartesRuta(1)
                time_llegada = PartesRuta(4)
                ' Only selected items become rows. The value comes from the list's id field.
                tablaRutas.Rows.Add(li.Value, CiudadOrigen, CiudadDestino, time_salida, time_llegada, "Laser")
            End If
        Next

        ' The grid is rebound only when at least one route is selected.
        If tablaRutas.Rows.Count > 0 Then
            GrvRutaSelecID.DataSource = tablaRutas
            GrvRutaSelecID.DataBind()
            Return 1
        Else
            Return 0
        End If
        'FORMATO DE LISTITEM " Maracaibo/Caracas 9:35 ARQ a 12:25 ARQ "

    End Function
    Sub Inicializar_FtuView()



    End Sub
#Region "ACCION DE VISIBILIDAD DE FADE DE FORM FORM EN VISTA"

    ''' <summary>
    ''' Style attributes persist across postbacks in view state, so the modal stays in whatever
    ''' state was set last.
    ''' </summary>
    Public Sub FtuModalOpen(ByVal bitOpen As Boolean)

        Select Case bitOpen

            Case False
                ' Removing opacity lets the stylesheet value apply again while the modal is
                ' hidden.
                FtuModalID.Style.Add("visibility", "hidden")
                FtuModalID.Style.Remove("opacity")

            Case True
                FtuModalID.Style.Add("visibility", "visible")
                FtuModalID.Style.Add("opacity", "1")
        End Select

    End Sub

    Public Sub AlertModalOpen(ByVal bitOpen As Boolean)

        Select Case bitOpen

            Case False
                AlertModalID.Style.Add("visibility", "hidden")
                AlertModalID.Style.Remove("opacity")

            Case True
                AlertModalID.Style.Add("visibility", "visible")
                AlertModalID.Style.Add("opacity", "1")
        End Select

    End Sub

    Private Sub lnkCloseFtuID_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkCloseFtuID.ServerClick
        FtuModalOpen(False)

        ' CargaVariables rebinds the route list, which clears the routes selected earlier.
        CargaVariables()
    End Sub

#End Region

    Private Sub lnkGenerarFtuID_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkGenerarFtuID.ServerClick
        ViewFtu()
    End Sub

    Public Sub FTU_Calculos()

        Dim Iva As Double
        Dim Tax As Double
        Dim Comm As Double '// porcentaje de comision
        Dim Clnt_Total As Double '//Total Cliente
        Dim Clnt_IvaServfee As Double '// iva servfee cliente
        Dim Clnt_TaxCms As Double '// Tax comision cliente
        Dim Clnt_TotalTfa As Double '// total tfa cliente
        Dim Clnt_TotalServFee As Double '// Total SErvFee Cliente
        Dim Clnt_Tfa As Double '// Tarifa Cliente
        Dim Clnt_Iva As Double '// Iva Cliente
        Dim Clnt_IvaTfa As Double '// Iva tarifa cliente
        Dim Clnt_ServFee As Double '//Servfee Cliente

        Dim Prov_MontoNt As Double  '// Monto Neto provedor
        Dim Prov_Comsn As Double '//Comision Provedor
        Dim Prov_IvaComsn As Double '//Iva de la Comision Provedoredor
        Dim Prov_MontoBrt As Double '//Monto Bruto Provedoredor
        Dim Prov_TotalPagar As Double '// Total a pagarle al Provedoredor

        Dim Coms_Tfa As Double '//Comision de la tarifa
        Dim Coms_Svc As Double ' // comision de servicios
        Dim Coms_Total As Double '// comision total

        Dim Coms_MontoFlas As Double '//  Comision que le saca a Flash 0% porciento
        Dim Coms_MontoQv As Double ' // 1% porciento del total de comisiones
        Dim Coms_Prdct As Double '// comision de prodcutos ( 1%) porciento
        Dim Coms_Total_3 As Double ' // total de comision


        Dim TfaTkt_MntNtProv As Double
        Dim IvaTkt_MntNtProv As Double '//Iva de la Comision Provedoredor
        Dim TaxTkt_MntNtProv As Double '//Monto Bruto Provedoredor

        Dim TfaTkt_Coms As Double
        Dim IvaTkt_Coms As Double '//Iva de la Comision Provedoredor
        Dim TaxTkt_Coms As Double '//Monto Bruto Provedoredor

        Dim TtlServ_MntNtProv As Double
        Dim TtlServ_Coms As Double
        Dim TtalProv_MntNtProv As Double
        Dim Ttlprov_Coms As Double

        ' This percentage is applied both to the service fee and to the supplier commission.
        ' VerificarForm has checked that this field is not empty.
        Iva = FormatNumber(inpIvaServFeeID.Value, 2)
        Comm = FormatNumber("0.85", 2)
        ' Each FormatNumber round-trip rounds the input to two decimals before any math, so 10.456
        ' becomes 10.46. Text that is not a number makes the conversion to Double throw.
        Clnt_Tfa = FormatNumber(inpTarifaID.Value, 2)
        tdTfaTkt_MntNtProvID.InnerText = FormatNumber(Clnt_Tfa, 2)
        Clnt_Iva = FormatNumber(inpIvaID.Value, 2)
        tdIvaTkt_MntNtProvID.InnerText = FormatNumber(Clnt_Iva, 2)
        Tax = FormatNumber(inpTasaID.Value, 2)
        tdTaxTkt_MntNtProvID.InnerText = FormatNumber(Tax, 2)

        Comm = FormatNumber(inpComisionID.Value, 2)

        ' // Sacando Cuenta
        Clnt_Total = Clnt_Tfa

        lblClnt_TarifaID.InnerText = FormatNumber(Clnt_Total, 2)
        Clnt_IvaTfa = Clnt_Iva
        lblClnt_IvaID.InnerText = FormatNumber(Clnt_IvaTfa, 2)
        Clnt_ServFee = FormatNumber(inpServFeeID.Value, 2)
        lblClnt_ServFeeID.InnerText = FormatNumber(Clnt_ServFee, 2)

        Clnt_IvaServfee = Clnt_ServFee * (Iva / 100)
        lblClnt_IvaServfeeID.InnerText = FormatNumber(Clnt_IvaServfee, 2)

        '// TOTALES

        TtlServ_MntNtProv = Clnt_Tfa + Clnt_Iva + Tax
        tdTtlServ_MntNtProvID.InnerText = FormatNumber(TtlServ_MntNtProv, 2)
        TtalProv_MntNtProv = TtlServ_MntNtProv
        tdTtlProv_MntNtProvID.InnerText = FormatNumber(TtalProv_MntNtProv, 2)

        TfaTkt_Coms = 0
        ' Grosses the fare up to a commission base by dividing by 0.85. For example, a fare of 85
        ' gives a base of 100.
        TfaTkt_Coms = Clnt_Tfa / 0.85
        tdTfaTkt_ComsID.InnerText = FormatNumber(TfaTkt_Coms, 2)
        TtlServ_Coms = 0
        TtlServ_Coms = TfaTkt_Coms
        tdTtlServ_ComsID.InnerText = FormatNumber(TtlServ_Coms, 2)

        Ttlprov_Coms = 0
        Ttlprov_Coms = TtlServ_Coms
        tdTtlProv_ComsID.InnerText = FormatNumber(Ttlprov_Coms, 2)


        '// PROVEDORES

        Prov_MontoNt = 0
        Prov_MontoNt = Clnt_Tfa
        lblProv_MontoNtID.InnerText = FormatNumber(Prov_MontoNt, 2) ' MONTO NETO TOTAAL
        Prov_Comsn = 0
        ' Comm is a percentage of the grossed-up base. For example, a base of 100 at 10 gives a
        ' commission of 10.
        Prov_Comsn = TtlServ_Coms * (Comm / 100)
        lblProv_ComsnID.InnerText = FormatNumber(Prov_Comsn, 2)
        Prov_IvaComsn = 0 ' Iva Comision
        Prov_IvaComsn = Prov_Comsn * (Iva / 100)
        lblProv_IvaComsnID.InnerText = FormatNumber(Prov_IvaComsn, 2) ' iva comisssin
        Prov_MontoBrt = 0
        Prov_MontoBrt = Prov_MontoNt + Prov_Comsn + Prov_IvaComsn
        lblProv_MontoBrtID.InnerText = FormatNumber(Prov_MontoBrt, 2) ' caja TOTAL DE PAGO


        Clnt_TaxCms = 0
        ' The supplier commission and its VAT are charged to the client inside the tax line.
        ' Example: fare 85, VAT 13.6, tax 5, commission 10% and VAT rate 16% give 5 + 10 + 1.6 =
        ' 16.6.
        Clnt_TaxCms = Tax + Prov_Comsn + Prov_IvaComsn
        lblClnt_TaxCmsID.InnerText = FormatNumber(Clnt_TaxCms, 2)
        '// IMPORTE NUMERICO EN FUNCION EN TODAS LAS OPCIONES
        Clnt_TotalTfa = 0
        Clnt_TotalTfa = Clnt_Total + Clnt_IvaTfa + Clnt_TaxCms
        lblClnt_TotalTfaID.InnerText = FormatNumber(Clnt_TotalTfa, 2)
        Clnt_TotalServFee = 0
        Clnt_TotalServFee = Clnt_ServFee + Clnt_IvaServfee
        lblClnt_TotalServFeeID.InnerText = FormatNumber(Clnt_TotalServFee, 2)
        Clnt_Total = 0
        Clnt_Total = Clnt_TotalTfa + Clnt_TotalServFee
        lblClnt_TotalFactID.InnerText = FormatNumber(Clnt_Total, 2)

        Prov_TotalPagar = 0
        ' Removing the commission and its VAT again leaves fare + VAT + tax. In the example that
        ' is 115.2 - 11.6 = 103.6.
        Prov_TotalPagar = Clnt_TotalTfa - Prov_Comsn - Prov_IvaComsn
        lblProv_TotalPagarID.InnerText = FormatNumber(Prov_TotalPagar, 2)

        Coms_MontoFlas = 0
        ' Multiplying by zero means this share is always 0.
        Coms_MontoFlas = Ttlprov_Coms * 0
        lblComs_MontoFlasID.InnerText = FormatNumber(Coms_MontoFlas, 2)
        Coms_MontoQv = 0
        ' This is 1% of the commission base, not of the supplier commission. A base of 100 gives
        ' 1.
        Coms_MontoQv = TtlServ_Coms * 0.01
        ' The 1% amount is written to the product label. The net commission goes to
        ' lblComs_MontoQvID below.
        lblComs_ProdctID.InnerText = FormatNumber(Coms_MontoQv, 2)
        Coms_Total = 0
        Coms_Total = Prov_Comsn
        lblComs_TotalID.InnerText = FormatNumber(Coms_Total, 2)
        Coms_Total_3 = 0
        Coms_Total_3 = Coms_Total - Coms_MontoFlas - Coms_MontoQv
        lblComs_MontoQvID.InnerText = FormatNumber(Coms_Total_3, 2)

        ' These totals are copied from label text that is already formatted, so they show exactly
        ' what the client table shows.
        lbl_SubTotalTfaID.InnerText = lblClnt_TotalTfaID.InnerText
        lbl_TotalSvFeeID.InnerText = "Total Service Fee: " + lblClnt_TotalServFeeID.InnerText
        lbl_TotalTfaID.InnerText = "Bs.F " + lblClnt_TotalFactID.InnerText

    End Sub

    Function VerificarForm()

        If Me.inpTarifaID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para la tarifa."
            Return 1

        ElseIf Me.inpComisionID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para la Comisión."
            Return 1

        ElseIf Me.inpIvaID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para el Iva."
            Return 1

        ElseIf Me.inpTasaID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para la tasa."
            Return 1

        ElseIf Me.inpServFeeID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para el Service Fee."
            Return 1

        ElseIf Me.inpIvaServFeeID.Value = "" Then

            Me.lblAlertID.InnerText = "Debe haber un valor válido para el Iva del Service Fee."
            Return 1
        Else
            Return 0
        End If

    End Function

    Private Sub btnClosedvAlertID_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClosedvAlertID.ServerClick
        AlertModalOpen(False)
        ' Closing the alert also rebinds the routes, so the agent has to select them again.
        CargaVariables()
    End Sub

#Region "Registrar Ftu"

    Sub RegistrarFtu()

        Dim id_ftu As String = Nothing
        Dim dateFtu As Date = Today
        ' The valid-until field must be a date in the current culture, or the alert says so.
        If Not IsDate(Me.inpVigHastaID.Value) Then
            Me.lblAlertID.InnerText = "Debe haber una fecha válida para la vigencia."
            AlertModalOpen(True)
            Exit Sub
        End If
        Dim dateIdaFtu As Date = CDate(Me.inpVigHastaID.Value)

        Dim Iva_calc As String
        Dim Tax_calc As String
        Dim Comm_calc As String
        Dim Clnt_Total_calc As String '//Total Cliente
        Dim Clnt_IvaServfee_calc As String '// iva servfee cliente
        Dim Clnt_TaxCms_calc As String '// Tax comision cliente
        Dim Clnt_TotalTfa_calc As String '// total tfa cliente
        Dim Clnt_TotalServFee_calc As String '// Total SErvFee Cliente
        Dim Clnt_Tfa_calc As String '// Tarifa Cliente
        Dim Clnt_Iva_calc As String '// Iva Cliente
        Dim Clnt_ServFee_calc As String '//Servfee Cliente
        Dim cantBultos As Integer = 0
        Dim observaciones As String = Me.txtObservID.InnerText
        Dim proveedor As String
        Dim codProveedor As String = "17059400"

        Dim activo As String = Me.chkActivoID.Value


        Dim Prov_MontoNt_calc As String '// Monto Neto provedor
        Dim Prov_Comsn_calc As String '//Comision Provedor
        Dim Prov_IvaComsn_calc As String '//Iva de la Comision Provedoredor
        Dim Prov_MontoBrt_calc As String '//Monto Bruto Provedoredor
        Dim Prov_TotalPagar_calc As String '// Total a pagarle al Provedoredor

        Dim Coms_Tfa_calc As String '//Comision de la tarifa
        Dim Coms_Svc_calc As String ' // comision de servicios
        Dim Coms_Total_calc As String '// comision total

        Dim Coms_MontoFlas_calc As String '//  Comision que le saca a Flash 0% porciento
        Dim Coms_MontoQv_calc As String ' // 1% porciento del total de comisiones
        Dim Coms_Prdct_calc As String '// comision de prodcutos ( 1%) porciento
        Dim Coms_Total_3_calc As String ' // total de comision


        Dim TfaTkt_MntNtProv As String
        Dim IvaTkt_MntNtProv As String '//Iva de la Comision Provedoredor
        Dim TaxTkt_MntNtProv As String '//Monto Bruto Provedoredor

        Dim TfaTkt_Coms As String
        Dim IvaTkt_Coms As String '//Iva de la Comision Provedoredor
        Dim TaxTkt_Coms As String '//Monto Bruto Provedoredor

        Dim TtlServ_MntNtProv As String
        Dim TtlServ_Coms As String
        Dim TtalProv_MntNtProv As String
        Dim Ttlprov_Coms As String


        '/// DATOS DE CALCULOS

        ' // Sacando Cuenta

        Clnt_Tfa_calc = lblClnt_TarifaID.InnerText

        Clnt_Iva_calc = lblClnt_IvaID.InnerText

        Clnt_TaxCms_calc = lblClnt_TaxCmsID.InnerText

        Clnt_TotalTfa_calc = lblClnt_TotalTfaID.InnerText

        '//Servicio
        Clnt_ServFee_calc = lblClnt_ServFeeID.InnerText

        Clnt_IvaServfee_calc = lblClnt_IvaServfeeID.InnerText

        Clnt_TotalServFee_calc = lblClnt_TotalServFeeID.InnerText
        '//// TOTAL DE FACTURACION CLIENTE
        Clnt_Total_calc = lblClnt_TotalFactID.InnerText

        '//PAGO CLIENTE FTU
        Coms_MontoFlas_calc = Me.lblComs_MontoFlasID.InnerText

        ' Amounts are read back from label text that FTU_Calculos set on an earlier postback and
        ' view state carried over. Saving without generating first reads the markup defaults.
        Coms_MontoQv_calc = Me.lblComs_MontoQvID.InnerText

        Coms_Prdct_calc = Me.lblComs_ProdctID.InnerText

        Coms_Total_3_calc = Me.lblComs_TotalID.InnerText

        '// PROVEDORES
        Prov_MontoNt_calc = Me.lblProv_MontoNtID.InnerText

        Prov_Comsn_calc = Me.lblProv_ComsnID.InnerText

        Prov_IvaComsn_calc = Me.lblProv_IvaComsnID.InnerText

        Prov_MontoBrt_calc = Me.lblProv_MontoBrtID.InnerText

        Prov_TotalPagar_calc = Me.lblProv_TotalPagarID.InnerText

        '// TABLA DE ARRIBA INFERIOR
        'TOTAL TARIFA
        TfaTkt_MntNtProv = Me.tdTfaTkt_MntNtProvID.InnerText

        IvaTkt_MntNtProv = Me.tdIvaTkt_MntNtProvID.InnerText

        TaxTkt_MntNtProv = Me.tdTaxTkt_MntNtProvID.InnerText

        'TOTAL TFA COMISION

        TfaTkt_Coms = Me.tdTfaTkt_ComsID.InnerText

        IvaTkt_Coms = Me.tdIvaTkt_ComsID.InnerText

        TaxTkt_Coms = Me.tdTaxTkt_ComsID.InnerText

        'TOTAL SERVICIO

        TtlServ_MntNtProv = Me.tdTtlServ_MntNtProvID.InnerText

        TtlServ_Coms = Me.tdTtlServ_ComsID.InnerText

        'TOTAL PAGO PROV

        TtalProv_MntNtProv = Me.tdTtlProv_MntNtProvID.InnerText

        Ttlprov_Coms = Me.tdTtlProv_ComsID.InnerText
        '///FIN DATOS DE CALCULOS

        proveedor = Nothing

        '//GENERADOR DE DATOS

        id_ftu = objRequest.Registrar_FTU(Nothing, dateFtu, dateIdaFtu, 0, observaciones, Nothing, Me.chkActivoID.Checked,
                                    Clnt_Tfa_calc, Clnt_Iva_calc, Clnt_TaxCms_calc, Clnt_TotalTfa_calc, Clnt_ServFee_calc, Clnt_IvaServfee_calc, Clnt_TotalServFee_calc,
                                    Clnt_Total_calc, Coms_MontoFlas_calc, Coms_MontoQv_calc, Coms_Prdct_calc, Coms_Total_3_calc, Prov_MontoNt_calc, Prov_Comsn_calc,
                                    Prov_IvaComsn_calc, Prov_MontoBrt_calc, Prov_TotalPagar_calc, TfaTkt_MntNtProv, IvaTkt_MntNtProv, TaxTkt_MntNtProv, TfaTkt_Coms,
                                    IvaTkt_Coms, TaxTkt_Coms, TtlServ_MntNtProv, TtlServ_Coms, TtalProv_MntNtProv, Ttlprov_Coms,
                                    String.Join(",", From li As ListItem In lstRutasID.Items Where li.Selected Select li.Value))
        If id_ftu > 0 Then
            FtuModalOpen(False)
            Me.lblAlertID.InnerText = "FTU N° " & id_ftu & " registrada."
            AlertModalOpen(True)
        End If
    End Sub

#End Region

    Private Sub btnGuardarFtuID_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarFtuID.ServerClick


        ' The save runs without re-validating the form or recalculating the quote.
        RegistrarFtu()
    End Sub

End Class
