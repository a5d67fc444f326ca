' Stand-in for SQL Server, which cannot be had here. It listens on 127.0.0.1, speaks the part of
' TDS 7.4 that Mono's SqlClient uses, and hands every statement to a SQLite file through
' Mono.Data.Sqlite. Run it as: mono sqlserver.exe PORT DATABASE_FILE SCHEMA_FILE
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Mono.Data.Sqlite

Public Module Servidor
    Private Cadena As String

    Sub Main(ByVal args As String())
        Dim nueva = Not File.Exists(args(1))
        Cadena = "Data Source=" & args(1) & ";Version=3;Default Timeout=10"
        If nueva Then
            Using cn As New SqliteConnection(Cadena), cmd As New SqliteCommand(File.ReadAllText(args(2)), cn)
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End If
        Dim escucha As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        escucha.Start()
        Console.WriteLine("sqlserver: listening on 127.0.0.1:" & args(0))
        Do
            Dim cliente = escucha.AcceptTcpClient()
            Dim hilo As New Thread(Sub() Atender(cliente))
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

    ''' <summary>One client connection: prelogin, login, then batches and sp_executesql calls.</summary>
    Private Sub Atender(ByVal cliente As TcpClient)
        Using cliente
            Dim tds As New Tds(cliente.GetStream())
            Dim cn As New SqliteConnection(Cadena)
            cn.Open()
            Try
                Do
                    Dim datos = tds.Leer()
                    If datos Is Nothing Then Exit Do
                    Dim r As New Respuesta
                    Select Case tds.Tipo
                        Case &H12 : tds.Enviar(Respuesta.Prelogin()) : Continue Do
                        ' Login is answered without checking the user name or password, unlike SQL
                        ' Server.
                        Case &H10 : r.Login(Path.GetFileNameWithoutExtension(cn.DataSource))
                        Case &H1
                            Dim inicio = BitConverter.ToInt32(datos, 0)
                            Ejecutar(cn, Encoding.Unicode.GetString(datos, inicio, datos.Length - inicio), New Dictionary(Of String, Object), r)
                        Case &H3
                            Try
                                Rpc(cn, datos, r)
                            Catch ex As NotSupportedException
                                r.Error(ex.Message) : r.Done(2, 0)
                            End Try
                        ' Any other message, such as an attention (type 6) cancelling a request,
                        ' gets an error here, whereas SQL Server acknowledges an attention with a
                        ' DONE token.
                        Case Else : r.Error("TDS message type " & tds.Tipo & " is not supported") : r.Done(2, 0)
                    End Select
                    tds.Enviar(r.Bytes())
                Loop
            Catch ex As IOException
            Finally
                cn.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' sp_executesql (proc id 10): the statement, its declarations, then the named values.
    ''' </summary>
    Private Sub Rpc(ByVal cn As SqliteConnection, ByVal datos As Byte(), ByVal r As Respuesta)
        Dim lector As New BinaryReader(New MemoryStream(datos), Encoding.Unicode)
        lector.BaseStream.Position = BitConverter.ToInt32(datos, 0)
        ' Only sp_executesql given by its id is accepted; SQL Server also runs other procedures
        ' and procedures called by name.
        If lector.ReadUInt16() <> &HFFFF OrElse lector.ReadUInt16() <> 10 Then Throw New NotSupportedException("Only sp_executesql is supported")
        lector.ReadUInt16()
        Dim valores As New List(Of KeyValuePair(Of String, Object))
        While lector.BaseStream.Position < datos.Length
            Dim nombre = New String(lector.ReadChars(lector.ReadByte()))
            lector.ReadByte()
            valores.Add(New KeyValuePair(Of String, Object)(nombre, LeerValor(lector)))
        End While
        Dim parametros As New Dictionary(Of String, Object)
        ' The declarations in the second value are skipped, so values keep the types they were
        ' sent with instead of being converted to the declared types as SQL Server does.
        For i = 2 To valores.Count - 1
            parametros(valores(i).Key) = valores(i).Value
        Next
        Ejecutar(cn, CStr(valores(0).Value), parametros, r)
    End Sub

    ''' <summary>A parameter's TYPE_INFO and value: NVARCHAR/VARCHAR (PLP too), INTN, FLTN.</summary>
    Private Function LeerValor(ByVal lector As BinaryReader) As Object
        Dim tipo = lector.ReadByte()
        Select Case tipo
            Case &HE7, &HA7
                Dim maximo = lector.ReadUInt16()
                lector.ReadBytes(5)
                Dim bytes As Byte()
                If maximo = &HFFFF Then
                    If lector.ReadUInt64() = UInt64.MaxValue Then Return Nothing
                    Dim partes As New MemoryStream
                    Do
                        Dim n = lector.ReadInt32()
                        If n = 0 Then Exit Do
                        partes.Write(lector.ReadBytes(n), 0, n)
                    Loop
                    bytes = partes.ToArray()
                Else
                    Dim n = lector.ReadUInt16()
                    If n = &HFFFF Then Return Nothing
                    bytes = lector.ReadBytes(n)
                End If
                Return If(tipo = &HE7, Encoding.Unicode, Encoding.Default).GetString(bytes)
            Case &H26, &H6D
                lector.ReadByte()
                Select Case lector.ReadByte()
                    Case 0 : Return Nothing
                    Case 1 : Return lector.ReadByte()
                    Case 2 : Return lector.ReadInt16()
                    Case 4 : Return If(tipo = &H26, CObj(lector.ReadInt32()), lector.ReadSingle())
                    Case Else : Return If(tipo = &H26, CObj(lector.ReadInt64()), lector.ReadDouble())
                End Select
        End Select
        Throw New NotSupportedException("Parameter type " & tipo & " is not supported")
    End Function

    ''' <summary>Runs one statement on SQLite: its rows and count, or the error it raised.</summary>
    Private Sub Ejecutar(ByVal cn As SqliteConnection, ByVal sql As String, ByVal parametros As Dictionary(Of String, Object), ByVal r As Respuesta)
        Try
            Using cmd As New SqliteCommand(Traducir(sql), cn)
                For Each p In parametros
                    cmd.Parameters.AddWithValue(p.Key, p.Value)
                Next
                Using lector = cmd.ExecuteReader()
                    If lector.FieldCount = 0 Then
                        r.Done(&H10, Math.Max(lector.RecordsAffected, 0))
                        Return
                    End If
                    Dim nombres(lector.FieldCount - 1) As String
                    For c = 0 To nombres.Length - 1
                        nombres(c) = lector.GetName(c)
                    Next
                    Dim filas As New List(Of Object())
                    While lector.Read()
                        Dim fila(nombres.Length - 1) As Object
                        For c = 0 To nombres.Length - 1
                            fila(c) = If(lector.IsDBNull(c), Nothing, lector.GetValue(c))
                        Next
                        filas.Add(fila)
                    End While
                    r.Resultado(nombres, filas)
                End Using
            End Using
        Catch ex As Exception
            r.Error(ex.Message)
            r.Done(2, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the two T-SQL forms SQLite lacks: "Select Top n ..." ends in "LIMIT n", and
    ''' "Name = expression" in a select list becomes "(expression) AS Name".
    ''' </summary>
    Public Function Traducir(ByVal sql As String) As String
        ' Only Top and "name = expression" are rewritten; any other T-SQL form reaches SQLite
        ' unchanged, unlike SQL Server, which runs it as T-SQL.
        Dim m = Regex.Match(sql, "^\s*Select\s+", RegexOptions.IgnoreCase)
        If Not m.Success Then Return sql
        Dim limite = ""
        Dim top = Regex.Match(sql.Substring(m.Length), "^Top\s+(\d+)\s+", RegexOptions.IgnoreCase)
        If top.Success Then
            limite = " LIMIT " & top.Groups(1).Value
            sql = sql.Substring(0, m.Length) & sql.Substring(m.Length + top.Length)
        End If
        ' The select list runs up to the first FROM outside parentheses and quotes.
        Dim elementos As New List(Of String)
        Dim nivel = 0, inicio = m.Length, fin = sql.Length, comilla = False
        For i = m.Length To sql.Length - 1
            Dim ch = sql(i)
            If ch = "'"c Then comilla = Not comilla
            If comilla Then Continue For
            If ch = "("c Then nivel += 1
            If ch = ")"c Then nivel -= 1
            If nivel = 0 AndAlso ch = ","c Then
                elementos.Add(sql.Substring(inicio, i - inicio)) : inicio = i + 1
            ElseIf nivel = 0 AndAlso Regex.IsMatch(sql.Substring(i), "^\sFrom\s", RegexOptions.IgnoreCase) Then
                fin = i : Exit For
            End If
        Next
        elementos.Add(sql.Substring(inicio, fin - inicio))
        For i = 0 To elementos.Count - 1
            Dim asignacion = Regex.Match(elementos(i), "^\s*(\[?\w+\]?)\s*=(?!=)(.*)$", RegexOptions.Singleline)
            If asignacion.Success Then elementos(i) = " (" & asignacion.Groups(2).Value.Trim() & ") AS " & asignacion.Groups(1).Value
        Next
        Return sql.Substring(0, m.Length) & String.Join(",", elementos) & sql.Substring(fin) & limite
    End Function
End Module
