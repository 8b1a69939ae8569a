Imports Microsoft.Data.Sqlite

''' <summary>
''' One statement's outcome: its columns (name and declared type) and rows, or the rows it changed.
''' </summary>
Public Class Resultado
    Public Columnas As New List(Of String)
    Public Tipos As New List(Of String)
    Public Filas As New List(Of Object())
    Public Afectadas As Integer
End Class

Public Class Parametro
    Public Nombre As String
    Public Tipo As String
    Public Defecto As Object = DBNull.Value
    Public Salida As Boolean
End Class

Public Class Procedimiento
    Public Parametros As New List(Of Parametro)
    Public Cuerpo As String
End Class

''' <summary>
''' Runs T-SQL on SQLite, with the few rewrites that the schema needs: GO batches, dbo. and
''' catalog prefixes, IDENTITY columns, SET @variable = expression and SCOPE_IDENTITY(). A
''' stored procedure is kept by name and its body runs with the call's parameters.
''' </summary>
Public Class Motor
    ''' <summary>
    ''' The database lives only in this process's memory, so every table and row is lost when the
    ''' server stops, whereas SQL Server keeps them on disk.
    ''' </summary>
    Private ReadOnly Db As New SqliteConnection("Data Source=:memory:")
    Private ReadOnly Procedimientos As New Dictionary(Of String, Procedimiento)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        Db.Open()
    End Sub

    Public Sub EjecutarScript(texto As String)
        For Each lote As String In Regex.Split(texto, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Dim proc As Match = Regex.Match(lote, "\bCREATE\s+PROC(?:EDURE)?\s+(?:\w+\.)*(\w+)(.*?)^\s*AS\s*$(.*)",
                                            RegexOptions.Singleline Or RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If proc.Success Then
                Dim p As New Procedimiento With {.Cuerpo = proc.Groups(3).Value}
                For Each m As Match In Regex.Matches(proc.Groups(2).Value, "(@\w+)\s+(\w+(?:\s*\([^)]*\))?)(?:\s*=\s*('(?:[^']|'')*'|[-+\w.]+))?(\s+OUT(?:PUT)?\b)?", RegexOptions.IgnoreCase)
                    p.Parametros.Add(New Parametro With {.Nombre = m.Groups(1).Value, .Tipo = m.Groups(2).Value.ToUpperInvariant(),
                                                         .Defecto = Literal(m.Groups(3).Value), .Salida = m.Groups(4).Success})
                Next
                ' A second CREATE PROCEDURE with the same name silently replaces the first here;
                ' SQL Server refuses it while the procedure exists.
                Procedimientos(proc.Groups(1).Value) = p
            Else
                EjecutarLote(lote, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs a procedure: each declared parameter takes the call's value, or its default where the
    ''' call leaves it out. Returns the results; the output parameters are left in valores.
    ''' </summary>
    Public Function Llamar(nombre As String, argumentos As Dictionary(Of String, Object), valores As Dictionary(Of String, Object)) As List(Of Resultado)
        Dim proc As Procedimiento = Nothing
        If Not Procedimientos.TryGetValue(nombre.Split("."c).Last(), proc) Then
            Throw New InvalidOperationException("Could not find stored procedure '" & nombre & "'.")
        End If
        For Each p As Parametro In proc.Parametros
            Dim valor As Object = Nothing
            ' Here a parameter that the call leaves out and that declares no default gets NULL,
            ' whereas SQL Server fails the call for a missing parameter.
            If Not argumentos.TryGetValue(p.Nombre, valor) Then valor = p.Defecto
            If TypeOf valor Is String AndAlso p.Tipo.Contains("INT") Then valor = CLng(valor)
            valores(p.Nombre) = valor
        Next
        Return EjecutarLote(proc.Cuerpo, valores)
    End Function

    Public Function EjecutarLote(sql As String, valores As Dictionary(Of String, Object)) As List(Of Resultado)
        sql = Regex.Replace(sql, "\b\w+\.dbo\.|\bdbo\.", "", RegexOptions.IgnoreCase)
        ' The seed and step of IDENTITY are dropped, so numbering follows SQLite's rowid instead
        ' of the declared values.
        sql = Regex.Replace(sql, "\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "INTEGER", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        Dim resultados As New List(Of Resultado)
        For Each sentencia As String In Sentencias(sql)
            Dim asignacion As Match = Regex.Match(sentencia, "^SET\s+(@\w+)\s*=\s*(.+)$", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            If asignacion.Success AndAlso valores IsNot Nothing Then
                valores(asignacion.Groups(1).Value) = Ejecutar("SELECT " & asignacion.Groups(2).Value, valores).Filas(0)(0)
            Else
                resultados.Add(Ejecutar(sentencia, valores))
            End If
        Next
        Return resultados
    End Function

    Private Function Ejecutar(sql As String, valores As Dictionary(Of String, Object)) As Resultado
        Using cmd As SqliteCommand = Db.CreateCommand()
            cmd.CommandText = sql
            If valores IsNot Nothing Then
                For Each v As KeyValuePair(Of String, Object) In valores
                    cmd.Parameters.AddWithValue(v.Key, If(v.Value, DBNull.Value))
                Next
            End If
            Dim r As New Resultado
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To rd.FieldCount - 1
                    r.Columnas.Add(rd.GetName(i))
                Next
                While rd.Read()
                    Dim fila(rd.FieldCount - 1) As Object
                    rd.GetValues(fila)
                    r.Filas.Add(fila)
                    If r.Tipos.Count = 0 Then r.Tipos.AddRange(Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd.GetDataTypeName(i).ToUpperInvariant()))
                End While
                r.Afectadas = rd.RecordsAffected
            End Using
            Return r
        End Using
    End Function

    ''' <summary>
    ''' Splits a batch on the semicolons that stand outside quotes.
    ''' </summary>
    Private Shared Function Sentencias(sql As String) As IEnumerable(Of String)
        Dim partes As New List(Of String)
        Dim inicio As Integer = 0
        Dim enComillas As Boolean = False
        For i As Integer = 0 To sql.Length
            If i = sql.Length OrElse (sql(i) = ";"c AndAlso Not enComillas) Then
                partes.Add(sql.Substring(inicio, i - inicio).Trim())
                inicio = i + 1
            ElseIf sql(i) = "'"c Then
                enComillas = Not enComillas
            End If
        Next
        Return partes.Where(Function(s) Regex.Replace(s, "--[^\n]*", "").Trim() <> "")
    End Function

    Private Shared Function Literal(texto As String) As Object
        If texto = "" OrElse texto.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        If texto.StartsWith("'") Then Return texto.Substring(1, texto.Length - 2).Replace("''", "'")
        Dim entero As Long
        If Long.TryParse(texto, entero) Then Return entero
        Return Double.Parse(texto, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
