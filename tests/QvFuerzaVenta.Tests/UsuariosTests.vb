''' <summary>
''' Opens usuarios1.aspx and checks that the folded text of GridView1 holds a full row for each of
''' two users, each ending with the user's job title.
''' </summary>
Public Class UsuariosTests

    <Fact>
    Public Sub Usuarios1_ListaLosUsuariosConSuCargo()
        Dim grid As String = Sitio.Abrir("usuarios1.aspx").Texto("GridView1")

        Assert.Contains("mperez María Pérez 12345678 x1 2 mperez@qv.example maria@correo.example Vendedora", grid)
        Assert.Contains("jgomez José Gómez 87654321 x2 1 jgomez@qv.example jose@correo.example Supervisor", grid)
    End Sub
End Class
