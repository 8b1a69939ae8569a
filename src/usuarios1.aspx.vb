' Shows the users returned by Usuarios.listarUsuario in GridView1, binding only on the first
' request.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class usuarios1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            Dim _usuarioSql As Usuarios = New Usuarios(0, Nothing, Nothing, Nothing, Nothing, 0, Nothing, 0, False, Nothing, Nothing, Date.MinValue, Nothing, False)
            BindListUserGrid(_usuarioSql.listarUsuario())
        End If
    End Sub

    Private Sub BindListUserGrid(ListUser As List(Of Usuarios))
        GridView1.DataSource = ListUser
        GridView1.DataBind()
        ' These settings follow DataBind because HeaderRow exists only once the grid is bound;
        ' together they render the header as th cells inside a thead section.
        GridView1.UseAccessibleHeader = True
        GridView1.HeaderRow.TableSection = TableRowSection.TableHeader
    End Sub
End Class
