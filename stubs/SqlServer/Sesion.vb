Imports System.Net.Sockets

''' <summary>
''' One client connection, spoken in TDS 7.4: pre-login (no encryption), login (any user is
''' accepted), SQL batches, RPC calls of stored procedures and sp_executesql (a query with
''' parameters). Each request is read whole, run on the engine and answered with the tokens
''' that SqlClient reads, split into packets of the size that the client asked for at login.
''' </summary>
Public Class Sesion
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly Cliente As TcpClient
    Private ReadOnly Red As NetworkStream
    Private ReadOnly Motor As Motor
    Private TamanoPaquete As Integer = 4096

    Public Sub New(cliente As TcpClient, motor As Motor)
        Me.Cliente = cliente
        Red = cliente.GetStream()
        Me.Motor = motor
    End Sub

    Public Sub Atender()
        Try
            Do
                Dim tipo As Byte
                Dim datos As Byte() = LeerMensaje(tipo)
                If datos Is Nothing Then Exit Do
                Select Case tipo
                    Case &H12 : Responder(PreLogin())
                    Case &H10 : Responder(Login(datos))
                    Case &H1 : Responder(Lote(datos))
                    Case &H3 : Responder(Rpc(datos))
                    Case &H6 : Responder(Done(&HFD, &H20, 0))
                    Case Else : Exit Do
                End Select
            Loop
        Catch ex As IOException
        Finally
            Cliente.Close()
        End Try
    End Sub

    Private Function LeerMensaje(ByRef tipo As Byte) As Byte()
        Dim mensaje As New MemoryStream()
        Dim cabecera(7) As Byte
        Do
            If Not LeerTodo(cabecera) Then Return Nothing
            tipo = cabecera(0)
            Dim cuerpo((cabecera(2) * 256 + cabecera(3)) - 9) As Byte
            If Not LeerTodo(cuerpo) Then Return Nothing
            mensaje.Write(cuerpo, 0, cuerpo.Length)
        Loop Until (cabecera(1) And 1) = 1
        Return mensaje.ToArray()
    End Function

    Private Function LeerTodo(buffer As Byte()) As Boolean
        Dim leidos As Integer = 0
        While leidos < buffer.Length
            Dim n As Integer = Red.Read(buffer, leidos, buffer.Length - leidos)
            If n = 0 Then Return False
            leidos += n
        End While
        Return True
    End Function

    Private Sub Responder(datos As Byte())
        Dim carga As Integer = TamanoPaquete - 8
        Dim numero As Byte = 1
        Dim inicio As Integer = 0
        Do
            Dim largo As Integer = Math.Min(carga, datos.Length - inicio)
            Dim ultimo As Boolean = inicio + largo >= datos.Length
            Dim cabecera As Byte() = {&H4, CByte(If(ultimo, 1, 0)), CByte((largo + 8) >> 8), CByte((largo + 8) And &HFF), 0, 0, numero, 0}
            Red.Write(cabecera, 0, 8)
            Red.Write(datos, inicio, largo)
            inicio += largo
            numero = CByte((numero + 1) And &HFF)
            If ultimo Then Exit Do
        Loop
        Red.Flush()
    End Sub

    Private Shared Function PreLogin() As Byte()
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT and MARS, then their data.
        Return {&H0, 0, 21, 0, 6, &H1, 0, 27, 0, 1, &H2, 0, 28, 0, 1, &H4, 0, 29, 0, 1, &HFF,
                11, 0, 0, 0, 0, 0, 2, 0, 0}
    End Function

    Private Function Login(datos As Byte()) As Byte()
        Dim tamano As Integer = BitConverter.ToInt32(datos, 8)
        If tamano >= 512 AndAlso tamano <= 32767 Then TamanoPaquete = tamano
        Dim baseDatos As String = Encoding.Unicode.GetString(datos, BitConverter.ToUInt16(datos, 68), 2 * BitConverter.ToUInt16(datos, 70))
        Dim w As New Escritor()
        Dim ack As New Escritor()
        ack.Byte1(1) : ack.Bytes({&H74, 0, 0, &H4}) : ack.BVarchar("SqlServer stand-in") : ack.Bytes({11, 0, 0, 0})
        w.Token(&HAD, ack)
        Dim db As New Escritor()
        ' The database the client asks for is reported as the current one without any check,
        ' whereas SQL Server fails a login to a database that does not exist.
        db.Byte1(1) : db.BVarchar(baseDatos) : db.BVarchar("master")
        w.Token(&HE3, db)
        Dim col As New Escritor()
        col.Byte1(7) : col.Byte1(5) : col.Bytes(Collation) : col.Byte1(0)
        w.Token(&HE3, col)
        w.Bytes(Done(&HFD, 0, 0))
        Return w.ToArray()
    End Function

    Private Function Lote(datos As Byte()) As Byte()
        Dim cabeceras As Integer = BitConverter.ToInt32(datos, 0)
        Dim sql As String = Encoding.Unicode.GetString(datos, cabeceras, datos.Length - cabeceras)
        Dim w As New Escritor()
        Try
            Dim resultados As List(Of Resultado)
            ' Every session runs its statements under one lock on the shared engine, so requests
            ' from different connections run one at a time, unlike SQL Server, which runs them
            ' concurrently.
            SyncLock Motor
                resultados = Motor.EjecutarLote(sql, Nothing)
            End SyncLock
            For i As Integer = 0 To resultados.Count - 1
                EscribirResultado(w, resultados(i))
                w.Bytes(Done(&HFD, If(i < resultados.Count - 1, &H11, &H10), Cuenta(resultados(i))))
            Next
            If resultados.Count = 0 Then w.Bytes(Done(&HFD, 0, 0))
        Catch ex As Exception
            ' Any failure, from a SQLite error to an unsupported parameter type, is reported as
            ' error 50000 at severity 16 with the exception's message, not with SQL Server's own
            ' number and text.
            Return Fallo(ex.Message, &HFD)
        End Try
        Return w.ToArray()
    End Function

    Private Function Rpc(datos As Byte()) As Byte()
        Dim w As New Escritor()
        Try
            Dim r As New Lector(datos, BitConverter.ToInt32(datos, 0))
            Dim largoNombre As Integer = r.UInt16()
            Dim nombre As String = If(largoNombre = &HFFFF, "#" & r.UInt16(), r.Texto(largoNombre))
            r.UInt16()
            Dim argumentos As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim salidas As New List(Of (Nombre As String, Tipo As Byte, Largo As Integer))
            Dim sinNombre As New List(Of Object)
            While Not r.Fin
                Dim param As String = r.Texto(r.Byte1())
                Dim estado As Byte = r.Byte1()
                Dim tipo As Byte, largo As Integer
                Dim valor As Object = r.Valor(tipo, largo)
                If param = "" Then
                    sinNombre.Add(valor)
                ElseIf (estado And 2) = 0 Then
                    argumentos(param) = valor
                End If
                If (estado And 1) = 1 Then salidas.Add((param, tipo, largo))
            End While
            Dim valores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim resultados As List(Of Resultado)
            SyncLock Motor
                ' sp_executesql (procedure 10) takes the statement and the parameters' declarations
                ' unnamed, then the parameters.
                If nombre = "#10" OrElse nombre.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    ' Only the statement is used here: the unnamed declarations string is never
                    ' parsed, so argument types are not checked against it as SQL Server does.
                    resultados = Motor.EjecutarLote(CStr(sinNombre(0)), argumentos)
                Else
                    resultados = Motor.Llamar(nombre, argumentos, valores)
                End If
            End SyncLock
            For Each resultado As Resultado In resultados
                EscribirResultado(w, resultado)
                w.Bytes(Done(&HFF, &H11, Cuenta(resultado)))
            Next
            For i As Integer = 0 To salidas.Count - 1
                Dim valor As Object = Nothing
                valores.TryGetValue(salidas(i).Nombre, valor)
                w.Byte1(&HAC) : w.UInt16(i) : w.BVarchar(salidas(i).Nombre) : w.Byte1(1) : w.Int32(0) : w.UInt16(0)
                ' Output parameters of any type other than bit, integer or float come back as
                ' NVARCHAR text, whereas SQL Server returns them in their declared type.
                Dim clase As Clase = If(salidas(i).Tipo = &H68, Clase.Bit, If(salidas(i).Tipo = &H26, Clase.Entero, If(salidas(i).Tipo = &H6D, Clase.Real, Clase.Texto)))
                w.TipoInfo(clase, salidas(i).Largo)
                w.Valor(clase, salidas(i).Largo, valor)
            Next
            w.Byte1(&H79) : w.Int32(0)
            w.Bytes(Done(&HFE, 0, 0))
        Catch ex As Exception
            Return Fallo(ex.Message, &HFE)
        End Try
        Return w.ToArray()
    End Function

    Private Shared Function Cuenta(resultado As Resultado) As Long
        Return If(resultado.Columnas.Count > 0, resultado.Filas.Count, Math.Max(resultado.Afectadas, 0))
    End Function

    ''' <summary>
    ''' COLMETADATA and one ROW a row. A column's TDS type comes from its declared type, or from
    ''' its values where it has none.
    ''' </summary>
    Private Shared Sub EscribirResultado(w As Escritor, resultado As Resultado)
        If resultado.Columnas.Count = 0 Then Return
        Dim n As Integer = resultado.Columnas.Count
        Dim clases(n - 1) As Clase
        Dim largos(n - 1) As Integer
        w.Byte1(&H81) : w.UInt16(n)
        For c As Integer = 0 To n - 1
            Dim declarado As String = If(resultado.Tipos.Count > c, resultado.Tipos(c), "")
            Dim valores As IEnumerable(Of Object) = resultado.Filas.Select(Function(f) f(c)).Where(Function(v) Not IsDBNull(v))
            If declarado.StartsWith("BIT") Then
                clases(c) = Clase.Bit : largos(c) = 1
            ElseIf declarado.Contains("DECIMAL") OrElse declarado.Contains("FLOAT") OrElse declarado = "REAL" OrElse (valores.Any() AndAlso valores.All(Function(v) TypeOf v Is Double)) Then
                clases(c) = Clase.Real : largos(c) = 8
            ElseIf declarado.Contains("INT") AndAlso valores.All(Function(v) TypeOf v Is Long) Then
                clases(c) = Clase.Entero
                largos(c) = If(valores.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), 4, 8)
            Else
                ' Dates and every other type not matched above fall through to NVARCHAR text,
                ' where SQL Server would send them in their own TDS types.
                clases(c) = Clase.Texto : largos(c) = 8000
            End If
            w.Int32(0) : w.UInt16(1)
            w.TipoInfo(clases(c), largos(c))
            w.BVarchar(resultado.Columnas(c))
        Next
        For Each fila As Object() In resultado.Filas
            w.Byte1(&HD1)
            For c As Integer = 0 To n - 1
                w.Valor(clases(c), largos(c), fila(c))
            Next
        Next
    End Sub

    Private Shared Function Done(token As Byte, estado As Integer, filas As Long) As Byte()
        Dim w As New Escritor()
        w.Byte1(token) : w.UInt16(estado) : w.UInt16(0) : w.Bytes(BitConverter.GetBytes(filas))
        Return w.ToArray()
    End Function

    ''' <summary>An ERROR token and the DONE (or DONEPROC) that marks the request failed.</summary>
    Private Shared Function Fallo(mensaje As String, tokenDone As Byte) As Byte()
        Dim e As New Escritor()
        e.Int32(50000) : e.Byte1(1) : e.Byte1(16)
        e.UInt16(mensaje.Length) : e.Bytes(Encoding.Unicode.GetBytes(mensaje))
        e.BVarchar("SqlServer stand-in") : e.BVarchar("") : e.Int32(1)
        Dim w As New Escritor()
        w.Token(&HAA, e)
        w.Bytes(Done(tokenDone, &H2, 0))
        Return w.ToArray()
    End Function

    Public Enum Clase
        Bit
        Entero
        Real
        Texto
    End Enum

    ''' <summary>
    ''' Writes TDS values, little-endian.
    ''' </summary>
    Private Class Escritor
        Private ReadOnly M As New MemoryStream()

        Public Sub Byte1(b As Integer)
            M.WriteByte(CByte(b))
        End Sub
        Public Sub Bytes(b As Byte())
            M.Write(b, 0, b.Length)
        End Sub
        Public Sub UInt16(v As Integer)
            Bytes(BitConverter.GetBytes(CUShort(v)))
        End Sub
        Public Sub Int32(v As Integer)
            Bytes(BitConverter.GetBytes(v))
        End Sub
        Public Sub BVarchar(s As String)
            Byte1(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
        End Sub
        ''' <summary>A token whose body is preceded by its 2-byte length.</summary>
        Public Sub Token(tipo As Byte, cuerpo As Escritor)
            Byte1(tipo) : UInt16(CInt(cuerpo.M.Length)) : Bytes(cuerpo.ToArray())
        End Sub
        Public Sub TipoInfo(clase As Clase, largo As Integer)
            Select Case clase
                Case Clase.Bit : Byte1(&H68) : Byte1(1)
                Case Clase.Entero : Byte1(&H26) : Byte1(largo)
                Case Clase.Real : Byte1(&H6D) : Byte1(8)
                Case Else : Byte1(&HE7) : UInt16(8000) : Bytes(Collation)
            End Select
        End Sub
        Public Sub Valor(clase As Clase, largo As Integer, v As Object)
            Dim nulo As Boolean = v Is Nothing OrElse IsDBNull(v)
            Select Case clase
                Case Clase.Bit
                    If nulo Then Byte1(0) Else Byte1(1) : Byte1(If(CBool(v), 1, 0))
                Case Clase.Entero
                    If nulo Then
                        Byte1(0)
                    Else
                        Byte1(largo) : Bytes(BitConverter.GetBytes(CLng(v)).Take(largo).ToArray())
                    End If
                Case Clase.Real
                    If nulo Then Byte1(0) Else Byte1(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
                Case Else
                    If nulo Then
                        UInt16(&HFFFF)
                    Else
                        Dim texto As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                        ' Text is cut at 8000 bytes, which is 4000 UTF-16 characters, whereas SQL
                        ' Server returns an NVARCHAR(MAX) value whole.
                        UInt16(Math.Min(texto.Length, 8000)) : M.Write(texto, 0, Math.Min(texto.Length, 8000))
                    End If
            End Select
        End Sub
        Public Function ToArray() As Byte()
            Return M.ToArray()
        End Function
    End Class

    ''' <summary>
    ''' Reads an RPC request: UTF-16 names and the parameter types that SqlClient sends.
    ''' </summary>
    Private Class Lector
        Private ReadOnly D As Byte()
        Private P As Integer

        Public Sub New(datos As Byte(), inicio As Integer)
            D = datos
            P = inicio
        End Sub
        Public ReadOnly Property Fin As Boolean
            Get
                Return P >= D.Length
            End Get
        End Property
        Public Function Byte1() As Integer
            P += 1
            Return D(P - 1)
        End Function
        Public Function UInt16() As Integer
            P += 2
            Return BitConverter.ToUInt16(D, P - 2)
        End Function
        Public Function Texto(caracteres As Integer) As String
            P += 2 * caracteres
            Return Encoding.Unicode.GetString(D, P - 2 * caracteres, 2 * caracteres)
        End Function
        Private Function Tomar(n As Integer) As Byte()
            P += n
            Return D.Skip(P - n).Take(n).ToArray()
        End Function

        ''' <summary>TYPE_INFO and value of one parameter.</summary>
        Public Function Valor(ByRef tipo As Byte, ByRef largo As Integer) As Object
            tipo = CByte(Byte1())
            Select Case tipo
                Case &H26, &H68, &H6D, &H6F
                    largo = Byte1()
                    Dim n As Integer = Byte1()
                    If n = 0 Then Return DBNull.Value
                    Dim b As Byte() = Tomar(n)
                    Select Case tipo
                        Case &H68 : Return b(0) <> 0
                        Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                        Case &H6F
                            If n = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                            Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                        Case Else
                            Dim entero(7) As Byte
                            Array.Copy(b, entero, n)
                            If (b(n - 1) And &H80) <> 0 Then
                                For i As Integer = n To 7 : entero(i) = &HFF : Next
                            End If
                            Return BitConverter.ToInt64(entero, 0)
                    End Select
                Case &HE7, &HA7, &HEF, &HAF
                    largo = UInt16()
                    Tomar(5)
                    Dim b As Byte()
                    If largo = &HFFFF Then
                        If BitConverter.ToUInt64(Tomar(8), 0) = ULong.MaxValue Then Return DBNull.Value
                        Dim partes As New MemoryStream()
                        Do
                            Dim trozo As Integer = BitConverter.ToInt32(Tomar(4), 0)
                            If trozo = 0 Then Exit Do
                            partes.Write(Tomar(trozo), 0, trozo)
                        Loop
                        b = partes.ToArray()
                    Else
                        Dim n As Integer = UInt16()
                        If n = &HFFFF Then Return DBNull.Value
                        b = Tomar(n)
                    End If
                    Return If(tipo = &HE7 OrElse tipo = &HEF, Encoding.Unicode.GetString(b), Encoding.Latin1.GetString(b))
                Case Else
                    ' Parameters of other types, such as decimal or date, are refused with an
                    ' error here, though SQL Server accepts them.
                    Throw New NotSupportedException("TDS type " & tipo)
            End Select
        End Function
    End Class
End Class
