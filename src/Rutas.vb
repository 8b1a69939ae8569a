Imports System.Data.SqlClient
Imports System.Web.Http
''' <summary>
''' Represents one route row and also loads the full set. listarRutas calls a stored procedure over
''' a new connection built from _str_Conexion and maps each row into a fresh Rutas through the
''' positional constructor. Only seven columns come from the database; the status flag and creation
''' date get fixed values. The calling instance's own fields are never read, and the method returns
''' Nothing on any failure.
''' </summary>
Public Class Rutas
    Inherits ApiController

#Region "ATRIBUTOS"
    Dim _id As Integer
    Dim _lineaAerea As String
    Dim _origen As String
    Dim _destino As String
    ''' <summary>
    ''' Departure and arrival times are kept as text, in whatever form the procedure returns them,
    ''' and nothing here parses them into times.
    ''' </summary>
    Dim _horaSalida As String
    Dim _horaLlegada As String
    Dim _ruta As String
    ''' <summary>
    ''' Status flag and creation date. They are settable through properties but listarRutas never
    ''' fills them from the database.
    ''' </summary>
    Dim _bit_status As Boolean
    Dim _fec_new As DateTime
#End Region

#Region "GETTERS AND SETTERS"
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property
    Public Property str_lineaAerea As String
        Get
            Return _lineaAerea
        End Get
        Set(value As String)
            _lineaAerea = value
        End Set
    End Property
    Public Property str_origen As String
        Get
            Return _origen
        End Get
        Set(value As String)
            _origen = value
        End Set
    End Property
    Public Property str_destino As String
        Get
            Return _destino
        End Get
        Set(value As String)
            _destino = value
        End Set
    End Property
    Public Property str_horaSalida As String
        Get
            Return _horaSalida
        End Get
        Set(value As String)
            _horaSalida = value
        End Set
    End Property
    Public Property str_horaLlegada As String
        Get
            Return _horaLlegada
        End Get
        Set(value As String)
            _horaLlegada = value
        End Set
    End Property
    Public Property str_ruta As String
        Get
            Return _ruta
        End Get
        Set(value As String)
            _ruta = value
        End Set
    End Property
    Public Property bit_status As Boolean
        Get
            Return _bit_status
        End Get
        Set(value As Boolean)
            _bit_status = value
        End Set
    End Property
    Public Property dt_fechaNew As DateTime
        Get
            Return _fec_new
        End Get
        Set(value As DateTime)
            _fec_new = value
        End Set
    End Property
#End Region
#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Optional parameters default to 0, null, False and DateTime.MinValue by type. The argument
    ''' order id, airline, origin, destination, departure, arrival, route, status, date must match
    ''' what listarRutas passes.
    ''' </summary>
    Public Sub New(Optional ByVal intid As Integer = Nothing, Optional ByVal strLineaAerea As String = Nothing, _
                   Optional ByVal strOrigen As String = Nothing, Optional ByVal strDestino As String = Nothing, _
                   Optional ByVal strHoraSalida As String = Nothing, Optional ByVal strHoraLlegada As String = Nothing, _
                   Optional ByVal strRuta As String = Nothing, Optional ByVal bitstatus As Boolean = Nothing, _
                   Optional ByVal fecnew As Date = Nothing)
        _id = intid
        _lineaAerea = strLineaAerea
        _origen = strOrigen
        _destino = strDestino
        _horaSalida = strHoraSalida
        _horaLlegada = strHoraLlegada
        _ruta = strRuta
        _bit_status = bitstatus
        _fec_new = fecnew
    End Sub
#End Region
#Region "METODOS"
    ''' <summary>
    ''' Returns one Rutas per row of sp_ListRutas, in the order the procedure returns them, or
    ''' Nothing if opening, executing or mapping fails.
    ''' </summary>
    Public Function listarRutas() As List(Of Rutas)

        Dim dt As New DataTable
        Dim listaRutas As New List(Of Rutas)
        Dim cmd As New Data.SqlClient.SqlCommand("sp_ListRutas")
        Dim reader As SqlDataReader = Nothing

        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = New Data.SqlClient.SqlConnection(_str_Conexion)
            cmd.Connection.Open()
            reader = cmd.ExecuteReader
            While reader.Read
                ' Each column is checked through ToString, so NULL or empty values become a marker
                ' before being handed to the constructor. id_ruta then goes through implicit
                ' conversion to the Integer parameter.
                listaRutas.Add(
                                  New Rutas(
                                                IIf(reader.Item("id_ruta").ToString = "", "-", reader.Item("id_ruta")) _
                                                , IIf(reader.Item("LineaAerea").ToString = "", "-", reader.Item("LineaAerea")) _
                                                , IIf(reader.Item("Origen").ToString = "", "-", reader.Item("Origen")) _
                                                , IIf(reader.Item("Destino").ToString = "", "-", reader.Item("Destino")) _
                                                , IIf(reader.Item("HoraSalida").ToString = "", "0", reader.Item("HoraSalida")) _
                                                , IIf(reader.Item("HoraLlegada").ToString = "", "-", reader.Item("HoraLlegada")) _
                                                , IIf(reader.Item("Ruta").ToString = "", "0", reader.Item("Ruta")) _
                                                , False _
                                                , Nothing
                                            )
                )
            End While
            reader.Close()
            cmd.Connection.Close()

        Catch ex As Exception
            ' On failure the connection is closed and Nothing replaces the list, so a partly read
            ' result is never returned.
            cmd.Connection.Close()
            listaRutas = Nothing
            Return listaRutas
        End Try
        Return listaRutas

    End Function
#End Region

End Class
