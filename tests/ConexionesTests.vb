''' <summary>
''' Fills every table that conexiones.aspx reads, then checks the page's text and cell colours. It
''' covers the station line, the two TConfiguracion times, the server address, dispensers and
''' printers with their connection state, and the versions and invoice series.
''' </summary>
Public Class ConexionesTests

    <Fact>
    Public Sub ConexionesMuestraLaEstacionSusEquiposYSusFolios()
        Datos("DELETE FROM TEstaciones", "DELETE FROM TConfiguracion", "DELETE FROM TDispensarios", "DELETE FROM TImpresoras",
              "DELETE FROM TVersiones", "DELETE FROM TSeriesFacturas", "DELETE FROM TFacturas",
              "INSERT INTO TEstaciones VALUES (5, 'EST5', 'Gasolinera del Norte')",
              "INSERT INTO TConfiguracion VALUES ('ProximoEnvio', '16-12-2026 10:00'), ('UltimaConexionVeeder', '16-12-2026 09:00')",
              "INSERT INTO TDispensarios VALUES (1, 'Isla 1', '10.0.0.5', 'AA:01', '1.2', 1), (2, 'Isla 2', '10.0.0.6', 'AA:02', '1.3', 0)",
              "INSERT INTO TImpresoras VALUES (1, 'Caja', 'LPT1', 'BB:01', 0)",
              "INSERT INTO TVersiones VALUES ('coves', '3.1'), ('codi', '1.2')",
              "INSERT INTO TSeriesFacturas VALUES ('A', 11, 60)",
              "INSERT INTO TFacturas VALUES ('A', 11), ('A', 12), ('A', 13), ('B', 1)")
        Dim html = Pagina(Cliente(), "conexiones.aspx")
        Dim contenido = Texto(html)
        Assert.Contains(" Conexiones 5 Gasolinera del Norte ", contenido)
        Assert.Contains(" Próximo envío de datos: 16-12-2026 10:00 ", contenido)
        Assert.Contains(" Última conexión del Veeder: 16-12-2026 09:00 ", contenido)
        Assert.Contains(" Mi IP: 127.0.0.1 ", contenido)
        ' Dispenser 1 has state 1 and shows Conectado; dispenser 2 has state 0 and shows Sin
        ' conexión.
        Assert.Contains(" 1 Isla 1 10.0.0.5 AA:01 1.2 Conectado 2 Isla 2 10.0.0.6 AA:02 1.3 Sin conexión ", contenido)
        Assert.Contains(" 1 Caja LPT1 BB:01 Sin conexión ", contenido)
        Assert.Contains("color:Green;font-weight:bold;"">Conectado<", html)
        Assert.Contains("color:Red;font-weight:bold;"">Sin conexión<", html)
        ' codi comes before coves because of Order by Programa; the invoice of series B has no
        ' series row, so it is counted nowhere.
        Assert.Contains(" Programa Version codi 1.2 coves 3.1 ", contenido)
        ' 11 to 60 holds 50 folios; 3 of series A are used, 47 remain.
        Assert.Contains(" Folios Restantes A 11 60 50 3 47 ", contenido)
    End Sub

End Class
