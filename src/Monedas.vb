Imports System.Data.SqlClient
Imports System.Web.Http
''' <summary>
''' Represents one currency row and also loads the full set. ListarMonedas runs a stored procedure
''' over a new SQL Server connection built from _str_Conexion and turns each result row into a fresh
''' Monedas through the four-argument constructor. The instance used to call the method does not
''' take part; its own fields are never read. Callers get a list, possibly empty, on success and
''' Nothing on any failure.
''' </summary>
Public Class Monedas
    Inherits ApiController

#Region "ATRIBUTOS"
    Dim _id As Integer
    Dim _Pais As String
    Dim _Moneda As String
    Dim _Codigo As String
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
    Public Property str_Pais As String
        Get
            Return _Pais
        End Get
        Set(value As String)
            _Pais = value
        End Set
    End Property
    Public Property str_Moneda As String
        Get
            Return _Moneda
        End Get
        Set(value As String)
            _Moneda = value
        End Set
    End Property
    Public Property str_Codigo As String
        Get
            Return _Codigo
        End Get
        Set(value As String)
            _Codigo = value
        End Set
    End Property
#End Region
#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Positional order is id, country, currency name, code, which matches the order ListarMonedas
    ''' passes the columns.
    ''' </summary>
    Public Sub New(Optional ByVal intid As Integer = Nothing, Optional ByVal strPais As String = Nothing, _
                   Optional ByVal strMoneda As String = Nothing, Optional ByVal strCodigo As String = Nothing)
        _id = intid
        _Pais = strPais
        _Moneda = strMoneda
        _Codigo = strCodigo
    End Sub
#End Region

#Region "METODOS"
    Public Function ListarMonedas() As List(Of Monedas)

        Dim dt As New DataTable
        Dim listaMonedas As New List(Of Monedas)
        Dim cmd As New Data.SqlClient.SqlCommand("sp_Bloq_ListMonedas")
        Dim reader As SqlDataReader = Nothing

        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = New Data.SqlClient.SqlConnection(_str_Conexion)
            cmd.Connection.Open()
            reader = cmd.ExecuteReader
            While reader.Read
                ' Each column is tested through ToString, so a NULL (DBNull) or empty value gives
                ' "" and is replaced by "0" for the id or "-" for text. The id then goes through
                ' implicit conversion to Integer, so a NULL ID_Moneda ends up as 0. IIf evaluates
                ' both branches, so each column is read twice.
                listaMonedas.Add(
                                  New Monedas(
                                                IIf(reader.Item("ID_Moneda").ToString = "", "0", reader.Item("ID_Moneda")) _
                                                , IIf(reader.Item("País").ToString = "", "-", reader.Item("País")) _
                                                , IIf(reader.Item("Moneda").ToString = "", "-", reader.Item("Moneda")) _
                                                , IIf(reader.Item("Codigo").ToString = "", "-", reader.Item("Codigo"))
                                            )
                )
            End While
            reader.Close()
            cmd.Connection.Close()

        Catch ex As Exception
            ' On any exception the connection is closed and Nothing is returned instead of the
            ' rows read so far, so callers must check for Nothing before using the result.
            cmd.Connection.Close()
            listaMonedas = Nothing
            Return listaMonedas
        End Try
        Return listaMonedas

    End Function
#End Region

End Class
