Imports System.Web.UI.WebControls

Public Class Reservas
    Inherits System.Web.UI.Page
    Public objRequest As New Request()
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The list is bound only once; on postbacks it keeps its items and the user's selection.
        If Not IsPostBack Then
            ListarBloqStatus()
        End If
    End Sub

    Public Sub ListarBloqStatus()
        Dim dt_BloqStatus As DataTable = objRequest.Bloq_LstEstatus()
        Try
            If (dt_BloqStatus.Rows.Count > 0) Then

                ' The DataValueField and DataTextField names must match columns returned by
                ' Bloq_LstEstatus.
                lstEstatusID.DataSource = dt_BloqStatus
                lstEstatusID.DataValueField = "id_statusxbloqueo"
                lstEstatusID.DataTextField = "Nombre"
                lstEstatusID.DataBind()

                'Se agrega el valor "Todos" a la posición Cero del DropDownList 
                lstEstatusID.Items.Insert(0, "Todos")
            Else
                ' On an empty result this message becomes the only item, so its value becomes 0
                ' when Val reads it in GrvCuposReservados.
                lstEstatusID.Items.Insert(0, "No se cargaron los datos")
            End If
        Catch ex As Exception
            ' An exception during binding falls back to the same single message item.
            lstEstatusID.Items.Insert(0, "No se cargaron los datos")
        End Try
    End Sub

    Public Sub GrvCuposReservados()

        'Identificadores
        Dim iEstatus As Integer = Val(lstEstatusID.Value)
        ' Empty date inputs arrive as "" and are passed through unchanged.
        Dim fecFlyDesde As String = inpFecFlyDesdeID.Value
        Dim fecFlyHasta As String = inpFecFlyHastaID.Value
        Dim fecRegDesde As String = inpFecRegDesdeID.Value
        Dim fecRegHasta As String = inpFecRegHastaID.Value

        Dim dt As DataTable = Nothing

        If iEstatus = 0 And fecFlyDesde = "" And fecFlyHasta = "" And fecRegDesde = "" And fecRegHasta = "" Then
            dt = objRequest.Bloq_CuposReservados(iEstatus, fecFlyDesde, fecFlyHasta, fecRegDesde, fecRegHasta, Nothing)
        Else
            dt = objRequest.Bloq_CuposReservados(iEstatus, fecFlyDesde, fecFlyHasta, fecRegDesde, fecRegHasta, Nothing)
        End If

        If Not dt Is Nothing OrElse dt?.Rows.Count > 0 Then
            Try
                GrvCuposRsvID.DataSource = dt
                ' This text is shown when the table has no rows.
                GrvCuposRsvID.EmptyDataText = "No hay resultados."
                GrvCuposRsvID.DataBind()
                GrvCuposRsvID.UseAccessibleHeader = True
                ' HeaderRow exists only after DataBind and can be Nothing when no data rows are
                ' shown. Moving it into the thead section gives the table a proper header for
                ' accessibility and client-side scripts.
                If GrvCuposRsvID.HeaderRow IsNot Nothing Then GrvCuposRsvID.HeaderRow.TableSection = TableRowSection.TableHeader
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btnConsultaID_ServerClick(sender As Object, e As EventArgs) Handles btnConsultaID.ServerClick
        GrvCuposReservados()
    End Sub

    Private Sub GrvCuposRsvID_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles GrvCuposRsvID.RowCommand
        If (e.CommandName = "editReg") Then
            Dim qString As String = ""
            Dim idReserva As Integer = 0
            ' CommandArgument must be numeric; otherwise Convert.ToInt32 throws here.
            idReserva = Convert.ToInt32(e.CommandArgument)
            If idReserva > 0 Then
                'id
                qString = "id=" & idReserva
                ' Reserva_Detalle reads this "id" value. Response.Redirect ends the current
                ' response, so no code after it runs.
                Response.Redirect("Reserva_Detalle.aspx?" & qString)
            End If
        End If
    End Sub

End Class
