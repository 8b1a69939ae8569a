' Fills the route and airline list controls from their business classes on the first request only;
' postbacks skip the rebinding.
Partial Public Class Ftu1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            CargaVariables()
        End If
    End Sub

    Sub CargaVariables()
        ListarRutas()
        ListarAerolinea()
    End Sub

    Sub ListarRutas()
        ' An empty Rutas instance is built only to call listarRutas; each returned item supplies
        ' id as the list value and str_ruta as its text.
        Dim oBusiness As New Rutas(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim lstData As List(Of Rutas) = oBusiness.listarRutas()
        Me.lstRutasID.DataSource = lstData
        Me.lstRutasID.DataValueField = "id"
        Me.lstRutasID.DataTextField = "str_ruta"
        Me.lstRutasID.DataBind()
    End Sub

    Sub ListarAerolinea()
        ' Same pattern as the routes: the empty Aerolinea object lists items bound by id and
        ' str_descripcion.
        Dim oBusiness As New Aerolinea(Nothing, Nothing, Nothing)
        Dim lstData As List(Of Aerolinea) = oBusiness.listarAerolinea()
        Me.lstLaID.DataSource = lstData
        Me.lstLaID.DataValueField = "id"
        Me.lstLaID.DataTextField = "str_descripcion"
        Me.lstLaID.DataBind()
    End Sub
End Class
