''' <summary>
''' Fills the Application values that the pages read, from web.config's appSettings.
''' </summary>
Public Class [Global]
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        For Each Nombre As String In New String() {"Conexion", "ConexionAsp", "PaginaError", "BD", "Servidor"}
            Application(Nombre) = System.Configuration.ConfigurationManager.AppSettings(Nombre)
        Next
    End Sub

End Class

Namespace Global.ASP
    Public Class global_asax
        Inherits coves.Global
    End Class
End Namespace
