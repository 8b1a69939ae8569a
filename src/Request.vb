Imports System.Data.SqlClient
Public Class Request
    Inherits System.Web.Http.ApiController


    ''' <summary>
    ''' Omitted arguments arrive as 0 for intStatus and Nothing for the strings. Any failure is
    ''' reported by returning Nothing instead of a table, so callers must tell Nothing apart from an
    ''' empty DataTable.
    ''' </summary>
    Public Function Bloq_CuposReservados(Optional intStatus As Integer = Nothing, Optional FechaFlyDesde As String = Nothing, Optional FechaFlyHasta As String = Nothing, Optional FechaRegDesde As String = Nothing, Optional FechaRegHasta As String = Nothing, Optional idCupo As String = Nothing) As DataTable

        Dim dt As New DataTable
        ' The connection is created closed and reached only through cmd.Connection from here on,
        ' so every exit path closes it through the command.
        Dim cnx As New SqlConnection(_str_Conexion)
        Dim cmd As New SqlCommand("sp_Bloq_CuposReservados", cnx)

        cmd.CommandType = CommandType.StoredProcedure
        ' The status is sent as given, so an omitted intStatus goes to the procedure as 0, not as
        ' DBNull.
        cmd.Parameters.AddWithValue("INTSTATUS", intStatus)
        ' In VB, Nothing = "" is True, so both an omitted and an empty date string become DBNull.
        ' For example, FechaFlyDesde = "" sends DTFLYDESDE as NULL, while "2024-01-31" is passed
        ' as text for the procedure to interpret.
        cmd.Parameters.AddWithValue("DTFLYDESDE", IIf(FechaFlyDesde = "", DBNull.Value, FechaFlyDesde))
        cmd.Parameters.AddWithValue("DTFLYHASTA", IIf(FechaFlyHasta = "", DBNull.Value, FechaFlyHasta))
        cmd.Parameters.AddWithValue("DTREGDESDE", IIf(FechaRegDesde = "", DBNull.Value, FechaRegDesde))
        cmd.Parameters.AddWithValue("DTREGHASTA", IIf(FechaRegHasta = "", DBNull.Value, FechaRegHasta))
        ' The same empty-to-DBNull rule applies to the cupo id, so leaving it out means no cupo is
        ' given to the procedure.
        cmd.Parameters.AddWithValue("IDCUPO", IIf(idCupo = "", DBNull.Value, idCupo))

        Try
            'Filtrar Tabla
            cmd.Connection.Open()
            ' The connection must already be open here, since ExecuteNonQuery needs an open
            ' connection.
            cmd.ExecuteNonQuery()


            ' The adapter wraps the same command, so it reuses the stored procedure name, the
            ' parameters and the connection opened above.
            Dim da As New SqlDataAdapter(cmd)

            'llenar Datatable
            da.Fill(dt)

        Catch ex As Exception
            ' Closing here covers failures from Open, ExecuteNonQuery and Fill alike, before
            ' Nothing is handed back.
            cmd.Connection.Close()
            dt = Nothing
            Return dt

        End Try

        ' Fill leaves open a connection it found open, so this explicit close is what releases it
        ' on the success path.
        cmd.Connection.Close()
        Return dt
    End Function


    Public Function Registrar_FTU(Optional DESCRIPCION As String = Nothing, Optional VIG_DESDE As Date = Nothing, Optional VIG_HASTA As Date = Nothing, Optional ID_QVCOMP As Integer = Nothing,
                                            Optional OBSERVACIONES As String = Nothing,
                                            Optional USER_REG As String = Nothing, Optional ACTIVO As Boolean = Nothing, Optional TARIFA As String = Nothing, Optional IVA_FACT As String = Nothing,
                                             Optional TAX_COM As String = Nothing, Optional SUB_TAF As String = Nothing, Optional SEV_FEE As String = Nothing, Optional IVA_SEVFEE As String = Nothing,
                                             Optional TOTAL_SEVFEE As String = Nothing, Optional TOTAL_FACT As String = Nothing,
                                             Optional COM_FLAS As String = Nothing, Optional COM_QV As String = Nothing, Optional COM_PROD As String = Nothing, Optional COM_TOTAL As String = Nothing,
                                             Optional PROV_NETO As String = Nothing, Optional PROV_COM As String = Nothing, Optional PROV_IVACOM As String = Nothing,
                                             Optional PROV_BRUTO As String = Nothing, Optional PROV_TOTAL As String = Nothing,
                                             Optional SV_TFANETAPROV As String = Nothing, Optional SV_IVANETOPROV As String = Nothing, Optional SV_TAXNETOPROV As String = Nothing,
                                             Optional SV_TAFCOM As String = Nothing, Optional SV_IVACOM As String = Nothing, Optional SV_TAXCOM As String = Nothing,
                                             Optional SV_SERVTOTALPROV As String = Nothing, Optional SV_TOTALCOM As String = Nothing, Optional SV_TOTALPROV As String = Nothing,
                                             Optional SV_TOTALPROVCOM As String = Nothing, Optional RUTAS As String = Nothing) As Integer

        ' Starts at 0 so that a failure before or during the read of the output value still
        ' returns 0.
        Dim intResult As Integer = 0
        Dim param As New SqlParameter
        Dim cmd As New SqlCommand("sp_BloqRegistroFtu")
        'Empezamos a procesar 
        Try
            'Con procedimientos almacenado--> habilitamos el command type | declaramos parametro a usar 
            cmd.CommandType = CommandType.StoredProcedure
            ' The connection exists only on the command, which is why both exit paths close it
            ' through cmd.Connection.
            cmd.Connection = New SqlConnection(_str_Conexion)

            'Parametro a enviar 
            cmd.Parameters.AddWithValue("DESCRIPCION", DESCRIPCION)
            ' Unlike the report queries, the dates are typed Date and are sent as they arrive,
            ' with no empty-to-DBNull mapping.
            cmd.Parameters.AddWithValue("VIG_DESDE", VIG_DESDE)
            cmd.Parameters.AddWithValue("VIG_HASTA", VIG_HASTA)
            cmd.Parameters.AddWithValue("ID_QVCOMP", ID_QVCOMP)
            cmd.Parameters.AddWithValue("OBSERVACIONES", OBSERVACIONES)

            cmd.Parameters.AddWithValue("USER_REG", USER_REG)
            ' A Boolean parameter cannot be Nothing, so an omitted ACTIVO is sent as False.
            cmd.Parameters.AddWithValue("ACTIVO", ACTIVO)
            cmd.Parameters.AddWithValue("TARIFA", TARIFA)
            cmd.Parameters.AddWithValue("IVA_FACT", IVA_FACT)
            cmd.Parameters.AddWithValue("TAX_COM", TAX_COM)
            cmd.Parameters.AddWithValue("SUB_TAF", SUB_TAF)
            cmd.Parameters.AddWithValue("SEV_FEE", SEV_FEE)
            cmd.Parameters.AddWithValue("IVA_SEVFEE", IVA_SEVFEE)
            cmd.Parameters.AddWithValue("TOTAL_SEVFEE", TOTAL_SEVFEE)
            cmd.Parameters.AddWithValue("TOTAL_FACT", TOTAL_FACT)
            cmd.Parameters.AddWithValue("COM_FLAS", COM_FLAS)
            cmd.Parameters.AddWithValue("COM_QV", COM_QV)
            cmd.Parameters.AddWithValue("COM_PROD", COM_PROD)
            cmd.Parameters.AddWithValue("COM_TOTAL", COM_TOTAL)
            cmd.Parameters.AddWithValue("PROV_NETO", PROV_NETO)
            cmd.Parameters.AddWithValue("PROV_COM", PROV_COM)
            cmd.Parameters.AddWithValue("PROV_IVACOM", PROV_IVACOM)
            cmd.Parameters.AddWithValue("PROV_BRUTO", PROV_BRUTO)
            cmd.Parameters.AddWithValue("PROV_TOTAL", PROV_TOTAL)
            cmd.Parameters.AddWithValue("SV_TFANETAPROV", SV_TFANETAPROV)
            cmd.Parameters.AddWithValue("SV_IVANETOPROV", SV_IVANETOPROV)
            cmd.Parameters.AddWithValue("SV_TAXNETOPROV", SV_TAXNETOPROV)
            cmd.Parameters.AddWithValue("SV_TAFCOM", SV_TAFCOM)
            cmd.Parameters.AddWithValue("SV_IVACOM", SV_IVACOM)
            cmd.Parameters.AddWithValue("SV_TAXCOM", SV_TAXCOM)
            cmd.Parameters.AddWithValue("SV_SERVTOTALPROV", SV_SERVTOTALPROV)
            cmd.Parameters.AddWithValue("SV_TOTALCOM", SV_TOTALCOM)
            cmd.Parameters.AddWithValue("SV_TOTALPROV", SV_TOTALPROV)
            cmd.Parameters.AddWithValue("SV_TOTALPROVCOM", SV_TOTALPROVCOM)
            cmd.Parameters.AddWithValue("RUTAS", RUTAS)

            'Abrimos la conexion 
            cmd.Connection.Open()
            'Ejecutamos comando
            cmd.Parameters.Add("@intResult", SqlDbType.Int)
            ' The output parameter must be added and marked Output before ExecuteNonQuery, or no
            ' value would come back into it.
            cmd.Parameters("@intResult").Direction = ParameterDirection.Output

            cmd.ExecuteNonQuery()
            ' If the procedure leaves @intResult unset, its Value is DBNull and CInt throws. The
            ' catch then returns the initial 0.
            intResult = CInt(cmd.Parameters("@intResult").Value)
        Catch ex As Exception
            ' A return of 0 therefore means either a failure or a genuine 0 from the procedure;
            ' the caller cannot tell the two apart.
            cmd.Connection.Close()
            Return intResult
        End Try

        cmd.Connection.Close()
        Return intResult
    End Function

    ''' <summary>
    ''' Follows the same filter and null-mapping steps as Bloq_CuposReservados, but runs the report
    ''' procedure and takes no cupo id.
    ''' </summary>
    Public Function Bloq_Rpt_Cupos(Optional intStatus As Integer = Nothing, Optional FechaFlyDesde As String = Nothing, Optional FechaFlyHasta As String = Nothing, Optional FechaRegDesde As String = Nothing, Optional FechaRegHasta As String = Nothing) As DataTable

        Dim dt As New DataTable
        Dim cnx As New SqlConnection(_str_Conexion)
        Dim cmd As New SqlCommand("sp_Bloq_RptBloqueos", cnx)

        cmd.CommandType = CommandType.StoredProcedure
        ' An omitted intStatus again reaches the procedure as 0.
        cmd.Parameters.AddWithValue("INTSTATUS", intStatus)
        ' An empty or omitted date string becomes DBNull, as in the cupo query.
        cmd.Parameters.AddWithValue("DTFLYDESDE", IIf(FechaFlyDesde = "", DBNull.Value, FechaFlyDesde))
        cmd.Parameters.AddWithValue("DTFLYHASTA", IIf(FechaFlyHasta = "", DBNull.Value, FechaFlyHasta))
        cmd.Parameters.AddWithValue("DTREGDESDE", IIf(FechaRegDesde = "", DBNull.Value, FechaRegDesde))
        cmd.Parameters.AddWithValue("DTREGHASTA", IIf(FechaRegHasta = "", DBNull.Value, FechaRegHasta))

        Try
            'Filtrar Tabla
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

            ' The adapter shares the open connection and the parameters already set on cmd.
            Dim da As New SqlDataAdapter(cmd)

            'llenar Datatable
            da.Fill(dt)

        Catch ex As Exception
            ' Any error closes the connection and yields Nothing rather than a partial table.
            cmd.Connection.Close()
            dt = Nothing
            Return dt

        End Try
        cmd.Connection.Close()
        Return dt
    End Function


    ''' <summary>
    ''' Takes no filters and returns the rows of sp_Bloq_ListEstatus, or Nothing on error.
    ''' </summary>
    Public Function Bloq_LstEstatus() As DataTable

        Dim dt As New DataTable
        Dim cnx As New SqlConnection(_str_Conexion)
        Dim cmd As New SqlCommand("sp_Bloq_ListEstatus", cnx)

        cmd.CommandType = CommandType.StoredProcedure

        ' The adapter is built before the Try, so only Open and Fill are covered by the error
        ' handling.
        Dim da As New SqlDataAdapter(cmd)

        Try
            'llenar Datatable
            cmd.Connection.Open()
            ' The connection is opened explicitly before Fill, so Fill leaves it open and the
            ' close below is needed.
            da.Fill(dt)

        Catch ex As Exception
            cmd.Connection.Close()
            dt = Nothing
            Return dt

        End Try
        ' Reached only on success; the catch has its own close and return.
        cmd.Connection.Close()
        Return dt
    End Function

End Class
