Imports System.Text.RegularExpressions

Public Class PaginasDePruebaTests

    <Fact>
    Public Sub Test1_ElBotonListaLasOpcionesElegidas()
        Dim pagina As Pagina = Sitio.Abrir("Test1.aspx")
        Assert.Contains("href=""Reservas.aspx""", pagina.Html)
        Assert.Contains("<footer", pagina.Html)

        ' lstMultID is given twice, so both A and C are posted, as a multiple select sends them;
        ' the Button1 pair makes the post count as that button's click.
        pagina = pagina.Enviar("lstMultID", "A", "lstMultID", "C", "Button1", "Button")

        ' Each chosen value is followed by a dash, so choosing A and C gives "A- C-".
        Assert.Equal("A- C-", pagina.Texto("Label1"))
    End Sub

    <Fact>
    Public Sub Test1_ElEnlaceMuestraElPopupConElTexto()
        Dim pagina As Pagina = Sitio.Abrir("Test1.aspx")
        Assert.Contains("visibility: hidden", pagina.Etiqueta("popup1"))

        ' Setting __EVENTTARGET to the link reproduces the link's own postback, and TextBox1's
        ' text travels with it.
        pagina = pagina.Enviar("TextBox1", "hola", "__EVENTTARGET", "lnkTestID")

        ' Spaces are removed because the hidden state is written as "visibility: hidden" but the
        ' visible one is checked without spaces.
        Assert.Contains("visibility:visible", pagina.Etiqueta("popup1").Replace(" ", ""))
        Assert.Equal("hola", pagina.Texto("Label2"))
    End Sub

    <Fact>
    Public Sub Test_ElegirUnDiaActualizaSoloElPanel()
        Dim pagina As Pagina = Sitio.Abrir("test.aspx")
        ' Captures the postback argument of the day whose link text is 15, so it can be sent back
        ' exactly as rendered.
        Dim dia As Match = Regex.Match(pagina.Html, "__doPostBack\('Calendar1','(\d+)'\)""[^>]*>15<")
        Assert.True(dia.Success)
        Assert.Contains("__doPostBack('Calendar2'", pagina.Html)

        ' The partial post names the panel and the calendar, so the server answers with an update
        ' delta instead of a whole page.
        Dim respuesta As Pagina = pagina.EnviarParcial("UpdatePanel1", "Calendar1", dia.Groups(1).Value)

        Assert.Contains("|updatePanel|UpdatePanel1|", respuesta.Html)
        Assert.DoesNotContain("<html", respuesta.Html)
        ' Within the delta, the day just chosen is rendered with a silver background.
        Assert.Matches("background-color:Silver;[^>]*><a href=""javascript:__doPostBack\('Calendar1','" & dia.Groups(1).Value & "'\)", respuesta.Html)
    End Sub
End Class
