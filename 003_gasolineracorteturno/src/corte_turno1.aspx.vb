Imports System.Data.SqlClient

Namespace coves

    ''' <summary>
    ''' Code file of the shift-cut page. The nickname and password come posted (from validar.aspx,
    ''' then from the page's own hidden fields) and are checked on every request.
    ''' </summary>
    Partial Class corte_turno1
        Inherits System.Web.UI.Page

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim objcn As SqlConnection
            Dim cmd As SqlCommand
            Dim dr As SqlDataReader
            Dim strsql As String
            Dim valido As Boolean

            strsql = ""
            objcn = Nothing
            cmd = New SqlCommand
            Try
                objcn = New SqlConnection(Application("Conexion"))
                objcn.Open()
                cmd.Connection = objcn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                strsql = "Select NumUsuarioCoves, SobreNombre From TUsuariosCoves Where SobreNombre = @SobreNombre And Clave = @Clave"
                cmd.CommandText = strsql
                cmd.Parameters.AddWithValue("@SobreNombre", Request("CSobreNombre") & "")
                cmd.Parameters.AddWithValue("@Clave", Request("CClave") & "")
                dr = cmd.ExecuteReader()
                valido = dr.Read()
                If valido Then
                    Session("Usuario_COVES") = dr("NumUsuarioCoves")
                    Session("NumEs") = Request("NumEs")
                    Me.LUsuario.Text = dr("SobreNombre")
                End If
                dr.Close()
                cmd.Parameters.Clear()

                ' PosDisp keeps its items in view state; the first request, posted from validar.aspx,
                ' is already a postback, so the list is filled when it is still empty.
                If valido And Me.PosDisp.Items.Count = 0 Then
                    strsql = "Select NumPosCarga From TPosCarga Where NumEs = @NumEs Order by NumPosCarga"
                    cmd.CommandText = strsql
                    cmd.Parameters.AddWithValue("@NumEs", Request("NumEs") & "")
                    dr = cmd.ExecuteReader()
                    While dr.Read()
                        Me.PosDisp.Items.Add(dr("NumPosCarga").ToString())
                    End While
                    dr.Close()
                End If
            Finally
                objcn.Close()
            End Try

            If Not valido Then
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=Sobrenombre o clave incorrectos")
            End If
            Me.REFechaHasta2.ValueToCompare = Today.ToString("dd-MM-yyyy")
        End Sub

    End Class

End Namespace
