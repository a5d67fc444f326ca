Imports System.Data.SqlClient
Partial Class arribaautoservicio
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
    ''' Reads the load positions in operation mode 3 for the station held in the session's NumEs,
    ''' ordered by position number, and uses them only to decide whether the LPosiciones label shows
    ''' an image.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As SqlConnection = Nothing
        Dim Sql As New SqlCommand
        Dim r As SqlDataReader = Nothing
        Dim SqlS, ConS As String
        ConS = Application("Conexion")
        SqlS = ""
        Try
            cn = New SqlConnection(ConS)
            cn.Open()
            Sql.Connection = cn
        Catch
            ' A connection failure sends the user to the application's error page with back=-1 and
            ' err=0; Response.Redirect ends the request here, so the query below never runs on a
            ' closed connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
        End Try
        Try
            SqlS = "Select NumPosCarga, EstadoActual From TPosCarga Where ModoOperacion = 3 And NumEs = @NumEs Order by NumPosCarga"
            Sql.CommandText = SqlS
            ' If the session has no NumEs, ToString throws, and the Catch below puts that message
            ' in the label.
            Sql.Parameters.AddWithValue("@NumEs", Session.Item("NumEs").ToString())
            r = Sql.ExecuteReader
            While r.Read
                ' Only the first returned row sets the text, so the label holds one image when at
                ' least one position matches and stays as it was when none do.
                If LPosiciones.Text = "" Then
                    LPosiciones.Text = "<img>"

                End If
            End While
        Catch
            ' Query errors are shown in the label rather than redirected to the error page.
            LPosiciones.Text = Err.Description
        Finally
            If Not r Is Nothing Then r.Close()
            cn.Close()
        End Try
    End Sub

End Class
