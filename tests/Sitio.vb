Imports Microsoft.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The running site (site.sh test starts it) and the stand-in SQL Server's SQLite file behind it.
''' </summary>
Public Module Sitio

    Public ReadOnly Url As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/coves/"

    ''' <summary>A client that keeps the session cookie and does not follow redirects.</summary>
    Public Function Cliente() As HttpClient
        Return New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri(Url)}
    End Function

    Public Function Pagina(ByVal cliente As HttpClient, ByVal ruta As String) As String
        Return cliente.GetStringAsync(ruta).Result
    End Function

    ''' <summary>A page's text, each tag turned into one space.</summary>
    Public Function Texto(ByVal html As String) As String
        Return Text.RegularExpressions.Regex.Replace(html, "\s*(<[^>]*>\s*)+", " ")
    End Function

    ''' <summary>
    ''' The connections open to the stand-in SQL Server, from Linux's socket table. A page that
    ''' closes its connection hands it back to SqlClient's pool, and the next request reuses it.
    ''' </summary>
    Public Function ConexionesAbiertas() As Integer
        Dim puerto = ":" & Integer.Parse(If(Environment.GetEnvironmentVariable("SQL_PORT"), "14330")).ToString("X4")
        Return IO.File.ReadAllLines("/proc/net/tcp").Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).
            Count(Function(c) c(2).EndsWith(puerto) And c(3) = "01")
    End Function

    ''' <summary>Runs statements on the database the stand-in serves; the last one's first value.</summary>
    Public Function Datos(ByVal ParamArray sentencias() As String) As String
        Dim valor As Object = Nothing
        Using cn As New SqliteConnection("Data Source=" & Environment.GetEnvironmentVariable("COVES_DB"))
            cn.Open()
            For Each s As String In sentencias
                Using cmd As New SqliteCommand(s, cn)
                    valor = cmd.ExecuteScalar()
                End Using
            Next
        End Using
        Return Convert.ToString(valor)
    End Function

End Module
