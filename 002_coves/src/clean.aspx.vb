Imports System.Data.SqlClient

Partial Class clean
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

    ''' <summary>
    ''' Sets NumUsuario to 0 on every position with NumPosCarga above 0 for the station named by the
    ''' request's NumEs value.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing
        Dim Sql As New SqlCommand
        Dim SqlS, ConS As String
        ConS = Application("Conexion")
        SqlS = ""
        Try
            cn = New SqlConnection(ConS)
            cn.Open()
            Sql.Connection = cn
        Catch
            ' The error page gets the database and server names from application state, plus the
            ' error text after encripta.QuitarCambioDeLinea, so it can show where the connection
            ' failed.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            SqlS = "Update TPosCarga Set NumUsuario = 0 Where NumPosCarga > 0 and NumEs = @NumEs"
            Sql.CommandText = SqlS
            ' Request looks in the query string, form, cookies and server variables; a missing
            ' NumEs leaves the parameter empty, and the update fails into the Catch below.
            Sql.Parameters.AddWithValue("@NumEs", Request("NumEs"))
            Sql.ExecuteNonQuery()

        Catch
            ' err=-1 marks an update failure, unlike the err=0 used for connection failures.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        Finally
            cn.Close()
        End Try
    End Sub

End Class
