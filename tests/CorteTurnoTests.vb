Imports System.Text.RegularExpressions

Public Class CorteTurnoTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor resets the tables before
    ''' every one. It seeds station 5 and two users whose option grants differ. It also seeds three
    ''' pumps: pumps 2 and 1 belong to station 5 in modes 1 and 3, and pump 3 belongs to station 6.
    ''' </summary>
    Public Sub New()
        Datos("DELETE FROM TEstaciones", "DELETE FROM TUsuariosCoves", "DELETE FROM TOpcionesAut", "DELETE FROM TPosCarga",
              "DELETE FROM TConfiguracion",
              "INSERT INTO TEstaciones VALUES (5, 'EST5', 'Gasolinera del Norte')",
              "INSERT INTO TUsuariosCoves VALUES (7, 'pepe', 'secreto'), (8, 'ana', 'otra')",
              "INSERT INTO TOpcionesAut VALUES (7, 103), (7, 53), (8, 105)",
              "INSERT INTO TPosCarga (NumPosCarga, NumEs, ModoOperacion) VALUES (2, 5, 1), (1, 5, 3), (3, 6, 3)",
              "INSERT INTO TConfiguracion VALUES ('CodigoProducto', 'ABCDEFGHIJKL1')")
    End Sub

    ''' <summary>Posts validar.aspx's form, as the browser does, with a nickname and password.</summary>
    Private Shared Function Entrar(ByVal c As HttpClient, ByVal clave As String) As HttpResponseMessage
        Return Enviar(c, Pagina(c, "validar.aspx"), New Dictionary(Of String, String) From {{"CSobreNombre", "pepe"}, {"CClave", clave}})
    End Function

    ''' <summary>Posts a page's hidden fields and the given ones to the shift-cut page.</summary>
    Private Shared Function Enviar(ByVal c As HttpClient, ByVal html As String, ByVal campos As Dictionary(Of String, String)) As HttpResponseMessage
        ' The lookahead admits only hidden inputs, and only tags whose name comes before value are
        ' matched. Each captured value overwrites any caller field with the same name.
        For Each m As Match In Regex.Matches(html, "<input(?=[^>]*type=""hidden"")[^>]*name=""(\w+)""[^>]*value=""([^""]*)""")
            campos(m.Groups(1).Value) = m.Groups(2).Value
        Next
        ' With automatic redirects off, a redirect comes back as this response itself, so callers
        ' can read its Location header.
        Return c.PostAsync("gasolinera/corteturno/corte_turno1.aspx", New FormUrlEncodedContent(campos)).Result
    End Function

    <Fact>
    Public Sub ValidarMuestraLaEstacion()
        Dim html = Pagina(Cliente(), "validar.aspx")
        Assert.Contains("<span id=""LEstacion"">EST5</span>", html)
        Assert.Matches("<input name=""NumEs"" [^>]*value=""5""", html)
        Assert.Contains("action=""gasolinera/corteturno/corte_turno1.aspx""", html)
        ' Once no station row exists, validar.aspx answers with a redirect to the error page
        ' instead of rendering the form.
        Datos("DELETE FROM TEstaciones")
        Assert.StartsWith("/coves/comunes/error.aspx?back=-1&err=-1", Cliente().GetAsync("validar.aspx").Result.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub ElCorteDeTurnoMuestraAlUsuarioSusBombasYSuMenu()
        Dim c = Cliente()
        Dim html = Entrar(c, "secreto").Content.ReadAsStringAsync().Result
        Assert.Contains("<span id=""LUsuario"">pepe</span>", html)
        ' Pumps 1 and 2 must be listed in ascending order even though pump 2 was inserted first.
        ' Pump 3 belongs to station 6 and must be absent.
        Assert.Matches("<option value=""1"">1</option>\s*<option value=""2"">2</option>\s*</select>", html)
        Assert.DoesNotContain("<option value=""3"">", html)
        Assert.Contains("<input type=""hidden"" name=""NumEs"" value=""5"">", html)
        ' Options 103 and 53 are pepe's; 105 (Recepciones) is ana's.
        Assert.Contains("text=Existencias;", html)
        Assert.Contains("text=Cortes de Turno;", html)
        Assert.DoesNotContain("text=Recepciones;", html)
        ' Posting the page back keeps the user and lists each pump once.
        html = Enviar(c, html, New Dictionary(Of String, String) From {{"BtnEsteMomento", "Aplicar corte en este Momento"}}).Content.ReadAsStringAsync().Result
        ' The user label survives the postback, so the login state carries over through the same
        ' client's cookie.
        Assert.Contains("<span id=""LUsuario"">pepe</span>", html)
        Assert.Matches("<select name=""PosDisp""[^>]*>\s*<option value=""1"">1</option>\s*<option value=""2"">2</option>\s*</select>", html)
    End Sub

    <Fact>
    Public Sub UnaClaveErroneaLlevaALaPaginaDeError()
        ' A wrong password gets the same error redirect as a missing station.
        Assert.StartsWith("/coves/comunes/error.aspx?back=-1&err=-1", Entrar(Cliente(), "mala").Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub ArribaAutoservicioMarcaLasBombasDeAutoservicioDeLaEstacion()
        Dim c = Cliente()
        Entrar(c, "secreto")
        Assert.Contains("<span id=""LPosiciones""><img></span>", Pagina(c, "arribaautoservicio.aspx"))
        Datos("UPDATE TPosCarga SET ModoOperacion = 1 WHERE NumEs = 5")
        Assert.Contains("<span id=""LPosiciones""></span>", Pagina(c, "arribaautoservicio.aspx"))
        ' Ten further page loads may add at most one established connection, which shows that each
        ' request returns its connection to the pool.
        Dim abiertas = ConexionesAbiertas()
        For i = 1 To 10
            Pagina(c, "arribaautoservicio.aspx")
        Next
        Assert.InRange(ConexionesAbiertas(), 0, abiertas + 1)
    End Sub

End Class
