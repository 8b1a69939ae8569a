' Prepares the passenger-detail form. On the first request BindGrid binds gvDisponPaxID to a blank
' passenger table, and listarTipoPax fills the passenger-type list from Tipo_Pax. The blank table
' is also kept in view state under CurrentTable, so it travels with the page between requests.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Public Class Disponibilidad_Detalle
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            BindGrid()
            listarTipoPax()
        End If
    End Sub

    Public Sub listarTipoPax()
        Dim _objPaxType As Tipo_Pax = New Tipo_Pax(0, Nothing, Nothing, False, False)
        Dim _List As List(Of Tipo_Pax)

        _List = _objPaxType.listarTipoPax

        ' Items take id as their value and str_Descripcion as their text; both must be public
        ' properties of Tipo_Pax.
        lstTipoPaxID.DataSource = _List
        lstTipoPaxID.DataValueField = "id"
        lstTipoPaxID.DataTextField = "str_Descripcion"
        lstTipoPaxID.DataBind()
    End Sub

    Public Sub test()
        Dim rowCount As Integer = 1
        Dim cellCount As Integer = 4

        For i As Integer = 1 To rowCount
            Dim row As New HtmlTableRow
            For j As Integer = 1 To cellCount
                Dim cell As New HtmlTableCell
                cell.InnerText = "Row " & i & ", Cell " & j
                row.Cells.Add(cell)
            Next
        Next
    End Sub

    Private Sub BindGrid()
        ' All eight columns are strings, so an empty row binds without any type conversion.
        Dim dt As New DataTable()
        dt.Columns.Add(New DataColumn("Dni", GetType(String)))
        dt.Columns.Add(New DataColumn("Nombres", GetType(String)))
        dt.Columns.Add(New DataColumn("Apellidos", GetType(String)))
        dt.Columns.Add(New DataColumn("Pasaporte", GetType(String)))
        dt.Columns.Add(New DataColumn("Telefono", GetType(String)))
        dt.Columns.Add(New DataColumn("Correo", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo_Pax", GetType(String)))
        dt.Columns.Add(New DataColumn("CodFact_Clnt", GetType(String)))
        ' One empty row is added so the grid renders a single blank row instead of its empty-data
        ' view.
        dt.Rows.Add()
        ' DataTable is serializable, so it can be stored in view state and read back on a later
        ' postback of this page.
        ViewState("CurrentTable") = dt

        gvDisponPaxID.DataSource = dt
        gvDisponPaxID.DataBind()
    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtDniID_TextChanged(sender As Object, e As EventArgs) Handles txtDniID.TextChanged
        txtNombresID.Text = "TEST"
    End Sub

    Public Sub BuscarPasajero(cedulaPax As String)
    End Sub
End Class
