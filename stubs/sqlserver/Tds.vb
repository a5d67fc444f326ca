' Stand-in for SQL Server (see Servidor.vb): the TDS 7.4 messages that Mono's SqlClient exchanges.

''' <summary>
''' Reads and writes whole TDS messages, each split into packets behind an 8-byte header.
''' </summary>
Public Class Tds
    Private ReadOnly Flujo As Stream
    Public Tipo As Byte

    Public Sub New(ByVal flujo As Stream)
        Me.Flujo = flujo
    End Sub

    ''' <summary>The next message from the client, its type in Tipo; Nothing once it has gone.</summary>
    Public Function Leer() As Byte()
        Dim datos As New MemoryStream
        Do
            Dim cabecera = LeerBytes(8)
            If cabecera Is Nothing Then Return Nothing
            Tipo = cabecera(0)
            Dim cuerpo = LeerBytes(cabecera(2) * 256 + cabecera(3) - 8)
            If cuerpo Is Nothing Then Return Nothing
            datos.Write(cuerpo, 0, cuerpo.Length)
            If (cabecera(1) And 1) = 1 Then Return datos.ToArray()
        Loop
    End Function

    Private Function LeerBytes(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim leidos = 0
        While leidos < n
            Dim r = Flujo.Read(b, leidos, n - leidos)
            If r <= 0 Then Return Nothing
            leidos += r
        End While
        Return b
    End Function

    ''' <summary>Sends a reply (type 4) in packets of at most 4096 bytes.</summary>
    Public Sub Enviar(ByVal datos As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(4088, datos.Length - pos)
            Dim ultimo = pos + n = datos.Length
            Dim cabecera As Byte() = {4, If(ultimo, 1, 0), (n + 8) \ 256, (n + 8) Mod 256, 0, 0, id Mod 256, 0}
            Flujo.Write(cabecera, 0, 8)
            Flujo.Write(datos, pos, n)
            pos += n : id += 1
            If ultimo Then Exit Do
        Loop
        Flujo.Flush()
    End Sub
End Class

''' <summary>
''' Builds a reply's token stream.
''' </summary>
Public Class Respuesta
    Private ReadOnly Datos As New MemoryStream
    Private ReadOnly W As New BinaryWriter(Datos, Encoding.Unicode)
    Private Shared ReadOnly Intercalacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Function Bytes() As Byte()
        Return Datos.ToArray()
    End Function

    Private Sub BVarchar(ByVal s As String)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token whose body starts with its USHORT length.</summary>
    Private Sub ConLargo(ByVal token As Byte, ByVal cuerpo As Action(Of Respuesta))
        Dim parte As New Respuesta
        cuerpo(parte)
        Dim b = parte.Bytes()
        W.Write(token) : W.Write(CUShort(b.Length)) : W.Write(b)
    End Sub

    ''' <summary>PRELOGIN reply: VERSION, ENCRYPTION not supported, INSTOPT, THREADID, MARS off.</summary>
    Public Shared Function Prelogin() As Byte()
        Return New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF,
                           14, 0, 0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0}
    End Function

    ''' <summary>LOGIN7 reply: LOGINACK, the database, collation and packet size, DONE.</summary>
    Public Sub Login(ByVal baseDatos As String)
        ConLargo(&HAD, Sub(p)
                           p.W.Write(CByte(1)) : p.W.Write(New Byte() {&H74, 0, 0, 4})
                           p.BVarchar("sqlserver") : p.W.Write(New Byte() {14, 0, 0, 0})
                       End Sub)
        ConLargo(&HE3, Sub(p)
                           p.W.Write(CByte(1)) : p.BVarchar(baseDatos) : p.BVarchar("")
                       End Sub)
        ConLargo(&HE3, Sub(p)
                           p.W.Write(CByte(7)) : p.W.Write(CByte(5)) : p.W.Write(Intercalacion) : p.W.Write(CByte(0))
                       End Sub)
        ConLargo(&HE3, Sub(p)
                           p.W.Write(CByte(4)) : p.BVarchar("4096") : p.BVarchar("4096")
                       End Sub)
        Done(0, 0)
    End Sub

    ''' <summary>DONE: status 0x10 says the count is valid, 0x02 that the statement failed.</summary>
    Public Sub Done(ByVal estado As Integer, ByVal filas As Long)
        W.Write(CByte(&HFD)) : W.Write(CUShort(estado)) : W.Write(CUShort(&HC1)) : W.Write(filas)
    End Sub

    ''' <summary>ERROR token, class 16, so that SqlClient raises SqlException.</summary>
    Public Sub [Error](ByVal mensaje As String)
        ConLargo(&HAA, Sub(p)
                           p.W.Write(50000) : p.W.Write(CByte(1)) : p.W.Write(CByte(16))
                           p.W.Write(CUShort(mensaje.Length)) : p.W.Write(Encoding.Unicode.GetBytes(mensaje))
                           p.BVarchar("sqlserver") : p.BVarchar("") : p.W.Write(1)
                       End Sub)
    End Sub

    ''' <summary>
    ''' A result set: each column is INT (4 or 8 bytes) when all its values are whole numbers,
    ''' FLOAT when they are numbers, NVARCHAR otherwise.
    ''' </summary>
    Public Sub Resultado(ByVal nombres As String(), ByVal filas As List(Of Object()))
        Dim tipos(nombres.Length - 1) As Byte, largos(nombres.Length - 1) As Byte
        W.Write(CByte(&H81)) : W.Write(CUShort(nombres.Length))
        For c = 0 To nombres.Length - 1
            Dim valores = filas.ConvertAll(Function(f) f(c)).FindAll(Function(v) v IsNot Nothing)
            If valores.Count = 0 OrElse Not valores.TrueForAll(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal) Then
                tipos(c) = &HE7
            ElseIf valores.Exists(Function(v) TypeOf v Is Double OrElse TypeOf v Is Decimal) Then
                tipos(c) = &H6D : largos(c) = 8
            Else
                tipos(c) = &H26
                largos(c) = If(valores.TrueForAll(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), 4, 8)
            End If
            W.Write(0) : W.Write(CUShort(1)) : W.Write(tipos(c))
            If tipos(c) = &HE7 Then W.Write(CUShort(8000)) : W.Write(Intercalacion) Else W.Write(largos(c))
            BVarchar(nombres(c))
        Next
        For Each f In filas
            W.Write(CByte(&HD1))
            For c = 0 To nombres.Length - 1
                Dim v = f(c)
                If v Is Nothing Then
                    If tipos(c) = &HE7 Then W.Write(CUShort(&HFFFF)) Else W.Write(CByte(0))
                    Continue For
                End If
                Select Case tipos(c)
                    Case &HE7
                        Dim b = Encoding.Unicode.GetBytes(If(TypeOf v Is Byte(), Encoding.UTF8.GetString(v), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                        W.Write(CUShort(b.Length)) : W.Write(b)
                    Case &H6D : W.Write(largos(c)) : W.Write(Convert.ToDouble(v))
                    Case Else
                        W.Write(largos(c))
                        If largos(c) = 8 Then W.Write(Convert.ToInt64(v)) Else W.Write(Convert.ToInt32(v))
                End Select
            Next
        Next
        Done(&H10, filas.Count)
    End Sub
End Class
