' Stand-in for ADO's Connection and Recordset, which there is no COM to create here. It does
' their work over System.Data.SqlClient, with the ADO connection string less its Provider.

''' <summary>ADODB.Connection: ConnectionString, Open, Close.</summary>
Public Class Connection
    Public ConnectionString As String
    Friend Conexion As SqlConnection

    Public Sub Open()
        Dim cadena As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        cadena.Remove("Provider")
        Conexion = New SqlConnection(cadena.ConnectionString)
        Conexion.Open()
    End Sub

    Public Sub Close()
        Conexion.Close()
    End Sub
End Class

''' <summary>ADODB.Recordset over the rows a query returned, read whole.</summary>
Public Class Recordset
    Private Filas As New DataTable
    Private Posicion As Integer

    ''' <summary>Runs the query; the cursor and lock types change nothing here.</summary>
    Public Sub Open(ByVal sql As String, ByVal conexion As Connection, ByVal tipoCursor As Integer, ByVal tipoBloqueo As Integer)
        Filas = New DataTable
        Using adaptador As New SqlDataAdapter(sql, conexion.Conexion)
            adaptador.Fill(Filas)
        End Using
        Posicion = 0
    End Sub

    ''' <summary>
    ''' Moves to the next row, from the first one (start 1), whose column equals the value in
    ''' "column=value"; EOF when there is none.
    ''' </summary>
    Public Sub Find(ByVal criterio As String, ByVal saltar As Integer, ByVal direccion As Integer, ByVal inicio As Integer)
        Dim partes = criterio.Split("="c)
        Posicion = If(inicio = 1, 0, Posicion) + saltar
        While Posicion < Filas.Rows.Count AndAlso Convert.ToString(Filas.Rows(Posicion)(partes(0).Trim())) <> partes(1).Trim()
            Posicion += 1
        End While
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return Posicion >= Filas.Rows.Count
        End Get
    End Property

    Public Sub MoveNext()
        Posicion += 1
    End Sub

    Public Sub Close()
        Filas = New DataTable
    End Sub

    ''' <summary>The current row's field of that name.</summary>
    Default Public ReadOnly Property Item(ByVal nombre As String) As Field
        Get
            Return New Field With {.Value = Filas.Rows(Posicion)(nombre)}
        End Get
    End Property
End Class

''' <summary>ADODB.Field: a column's value in the current row.</summary>
Public Class Field
    Public Value As Object
End Class
