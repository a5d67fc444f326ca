' Builds the Conexiones page's control tree in code: a title, five labels and four DataGrids
' (DatosDispensarios, DatosImpresoras, DatosVersiones, DatosFacturas) with the literal HTML around
' them, all inside one server form. The constructor loads the string resource and the
' file-dependency list once into shared fields, and every later instance reuses them.
' FrameworkInitialize then points the page at that resource, builds the tree, registers the
' dependencies and turns on request validation. Each builder stores its control in the matching
' field inherited from conexiones before returning, so the base page can bind data to the grids
' and fill the labels.
Imports coves
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class for ~/conexiones.aspx. It adds only construction and layout on top of conexiones;
''' data loading and event handling belong to the base class.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class conexiones_aspx
    Inherits conexiones

    ''' <summary>
    ''' Set once the first instance has filled the two shared fields below. After that, constructors
    ''' skip the resource read and the dependency lookup.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' The page's string resource, read once per application domain. FrameworkInitialize hands it
    ''' to SetStringResourcePointer so CreateResourceBasedLiteralControl can cut literal text out of
    ''' it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the .aspx and .vb files, kept in the form GetWrappedFileDependencies returns
    ''' so AddWrappedFileDependencies can take it back unchanged on every request.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs for each request's page instance. It does the shared one-time setup and then raises the
    ''' script timeout for this request.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' Sets the app-relative path before anything resolves URLs or dependencies against it. The
        ' two dependency entries below use the same path.
        Me.AppRelativeVirtualPath = "~/conexiones.aspx"
        ' Only the first instance fills the shared fields. Later instances go straight to the
        ' timeout line and reuse the cached resource and dependency list.
        If Not conexiones_aspx.__initialized Then
            conexiones_aspx.__stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/conexiones.aspx"
            dependencies(1) = "~/conexiones.aspx.vb"
            ' Converts the plain path array into the wrapped form stored in __fileDependencies.
            ' FrameworkInitialize registers that object on every request.
            conexiones_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            conexiones_aspx.__initialized = True
        End If
        ' ScriptTimeout is measured in seconds, so 30000000 allows a request to run for about 347
        ' days (30000000 / 86400) before the server stops it.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False means handlers such as Page_Load are not wired up by name. The base class
    ''' must attach its page event handlers explicitly, for example with Handles.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Makes the Titulo label, stores it in the inherited field and gives it the fixed text
    ''' Conexiones as a parsed child literal.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As Label = New Label()
        Me.Titulo = ctrl
        ' The theme skin is applied before the ID and other properties are set, so any value set
        ' afterwards in a builder wins over the skin. Every builder in this class keeps this
        ' order.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        ' Adding the text as a parsed child makes it the label's content. Setting Text later from
        ' code replaces it.
        parser.AddParsedSubObject(New LiteralControl("Conexiones"))
        Return ctrl
    End Function

    ''' <summary>
    ''' lblNumEs and lblRazonSocial start empty and bold. They render side by side in the title
    ''' cell, separated by one space literal, so the base class is expected to fill both.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControllblNumEs() As Label
        Dim ctrl As Label = New Label()
        Me.lblNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblNumEs"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllblRazonSocial() As Label
        Dim ctrl As Label = New Label()
        Me.lblRazonSocial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblRazonSocial"
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    ''' <summary>
    ''' LProximoEnvio, LUltimaConexionVeeder and LMiIp have no text or styling of their own here.
    ''' Each sits alone in a full-width table row.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlLProximoEnvio() As Label
        Dim ctrl As Label = New Label()
        Me.LProximoEnvio = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LProximoEnvio"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlLUltimaConexionVeeder() As Label
        Dim ctrl As Label = New Label()
        Me.LUltimaConexionVeeder = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUltimaConexionVeeder"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlLMiIp() As Label
        Dim ctrl As Label = New Label()
        Me.LMiIp = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LMiIp"
        Return ctrl
    End Function

    ' Dispensarios grid

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosHeaderStyle(ByVal style As TableItemStyle)
        ' Header style shared by the look of all four grids: bold Verdana, no wrapping, centred
        ' white text on RGB (0,0,153), a dark blue. The Impresoras, Versiones and Facturas header
        ' builders repeat the same settings, so a change of look has to be made in all four.
        style.Font.Names = New String() {"Verdana"}
        style.Font.Bold = True
        style.Wrap = False
        style.HorizontalAlign = HorizontalAlign.Center
        style.ForeColor = Color.White
        style.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosNumeroStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Column order in the builders sets the cell index of each row. For Dispensarios that is No.
    ''' Disp 0, Descripcion 1, Direccion IP 2, MAC 3, Version CODI 4, hidden EstadoConexion 5 and
    ''' Conexion 6. Any code that reads Cells(n) depends on this order.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosNumero() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "NumDispensario"
        column.HeaderText = "No. Disp"
        Me.__BuildControlDispensariosNumeroStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosDescripcionStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosDescripcion() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "Descripcion"
        column.HeaderText = "Descripcion"
        Me.__BuildControlDispensariosDescripcionStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosDireccionIPStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosDireccionIP() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "DireccionIP"
        column.HeaderText = "Direccion IP"
        Me.__BuildControlDispensariosDireccionIPStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosMACStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosMAC() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "MAC"
        column.HeaderText = "MAC"
        Me.__BuildControlDispensariosMACStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosVersionCODIStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosVersionCODI() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "VersionCODI"
        column.HeaderText = "Version CODI"
        Me.__BuildControlDispensariosVersionCODIStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosEstadoOcultoStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosEstadoOculto() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        ' A hidden BoundColumn still creates its cell in each row's Cells collection but does not
        ' render it. So EstadoConexion stays available at index 5 while only the Conexion column
        ' shows it.
        column.Visible = False
        column.DataField = "EstadoConexion"
        Me.__BuildControlDispensariosEstadoOcultoStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosConexionHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(5.0R, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosConexionItemStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
        style.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The visible Conexion column binds the same EstadoConexion field as the hidden one. Its
    ''' header is held to 5 percent of the grid width, and its cells get a white background, which
    ''' overrides the row colours for that column only.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDispensariosConexion() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "EstadoConexion"
        column.HeaderText = "Conexion"
        Me.__BuildControlDispensariosConexionHeaderStyle(column.HeaderStyle)
        Me.__BuildControlDispensariosConexionItemStyle(column.ItemStyle)
        Return column
    End Function

    ''' <summary>
    ''' Adds the seven Dispensarios columns in display and index order. Inserting or reordering a
    ''' column shifts the cell index of every column after it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosColumns(ByVal columns As DataGridColumnCollection)
        columns.Add(Me.__BuildControlDispensariosNumero())
        columns.Add(Me.__BuildControlDispensariosDescripcion())
        columns.Add(Me.__BuildControlDispensariosDireccionIP())
        columns.Add(Me.__BuildControlDispensariosMAC())
        columns.Add(Me.__BuildControlDispensariosVersionCODI())
        columns.Add(Me.__BuildControlDispensariosEstadoOculto())
        columns.Add(Me.__BuildControlDispensariosConexion())
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlDispensariosPagerStyle(ByVal style As DataGridPagerStyle)
        ' Numeric page links only appear when paging is on. AllowPaging is not set in this file,
        ' so this setting only matters if the base class turns paging on.
        style.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' Builds DatosDispensarios and stores it in the inherited field before styling. It takes the
    ''' full width of its table cell, uses extra-small Verdana and shows a footer row.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDatosDispensarios() As DataGrid
        Dim grid As DataGrid = New DataGrid()
        Me.DatosDispensarios = grid
        ' The skin goes first here too, so the width, font and column settings below override
        ' whatever the theme sets for DataGrid.
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "DatosDispensarios"
        ' The footer row renders even with no content. It stays blank unless the base class writes
        ' into it, for example during item binding.
        grid.ShowFooter = True
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        grid.HorizontalAlign = HorizontalAlign.Center
        ' With generation off, only the seven columns added below appear. Extra fields in the data
        ' source are ignored, and a missing DataField such as MAC makes binding fail.
        grid.AutoGenerateColumns = False
        grid.Font.Size = FontUnit.XSmall
        grid.Font.Names = New String() {"Verdana"}
        Me.__BuildControlDispensariosHeaderStyle(grid.HeaderStyle)
        Me.__BuildControlDispensariosColumns(grid.Columns)
        Me.__BuildControlDispensariosPagerStyle(grid.PagerStyle)
        Return grid
    End Function

    ' Impresoras grid

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasHeaderStyle(ByVal style As TableItemStyle)
        style.Font.Names = New String() {"Verdana"}
        style.Font.Bold = True
        style.Wrap = False
        style.HorizontalAlign = HorizontalAlign.Center
        style.ForeColor = Color.White
        style.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasNumeroStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasNumero() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "NumImpresora"
        column.HeaderText = "No. Imp"
        Me.__BuildControlImpresorasNumeroStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasDescripcionStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasDescripcion() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "Descripcion"
        column.HeaderText = "Descripcion"
        Me.__BuildControlImpresorasDescripcionStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasDireccionStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasDireccion() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "NombreODireccion"
        column.HeaderText = "Direccion IP"
        Me.__BuildControlImpresorasDireccionStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasMACStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasMAC() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "MAC"
        column.HeaderText = "MAC"
        Me.__BuildControlImpresorasMACStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasEstadoOcultoStyle(ByVal style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
    End Sub

    ''' <summary>
    ''' Same pattern as Dispensarios, but Impresoras has no version column. Its indices are No. Imp
    ''' 0, Descripcion 1, Direccion IP 2 (bound to NombreODireccion), MAC 3, hidden EstadoConexion 4
    ''' and Conexion 5.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasEstadoOculto() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.Visible = False
        column.DataField = "EstadoConexion"
        Me.__BuildControlImpresorasEstadoOcultoStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasConexionHeaderStyle(ByVal style As TableItemStyle)
        style.Width = New Unit(5.0R, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasConexionItemStyle(ByVal style As TableItemStyle)
        style.Font.Bold = True
        style.HorizontalAlign = HorizontalAlign.Center
        style.BackColor = Color.White
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImpresorasConexion() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "EstadoConexion"
        column.HeaderText = "Conexion"
        Me.__BuildControlImpresorasConexionHeaderStyle(column.HeaderStyle)
        Me.__BuildControlImpresorasConexionItemStyle(column.ItemStyle)
        Return column
    End Function

    ''' <summary>
    ''' Adds the six Impresoras columns. The hidden status column sits at index 4 here, not 5 as in
    ''' Dispensarios, so the same code cannot serve both grids with a fixed index.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasColumns(ByVal columns As DataGridColumnCollection)
        columns.Add(Me.__BuildControlImpresorasNumero())
        columns.Add(Me.__BuildControlImpresorasDescripcion())
        columns.Add(Me.__BuildControlImpresorasDireccion())
        columns.Add(Me.__BuildControlImpresorasMAC())
        columns.Add(Me.__BuildControlImpresorasEstadoOculto())
        columns.Add(Me.__BuildControlImpresorasConexion())
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlImpresorasPagerStyle(ByVal style As DataGridPagerStyle)
        style.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' Builds DatosImpresoras with the same sizing, font and footer as DatosDispensarios. The two
    ''' grids render side by side in one table row.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDatosImpresoras() As DataGrid
        Dim grid As DataGrid = New DataGrid()
        Me.DatosImpresoras = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "DatosImpresoras"
        grid.ShowFooter = True
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        grid.HorizontalAlign = HorizontalAlign.Center
        grid.AutoGenerateColumns = False
        grid.Font.Size = FontUnit.XSmall
        grid.Font.Names = New String() {"Verdana"}
        Me.__BuildControlImpresorasHeaderStyle(grid.HeaderStyle)
        Me.__BuildControlImpresorasColumns(grid.Columns)
        Me.__BuildControlImpresorasPagerStyle(grid.PagerStyle)
        Return grid
    End Function

    ' Versiones grid

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlVersionesHeaderStyle(ByVal style As TableItemStyle)
        style.Font.Names = New String() {"Verdana"}
        style.Font.Bold = True
        style.Wrap = False
        style.HorizontalAlign = HorizontalAlign.Center
        style.ForeColor = Color.White
        style.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlVersionesPagerStyle(ByVal style As DataGridPagerStyle)
        style.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' DatosVersiones defines no columns and never sets AutoGenerateColumns, which defaults to
    ''' True. Its columns therefore follow the fields of whatever data source the base class binds,
    ''' in that source's order.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDatosVersiones() As DataGrid
        Dim grid As DataGrid = New DataGrid()
        Me.DatosVersiones = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "DatosVersiones"
        grid.Font.Names = New String() {"Verdana"}
        grid.Font.Size = FontUnit.XSmall
        grid.HorizontalAlign = HorizontalAlign.Center
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        ' The footer is on here as well, but no column defines footer text, so it renders as an
        ' empty row unless filled at binding time.
        grid.ShowFooter = True
        Me.__BuildControlVersionesHeaderStyle(grid.HeaderStyle)
        Me.__BuildControlVersionesPagerStyle(grid.PagerStyle)
        Return grid
    End Function

    ' Facturas grid

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasHeaderStyle(ByVal style As TableItemStyle)
        style.Font.Names = New String() {"Verdana"}
        style.Font.Bold = True
        style.Wrap = False
        style.HorizontalAlign = HorizontalAlign.Center
        style.ForeColor = Color.White
        style.BackColor = Color.FromArgb(0, 0, 153)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasPagerStyle(ByVal style As DataGridPagerStyle)
        style.Mode = PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' The Serie header shows the data field named Desc, with no item style. Its cells inherit only
    ''' the grid-level font and alignment.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasSerie() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "Desc"
        column.HeaderText = "Serie"
        Return column
    End Function

    ''' <summary>
    ''' Setting every font flag to False, rather than leaving it unset, records an explicit value.
    ''' During style merging only unset properties are taken from the other style, so a bold or
    ''' underline coming from the skin or a row style is turned off for these cells. Right alignment
    ''' lines the numbers up by their last digit.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasFolioInicialStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasFolioInicial() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "FolioInicial"
        column.HeaderText = "Folio Inicial"
        Me.__BuildControlFacturasFolioInicialStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasFolioFinalStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasFolioFinal() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "FolioFinal"
        column.HeaderText = "Folio Final"
        Me.__BuildControlFacturasFolioFinalStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasFoliosTotalesStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasFoliosTotales() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "FolioFinal"
        column.HeaderText = "Folios Totales"
        Me.__BuildControlFacturasFoliosTotalesStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasFoliosUtilizadosStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasFoliosUtilizados() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "No.Facturas"
        column.HeaderText = "Folios Utilizados"
        Me.__BuildControlFacturasFoliosUtilizadosStyle(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasFoliosRestantesStyle(ByVal style As TableItemStyle)
        style.Font.Bold = False
        style.Font.Italic = False
        style.Font.Overline = False
        style.Font.Strikeout = False
        style.Font.Underline = False
        style.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlFacturasFoliosRestantes() As BoundColumn
        Dim column As BoundColumn = New BoundColumn()
        column.DataField = "No.Facturas"
        column.HeaderText = "Folios Restantes"
        Me.__BuildControlFacturasFoliosRestantesStyle(column.ItemStyle)
        Return column
    End Function

    ''' <summary>
    ''' Adds the six Facturas columns: Serie 0, Folio Inicial 1, Folio Final 2, Folios Totales 3,
    ''' Folios Utilizados 4, Folios Restantes 5. The last four pairs each show the same field twice,
    ''' so they print identical values unless the base class rewrites those cells after binding.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlFacturasColumns(ByVal columns As DataGridColumnCollection)
        columns.Add(Me.__BuildControlFacturasSerie())
        columns.Add(Me.__BuildControlFacturasFolioInicial())
        columns.Add(Me.__BuildControlFacturasFolioFinal())
        columns.Add(Me.__BuildControlFacturasFoliosTotales())
        columns.Add(Me.__BuildControlFacturasFoliosUtilizados())
        columns.Add(Me.__BuildControlFacturasFoliosRestantes())
    End Sub

    ''' <summary>
    ''' Builds DatosFacturas. It is placed alone in the first cell of the last table row, with two
    ''' padding cells beside it, so it does not span the full page width.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDatosFacturas() As DataGrid
        Dim grid As DataGrid = New DataGrid()
        Me.DatosFacturas = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "DatosFacturas"
        grid.Font.Names = New String() {"Verdana"}
        grid.Font.Size = FontUnit.XSmall
        grid.HorizontalAlign = HorizontalAlign.Center
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        grid.ShowFooter = True
        ' Generation is turned off, so only the six columns above render. The data source must
        ' supply the fields Desc, FolioInicial, FolioFinal and No.Facturas.
        grid.AutoGenerateColumns = False
        Me.__BuildControlFacturasHeaderStyle(grid.HeaderStyle)
        Me.__BuildControlFacturasPagerStyle(grid.PagerStyle)
        Me.__BuildControlFacturasColumns(grid.Columns)
        Return grid
    End Function

    ' Form

    <DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        ' Builds the single server form holding all visible content. Child order here is render
        ' order, so each control sits between the literal tags that open and close its table cell.
        Dim form As HtmlForm = New HtmlForm()
        Me.forma = form
        form.ID = "forma"
        form.Name = "forma"
        ' The onsubmit handler calls subm(), which is emitted in the head script by
        ' __BuildControlTree. Renaming either one means renaming both.
        CType(form, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim parser As IParserAccessor = form
        ' Opens the main table (class TablaPrincipal) and the first row's cell that spans two
        ' columns, where Titulo and the two bold labels follow.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" colSpan=""2"">"))
        parser.AddParsedSubObject(Me.__BuildControlTitulo())
        ' Inserts a block of markup taken from the shared string resource at the given offset and
        ' length. The literal after lblRazonSocial closes a table and cells that the opening
        ' literal did not open, so that markup has to be edited together with the resource text.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7399, 368, True))
        parser.AddParsedSubObject(Me.__BuildControllblNumEs())
        parser.AddParsedSubObject(New LiteralControl(" "))
        parser.AddParsedSubObject(Me.__BuildControllblRazonSocial())
        ' Closes the title area and starts the three one-cell rows, each spanning three columns
        ' and 19 pixels high. They hold LProximoEnvio, LUltimaConexionVeeder and LMiIp in that
        ' order.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"" height=""19"">"))
        parser.AddParsedSubObject(Me.__BuildControlLProximoEnvio())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" height=""19"">"))
        parser.AddParsedSubObject(Me.__BuildControlLUltimaConexionVeeder())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" height=""19"">"))
        parser.AddParsedSubObject(Me.__BuildControlLMiIp())
        ' Closes the LMiIp row, draws a horizontal rule across all three columns and opens the
        ' left cell of the grid row, aligned to the top.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">" & vbCrLf & "                        "))
        ' DatosDispensarios goes in the left cell. The next literal adds a spacer cell of three
        ' non-breaking spaces and then opens the right cell for DatosImpresoras.
        parser.AddParsedSubObject(Me.__BuildControlDatosDispensarios())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td vAlign=""top"" align=""middle"">"))
        parser.AddParsedSubObject(Me.__BuildControlDatosImpresoras())
        ' Closes the row of two grids, adds a second rule and opens a full-width cell for
        ' DatosVersiones.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & "                <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(Me.__BuildControlDatosVersiones())
        ' After DatosVersiones, adds a blank spacer row and opens the first cell of the last row
        ' for DatosFacturas.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td colspan=""3"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(Me.__BuildControlDatosFacturas())
        ' Fills the remaining two cells of the last row with non-breaking spaces, keeping the
        ' three-column layout, and closes the main table.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & "                    <td>" & vbCrLf & "                        &nbsp;" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        &nbsp;" & vbCrLf & "                    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbTab & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
        Return form
    End Function

    ''' <summary>
    ''' Assembles the whole page: the html and head literal with the title, the stylesheet link and
    ''' the subm() script, then the form, then the closing body and html tags.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal page As conexiones_aspx)
        ' Culture is set before any control is created, so culture-dependent formatting in the
        ' builders and later data binding uses the request's culture.
        Me.InitializeCulture()
        Dim parser As IParserAccessor = page
        ' The stylesheet is linked by the root-relative path /coves/css/Estilo1.css, so it
        ' resolves against the site root, not against this page's folder.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<HTML>" & vbCrLf & vbTab & "<HEAD>" & vbCrLf & vbTab & vbTab & "<title>Conexiones</title>" & vbCrLf & vbTab & vbTab & "<LINK href=""/coves/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</HEAD>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab))
        ' The form is the only server control directly under the page. Every label and grid is
        ' reached through it.
        parser.AddParsedSubObject(Me.__BuildControlforma())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</HTML>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' Called by the framework when it initializes the page, after the constructor. Its steps
    ''' depend on the shared fields being filled by then.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before building the tree, because CreateResourceBasedLiteralControl reads from
        ' the resource pointer set here.
        Me.SetStringResourcePointer(conexiones_aspx.__stringResource, 0)
        ' Passes Me as the page, so every top-level literal and the form become direct children of
        ' this instance.
        Me.__BuildControlTree(Me)
        ' Registers conexiones.aspx and conexiones.aspx.vb as this page's file dependencies, using
        ' the wrapped list cached in the constructor.
        Me.AddWrappedFileDependencies(conexiones_aspx.__fileDependencies)
        ' Turns on request validation for this request. Form, query string and cookie values are
        ' then checked when the page first reads them, and markup-like input raises an exception.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed integer that identifies this page type to the framework. It does not depend
    ''' on any instance state.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 758396049
    End Function

    ''' <summary>
    ''' Only delegates to the base implementation, which runs the full page lifecycle for the
    ''' request.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
