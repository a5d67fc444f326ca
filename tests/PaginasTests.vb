Public Class PaginasTests

    <Fact>
    Public Sub PruebaMuestraIpYFecha()
        Dim html = Pagina(Cliente(), "prueba.aspx")
        ' The caller's address, or its name where the host resolves it.
        Assert.Matches("IP: (127\.0\.0\.1|localhost)<br>Fecha: " & Today.ToString("dd/MM/yyyy"), html)
    End Sub

    <Fact>
    Public Sub SubirVellaroMuestraSuForma()
        Assert.Contains("id=""forma""", Pagina(Cliente(), "subir_vellaro1.aspx"))
    End Sub

End Class
