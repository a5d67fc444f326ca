Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.UI.WebControls

''' <summary>
''' Code-behind of the Conexiones page, whose compiled form (ASP.conexiones_aspx, in App.dll)
''' builds the control tree. It does not wire handlers by name, so each one says Handles.
''' </summary>
Public Class conexiones
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The station, the send and tank gauge times, this server's address, and the grids of
    ''' dispensers, printers, program versions and invoice series.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objcn As SqlConnection
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strsql As String
        Dim MConexion As String

        strsql = ""

        ' Application("Conexion") is filled from appSettings in Global's Application_Start.
        MConexion = Application("Conexion")

        objcn = Nothing
        cmd = New SqlCommand
        dr = Nothing
        Try
            ' If opening fails, the redirect carries err=0 with the database and server names.
            ' Response.Redirect with one argument ends the response, so nothing below runs on an
            ' unopened connection.
            objcn = New SqlConnection(MConexion)
            objcn.Open()
            cmd.Connection = objcn
        Catch
            ' The client's error text can span several lines, which QuitarCambioDeLinea joins so
            ' that it fits in the query string.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The error text is kept and the redirect is made after the Try, once Finally has closed
        ' the connection.
        Dim errorTexto As String = Nothing
        Try
            strsql = "Select NumEs, RazonSocial From TEstaciones Where NumEs > 0"
            cmd.CommandText = strsql
            dr = cmd.ExecuteReader()
            ' The result of Read is not checked; with no station above 0, reading the fields fails
            ' and the error page gets this query.
            dr.Read()
            Me.lblNumEs.Text = dr("NumEs")
            Me.lblRazonSocial.Text = dr("RazonSocial")
            dr.Close()

            strsql = "Select Variable, Valor From TConfiguracion Where Variable = @Envio Or Variable = @Veeder"
            cmd.CommandText = strsql
            ' The command is reused for every query, so these parameters are cleared after use;
            ' otherwise they would be sent with the later queries.
            cmd.Parameters.AddWithValue("@Envio", "ProximoEnvio")
            cmd.Parameters.AddWithValue("@Veeder", "UltimaConexionVeeder")
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' Only the two variables are selected, so any row that is not ProximoEnvio is the
                ' Veeder time.
                If dr("Variable") = "ProximoEnvio" Then
                    Me.LProximoEnvio.Text = "Próximo envío de datos: " + dr("Valor")
                Else
                    Me.LUltimaConexionVeeder.Text = "Última conexión del Veeder: " + dr("Valor")
                End If
            End While
            dr.Close()
            cmd.Parameters.Clear()

            Me.LMiIp.Text = "Mi IP: " + Request.ServerVariables("LOCAL_ADDR")

            strsql = "Select NumDispensario, Descripcion, DireccionIP, MAC, VersionCODI, EstadoConexion From TDispensarios Order by NumDispensario"
            ' Each grid is bound straight to an open reader, which Llenar closes before the next
            ' query runs on the same connection.
            Llenar(cmd, strsql, Me.DatosDispensarios)
            strsql = "Select NumImpresora, Descripcion, NombreODireccion, MAC, EstadoConexion From TImpresoras Order by NumImpresora"
            Llenar(cmd, strsql, Me.DatosImpresoras)
            strsql = "Select Programa, Version From TVersiones Order by Programa"
            Llenar(cmd, strsql, Me.DatosVersiones)
            ' The subquery counts each series' invoices, giving 0 for a series with none; invoices
            ' of a series not in TSeriesFacturas are counted nowhere.
            strsql = "Select Serie As [Desc], FolioInicial, FolioFinal, (Select Count(*) From TFacturas Where TFacturas.Serie = TSeriesFacturas.Serie) As [No.Facturas] From TSeriesFacturas Order by Serie"
            cmd.CommandText = strsql
            dr = cmd.ExecuteReader()
            ' Mono's DataBinder reads the DataField "No.Facturas" as the path No, then Facturas.
            Dim series As New ArrayList
            While dr.Read()
                series.Add(New With {.Desc = dr("Desc"), .FolioInicial = dr("FolioInicial"), .FolioFinal = dr("FolioFinal"), .No = New With {.Facturas = dr("No.Facturas")}})
            End While
            dr.Close()
            ' The list is bound after the reader has closed, so this binding needs no open reader.
            Me.DatosFacturas.DataSource = series
            Me.DatosFacturas.DataBind()
        Catch
            errorTexto = Err.Description
        Finally
            objcn.Close()
        End Try
        If errorTexto IsNot Nothing Then
            ' strsql still holds the query that failed, and err=-1 sets query errors apart from
            ' connection errors (err=0).
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(errorTexto, "") + "&sql=" + strsql)
        End If
    End Sub

    Private Sub Llenar(ByVal cmd As SqlCommand, ByVal strsql As String, ByVal grid As DataGrid)
        cmd.CommandText = strsql
        Using dr As SqlDataReader = cmd.ExecuteReader()
            grid.DataSource = dr
            grid.DataBind()
        End Using
    End Sub

    ''' <summary>Dispenser rows: the hidden EstadoConexion (cell 5) gives the Conexion cell (6).</summary>
    Private Sub DatosDispensarios_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles DatosDispensarios.ItemDataBound
        ' Cells 0 to 5 follow the query's columns, NumDispensario through EstadoConexion, and cell
        ' 6 is where the state is shown.
        MostrarConexion(e.Item, 5, 6)
    End Sub

    ''' <summary>Printer rows: the hidden EstadoConexion (cell 4) gives the Conexion cell (5).</summary>
    Private Sub DatosImpresoras_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles DatosImpresoras.ItemDataBound
        MostrarConexion(e.Item, 4, 5)
    End Sub

    Private Sub MostrarConexion(ByVal item As DataGridItem, ByVal oculta As Integer, ByVal visible As Integer)
        ' Header and footer rows carry no data, so they are left as they are.
        If item.ItemType = ListItemType.Header Or item.ItemType = ListItemType.Footer Then Exit Sub
        ' Only the text "1" counts as connected; 0, an empty cell or any other value shows Sin
        ' conexión in red.
        If item.Cells(oculta).Text = "1" Then
            item.Cells(visible).Text = "Conectado"
            item.Cells(visible).ForeColor = Color.Green
        Else
            item.Cells(visible).Text = "Sin conexión"
            item.Cells(visible).ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Invoice rows: Folios Totales (cell 3) is FolioFinal - FolioInicial + 1, and Folios
    ''' Restantes (cell 5) that total less Folios Utilizados (cell 4).
    ''' </summary>
    Private Sub DatosFacturas_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles DatosFacturas.ItemDataBound
        If e.Item.ItemType = ListItemType.Header Or e.Item.ItemType = ListItemType.Footer Then Exit Sub
        ' Cells 1 and 2 are FolioInicial and FolioFinal, and cell 4 is the invoice count. For
        ' example, 11 to 60 gives 60 - 11 + 1 = 50, and with 3 used, 47 remain.
        Dim totales As Integer = CInt(e.Item.Cells(2).Text) - CInt(e.Item.Cells(1).Text) + 1
        e.Item.Cells(3).Text = totales
        e.Item.Cells(5).Text = totales - CInt(e.Item.Cells(4).Text)
    End Sub

End Class
