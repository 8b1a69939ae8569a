''' <summary>
''' Loads one reserved booking on the first request and fills the passenger form with it, then fills
''' the passenger-type list. The "id" query-string value is passed to
''' objRequest.Bloq_CuposReservados as its last argument, with the other filters empty. The one
''' returned row is read by fixed column positions into the text and input controls. Postbacks skip
''' both steps, so values the user has changed are not overwritten.
''' </summary>
Public Class Reserva_Detalle
    Inherits System.Web.UI.Page
    Public objRequest As New Request()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            QueryString_Reserva()
            listarTipoPax()
        End If
    End Sub
    Public Sub QueryString_Reserva()

        Dim idCusResv As String = Nothing
        Dim nombre As String = Nothing, apellido As String = Nothing, email As String = Nothing
        Dim cedula As String = Nothing, pasaporte As String = Nothing, telefono As String = Nothing
        Dim idCodFactCliente As String = Nothing


        Try
            ' If "id" is missing, QueryString returns Nothing and ToString throws; the empty Catch
            ' then leaves every field blank.
            idCusResv = Me.Request.QueryString("id").ToString()

            Dim dtResMas As DataTable = objRequest.Bloq_CuposReservados(0, Nothing, Nothing, Nothing, Nothing, idCusResv)

            ' The form is filled only when exactly one row matches; zero or several rows leave it
            ' blank.
            If (dtResMas.Rows.Count = 1) Then

                ' The column positions depend on the column order Bloq_CuposReservados returns.
                ' For example, position 3 is the first name and position 2 the surname.
                idCusResv = dtResMas.Rows(0)(0).ToString()
                nombre = dtResMas.Rows(0)(3).ToString()
                apellido = dtResMas.Rows(0)(2).ToString()
                cedula = dtResMas.Rows(0)(5).ToString()
                pasaporte = dtResMas.Rows(0)(6).ToString()
                telefono = dtResMas.Rows(0)(4).ToString()
                email = dtResMas.Rows(0)(7).ToString()

                idCodFactCliente = dtResMas.Rows(0)(13).ToString()

                txtNombreID.Text = nombre
                txtCedulaID.Text = cedula
                txtApellidoID.Text = apellido
                txtPasaporteID.Text = pasaporte
                txtTelefonoID.Text = telefono
                inpEmailID.Value = email
                txtCodFactClntID.Value = idCodFactCliente
            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Sub listarTipoPax()

        Dim lst_TipoPax As List(Of Tipo_Pax)
        ' This instance exists only to call listarTipoPax, so its constructor values are empty.
        Dim _objPaxType As New Tipo_Pax(0, Nothing, Nothing, False, False)
        lst_TipoPax = _objPaxType.listarTipoPax()

        lstTipoPaxID.DataSource = lst_TipoPax
        ' "id" and "str_Descripcion" must be property names on Tipo_Pax, or DataBind fails.
        lstTipoPaxID.DataValueField = "id"
        lstTipoPaxID.DataTextField = "str_Descripcion"
        lstTipoPaxID.DataBind()
    End Sub


End Class
