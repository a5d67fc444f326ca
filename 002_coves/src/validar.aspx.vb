' On every request, the page reads the station number and initials from the first TEstaciones row
' with NumEs above zero. It puts them into the NumEs field and the LEstacion label. On the first
' request only, both login text boxes are wired to the client-side validarENTER handler on key
' press. A failed connection or query redirects to the error page from application state with the
' error description.
Imports System.Data.SqlClient
Public Class validar_remoto
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Dim objcn As SqlConnection
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strsql As String
        Dim MConexion As String

        strsql = ""

        MConexion = Application("Conexion")

        objcn = Nothing
        cmd = New SqlCommand
        dr = Nothing
        Try
            objcn = New SqlConnection(MConexion)
            objcn.Open()
            cmd.Connection = objcn
        Catch
            ' A connection failure also sends the database and server names from application state
            ' to the error page.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            strsql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0"
            cmd.CommandText = strsql
            dr = cmd.ExecuteReader()
            ' Only the first row is used, and with no Order By the database decides which station
            ' comes first.
            dr.Read()
            Me.NumEs.Value = dr("NumEs")
            Me.LEstacion.Text = dr("Siglas")
            dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Err.Description + "&sql=" + strsql)
        Finally
            objcn.Close()
        End Try

        ' The station lookup above runs on postbacks too; only the key-press hooks are limited to
        ' the first request.
        If Not Page.IsPostBack Then
            Me.CSobreNombre.Attributes.Add("onkeypress", "javascript: validarENTER();")
            Me.CClave.Attributes.Add("onkeypress", "javascript: validarENTER();")
        End If

    End Sub

End Class
