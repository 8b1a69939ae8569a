Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site over HTTP as a browser does: it opens a page and posts its form back
''' with the hidden fields the page rendered.
''' </summary>
Public Class Sitio
    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("QV_URL"), "http://127.0.0.1:8080/")
    ' The SQL Server stand-in that ./start.sh starts.
    Public Const BaseDeDatos As String = "Data Source=127.0.0.1,14330;Initial Catalog=QV_FuerzadeVenta;User ID=qv;Password=qv"
    Private Shared ReadOnly Cliente As New HttpClient() With {.BaseAddress = New Uri(Base)}

    Public Shared Function Abrir(pagina As String) As Pagina
        Return Leer(Cliente.GetAsync(pagina).Result)
    End Function

    ''' <summary>
    ''' The content type that the site serves this file with.
    ''' </summary>
    Public Shared Function Tipo(archivo As String) As String
        Dim respuesta As HttpResponseMessage = Cliente.GetAsync(archivo).Result
        Assert.True(respuesta.IsSuccessStatusCode, archivo)
        Return respuesta.Content.Headers.ContentType.MediaType
    End Function

    Friend Shared Function Enviar(mensaje As HttpRequestMessage) As Pagina
        Return Leer(Cliente.SendAsync(mensaje).Result)
    End Function

    Private Shared Function Leer(respuesta As HttpResponseMessage) As Pagina
        Dim html As String = respuesta.Content.ReadAsStringAsync().Result
        Assert.True(respuesta.IsSuccessStatusCode, html)
        Return New Pagina(respuesta.RequestMessage.RequestUri, html)
    End Function
End Class

Public Class Pagina
    Public ReadOnly Direccion As Uri
    Public ReadOnly Html As String

    Public Sub New(direccion As Uri, html As String)
        Me.Direccion = direccion
        Me.Html = html
    End Sub

    ''' <summary>
    ''' Posts the form back: its hidden fields, then the given name/value pairs (a value given
    ''' for a hidden field replaces it; a name given twice sends both values, as a multiple select
    ''' does).
    ''' </summary>
    Public Function Enviar(ParamArray valores() As String) As Pagina
        Return Sitio.Enviar(Mensaje(valores))
    End Function

    ''' <summary>
    ''' Posts the form back as the ScriptManager does for a control inside an UpdatePanel.
    ''' </summary>
    Public Function EnviarParcial(panel As String, control As String, argumento As String, ParamArray valores() As String) As Pagina
        Dim m As HttpRequestMessage = Mensaje({"ScriptManager1", panel & "|" & control, "__EVENTTARGET", control, "__EVENTARGUMENT", argumento, "__ASYNCPOST", "true"}.Concat(valores).ToArray())
        m.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return Sitio.Enviar(m)
    End Function

    Private Function Mensaje(valores() As String) As HttpRequestMessage
        Dim campos As New List(Of KeyValuePair(Of String, String))
        For Each m As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            If Not Enumerable.Range(0, valores.Length \ 2).Any(Function(i) valores(2 * i) = m.Groups(1).Value) Then
                campos.Add(New KeyValuePair(Of String, String)(m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value)))
            End If
        Next
        For i As Integer = 0 To valores.Length - 2 Step 2
            campos.Add(New KeyValuePair(Of String, String)(valores(i), valores(i + 1)))
        Next
        Return New HttpRequestMessage(HttpMethod.Post, Direccion) With {.Content = New FormUrlEncodedContent(campos)}
    End Function

    ''' <summary>
    ''' The text inside the element with this id, tags removed and spaces folded.
    ''' </summary>
    Public Function Texto(id As String) As String
        Dim m As Match = Regex.Match(Html, "<(\w+)[^>]*\bid=""" & id & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        Assert.True(m.Success, "no element " & id)
        Return Plano(m.Groups(2).Value)
    End Function

    ''' <summary>
    ''' The text of a piece of HTML, tags removed and spaces folded.
    ''' </summary>
    Public Shared Function Plano(html As String) As String
        Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", " ")), "\s+", " ").Trim()
    End Function

    ''' <summary>
    ''' The options of the select with this id, each as "value=text".
    ''' </summary>
    Public Function Opciones(id As String) As String()
        Dim m As Match = Regex.Match(Html, "<select[^>]*\bid=""" & id & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        Assert.True(m.Success, "no select " & id)
        Return Regex.Matches(m.Groups(1).Value, "<option[^>]*value=""([^""]*)""[^>]*>([^<]*)</option>").
            Select(Function(o) o.Groups(1).Value & "=" & WebUtility.HtmlDecode(o.Groups(2).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The opening tag of the element with this id.
    ''' </summary>
    Public Function Etiqueta(id As String) As String
        Dim m As Match = Regex.Match(Html, "<\w+[^>]*\bid=""" & id & """[^>]*>")
        Assert.True(m.Success, "no element " & id)
        Return m.Value
    End Function
End Class
