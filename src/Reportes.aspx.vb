' Report page: on first load it fills the status drop-down. When the query button is clicked, it
' reads the selected status and four date bounds (flight from and to, registration from and to)
' and binds the table returned by objRequest.Bloq_Rpt_Cupos to the grid. Both the status list and
' the report rows come from objRequest. Dates are passed as the raw strings typed into the inputs,
' and are empty when left blank.
Imports System.Data
Imports System.Web.UI.WebControls

Public Class Reportes
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ctrHeaderID As Global.QvFuerzaVenta.ctr_header
    Protected WithEvents lstEstatusID As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents inpFecFlyDesdeID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents inpFecFlyHastaID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents inpFecRegDesdeID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents inpFecRegHastaID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnConsultaRptID As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents GrvRptCuposID As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents ctrFooterID As Global.QvFuerzaVenta.ctr_footer

    ''' <summary>
    ''' Created anew with each page instance, so it carries nothing from one request to the next.
    ''' </summary>
    Public objRequest As Request = New Request

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding only on the first request keeps the user's chosen status across the postback;
        ' rebinding here would rebuild the list before the click handler reads its value.
        If Not IsPostBack Then
            ListarBloqStatus()
        End If
    End Sub

    Public Sub ListarBloqStatus()
        Dim dtEstatus As DataTable
        ' This call sits outside the Try, but a Nothing result still ends up in the Catch, because
        ' reading Rows on it throws there.
        dtEstatus = objRequest.Bloq_LstEstatus()

        Try
            If dtEstatus.Rows.Count > 0 Then
                lstEstatusID.DataSource = dtEstatus
                ' The option values are the status ids that Rpt_Bloqueos later converts with Val.
                lstEstatusID.DataValueField = "id_statusxbloqueo"
                lstEstatusID.DataTextField = "Nombre"
                lstEstatusID.DataBind()
                ' Rpt_Bloqueos reads the chosen status's id through Val, so this entry, which has
                ' no number for a value, is what means "all statuses".
                lstEstatusID.Items.Insert(0, "Todos")
            Else
                ' With no rows, this entry is the list's only option, and its text value also
                ' converts to 0 in Rpt_Bloqueos.
                lstEstatusID.Items.Insert(0, "No se cargaron los datos")
            End If
        Catch ex As Exception
            lstEstatusID.Items.Insert(0, "No se cargaron los datos")
        End Try

    End Sub

    Public Sub Rpt_Bloqueos()
        Dim IntIdEstatus As Integer
        Dim StrFechaFlyDesde As String
        Dim StrFechaFlyHasta As String
        Dim StrFechaRegDesde As String
        Dim StrFechaRegHasta As String

        ' Val returns the leading number of the value, or 0 when there is none, so "7" gives 7 and
        ' any non-numeric text gives 0.
        IntIdEstatus = Val(lstEstatusID.Value)
        StrFechaFlyDesde = inpFecFlyDesdeID.Value
        StrFechaFlyHasta = inpFecFlyHastaID.Value
        StrFechaRegDesde = inpFecRegDesdeID.Value
        StrFechaRegHasta = inpFecRegHastaID.Value

        ' Both branches run the same query and binding. This test only separates the call made
        ' with no filters at all: status 0 and all four dates blank.
        If IntIdEstatus = 0 And StrFechaFlyDesde = "" And StrFechaFlyHasta = "" And StrFechaRegDesde = "" And StrFechaRegHasta = "" Then
            Dim DtRptCupos As DataTable = objRequest.Bloq_Rpt_Cupos(IntIdEstatus, StrFechaFlyDesde, StrFechaFlyHasta, StrFechaRegDesde, StrFechaRegHasta)

            If Not DtRptCupos Is Nothing OrElse DtRptCupos?.Rows.Count > 0 Then
                Try
                    GrvRptCuposID.DataSource = DtRptCupos
                    ' The grid shows this text in place of rows when the bound table is empty.
                    GrvRptCuposID.EmptyDataText = "No hay resultados."
                    GrvRptCuposID.DataBind()
                    GrvRptCuposID.UseAccessibleHeader = True
                    ' HeaderRow exists only after DataBind, and only when there are rows, so this
                    ' must follow it. Setting TableHeader makes the header render inside a thead
                    ' element.
                    If GrvRptCuposID.HeaderRow IsNot Nothing Then GrvRptCuposID.HeaderRow.TableSection = TableRowSection.TableHeader
                Catch ex As Exception

                End Try
            End If
        Else
            Dim DtRptCupos As DataTable = objRequest.Bloq_Rpt_Cupos(IntIdEstatus, StrFechaFlyDesde, StrFechaFlyHasta, StrFechaRegDesde, StrFechaRegHasta)

            If Not DtRptCupos Is Nothing OrElse DtRptCupos?.Rows.Count > 0 Then
                Try
                    GrvRptCuposID.DataSource = DtRptCupos
                    GrvRptCuposID.EmptyDataText = "No hay resultados."
                    GrvRptCuposID.DataBind()
                    GrvRptCuposID.UseAccessibleHeader = True
                    If GrvRptCuposID.HeaderRow IsNot Nothing Then GrvRptCuposID.HeaderRow.TableSection = TableRowSection.TableHeader
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub btnConsultaRptID_ServerClick(sender As Object, e As EventArgs) Handles btnConsultaRptID.ServerClick
        Rpt_Bloqueos()
    End Sub
End Class
