''' <summary>
''' Checks the pages that read the database. It covers tposcarga.aspx drawing the self-service pumps
''' and showing its own query error in the page, and clean.aspx freeing a station's pumps without
''' leaving connections open. It also covers the redirect to the error page when no database can be
''' reached, and the error page encoding its text and going back. Each test first sets the tables
''' with Datos statements, then reads a page's HTML through Pagina with a client from Cliente.
''' </summary>
Public Class BaseDatosTests

    ''' <summary>
    ''' The image name is built from the given text; for example, "3-6-M" gives PC3-6-M.jpg.
    ''' </summary>
    Private Shared Function Imagen(ByVal nombre As String) As String
        Return "<img src='/coves/design/imgautoservicio/PC" & nombre & ".jpg'>"
    End Function

    <Fact>
    Public Sub TPosCargaMuestraLasBombasDeAutoservicio()
        Datos("DELETE FROM TPosCarga",
              "INSERT INTO TPosCarga (NumPosCarga, NumEs, EstadoActual, Producto, Prepago, ModoOperacion) VALUES " &
              "(4,1,7,2,0,3), (1,1,1,0,50,3), (2,1,1,0,0,3), (3,1,6,1,0,3), (5,1,6,3,0,3), (6,1,11,1,0,3), " &
              "(7,2,11,2,0,3), (8,1,7,1,0,1), (9,0,7,1,0,3), (10,1,3,2,0,3)")
        Dim html = Pagina(Cliente(), "tposcarga.aspx")
        ' The expected span lists the positions in number order, leaves out 8 and 9, and ends with
        ' the sound tag.
        Assert.Contains("<span id=""LPosiciones"">" & Imagen("1-15") & Imagen("2-1") & Imagen("3-6-M") & Imagen("4-7-P") &
                        Imagen("5-6-D") & Imagen("6-11") & Imagen("7-11") & Imagen("10-3") &
                        "<BGSOUND SRC='/coves/design/imgautoservicio/NoAutorizado.wav' ></span>", html)
    End Sub

    <Fact>
    Public Sub TPosCargaMuestraElErrorDeSuConsulta()
        ' Renaming the table makes the page's query fail; Finally renames it back so that later
        ' tests still find TPosCarga.
        Datos("ALTER TABLE TPosCarga RENAME TO TPosCargaAparte")
        Try
            Assert.Contains("<span id=""LPosiciones"">SQLite error", Pagina(Cliente(), "tposcarga.aspx"))
        Finally
            Datos("ALTER TABLE TPosCargaAparte RENAME TO TPosCarga")
        End Try
    End Sub

    <Fact>
    Public Sub CleanLiberaLasBombasDeSuEstacion()
        Datos("DELETE FROM TPosCarga",
              "INSERT INTO TPosCarga (NumPosCarga, NumEs, NumUsuario) VALUES (0,1,7), (1,1,7), (2,1,8), (1,2,7)")
        Assert.Contains("window.close();", Pagina(Cliente(), "clean.aspx?NumEs=1"))
        ' Ordered by NumEs and then NumPosCarga, the rows read 7,0,0,7: position 0 of station 1
        ' keeps its 7, positions 1 and 2 of station 1 drop to 0, and station 2 is left alone.
        Assert.Equal("7,0,0,7", Datos("SELECT group_concat(NumUsuario) FROM (SELECT NumUsuario FROM TPosCarga ORDER BY NumEs, NumPosCarga)"))
        Dim abiertas = ConexionesAbiertas()
        ' Ten more requests may leave at most one more open connection than before, so each
        ' request must close its own.
        For i = 1 To 10
            Pagina(Cliente(), "clean.aspx?NumEs=1")
        Next
        Assert.InRange(ConexionesAbiertas(), 0, abiertas + 1)
    End Sub

    <Fact, Trait("Category", "SinBaseDatos")>
    Public Sub SinBaseDatosLasPaginasLlevanALaPaginaDeError()
        Dim c = Cliente()
        ' tposcarga.aspx redirects with only back and err, while clean.aspx also adds ref and
        ' error.
        Assert.Equal("/coves/comunes/error.aspx?back=-1&err=0", c.GetAsync("tposcarga.aspx").Result.Headers.Location.OriginalString)
        Dim destino = c.GetAsync("clean.aspx?NumEs=1").Result.Headers.Location.OriginalString
        Assert.StartsWith("/coves/comunes/error.aspx?back=-1&err=0&ref=Base Datos: coves, Servidor: 127.0.0.1&error=", destino)
        Dim html = Pagina(c, destino)
        Assert.Contains("<p>Base Datos: coves, Servidor: 127.0.0.1</p>", html)
        ' The client's error has one line per attempt; encripta joins them.
        Assert.Contains(")Snix_Connect", html)
    End Sub

    <Fact>
    Public Sub LaPaginaDeErrorCodificaElTextoYRegresa()
        ' %22r%22 decodes to "r" in quotes and falla+%26+x to "falla & x"; the page HTML-encodes
        ' both, and back=-2 becomes history.go(-2).
        Dim html = Pagina(Cliente(), "comunes/error.aspx?back=-2&ref=%22r%22&error=falla+%26+x")
        Assert.Contains("<p>falla &amp; x</p>", html)
        Assert.Contains("<p>&quot;r&quot;</p>", html)
        Assert.Contains("history.go(-2);", html)
    End Sub

End Class
