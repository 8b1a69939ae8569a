Imports System.Data.SqlClient
Imports System.Web.Http

''' <summary>
''' Represents one Tipo_Pax row, a code, a description and two Boolean flags, and also loads the
''' full set. listarTipoPax runs a stored procedure over a new connection built from _str_Conexion
''' and maps each row through the positional constructor into a fresh instance. The caller's own
''' fields are ignored. A list, possibly empty, comes back on success and Nothing on failure.
''' </summary>
Public Class Tipo_Pax
    Inherits ApiController

    Dim _id As Integer
    Dim _Codigo As String
    Dim _Descripcion As String
    ''' <summary>
    ''' Two independent flags declared on one line. Both are False unless the constructor or their
    ''' setters say otherwise.
    ''' </summary>
    Dim _bitSabre, _bitKiu As Boolean


#Region "GETTERS AND SETTERS"
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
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
    Public Property str_Descripcion As String
        Get
            Return _Descripcion
        End Get
        Set(value As String)
            _Descripcion = value
        End Set
    End Property
    Public Property bit_Sabre As Boolean
        Get
            Return _bitSabre
        End Get
        Set(value As Boolean)
            _bitSabre = value
        End Set
    End Property
    Public Property bit_Kiu As Boolean
        Get
            Return _bitKiu
        End Get
        Set(value As Boolean)
            _bitKiu = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Positional order is id, code, description, then the two flags. Omitted arguments become 0,
    ''' null or False.
    ''' </summary>
    Public Sub New(Optional ByVal intid As Integer = Nothing, Optional ByVal strCodigo As String = Nothing, Optional ByVal strDescripcion As String = Nothing, _
                   Optional ByVal bitSabre As Boolean = Nothing, _
                   Optional ByVal bitKiu As Boolean = Nothing)
        _id = intid
        _Codigo = strCodigo
        _Descripcion = strDescripcion
        _bitSabre = bitSabre
        _bitKiu = bitKiu
    End Sub


#Region "METODOS"
    Public Function listarTipoPax() As List(Of Tipo_Pax)

        Dim dt As New DataTable
        Dim listaTipoPax As New List(Of Tipo_Pax)
        Dim cmd As New Data.SqlClient.SqlCommand("sp_ListTipoPax")
        Dim reader As SqlDataReader = Nothing

        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = New Data.SqlClient.SqlConnection(_str_Conexion)
            cmd.Connection.Open()
            reader = cmd.ExecuteReader
            While reader.Read
                ' A NULL id or flag becomes "0" and NULL text becomes "-". Implicit conversion
                ' then turns "0" into Integer 0 and, through Visual Basic's string-to-Boolean
                ' rules, into False. A non-null bit column arrives already as a Boolean and is
                ' passed through unchanged.
                listaTipoPax.Add(
                                  New Tipo_Pax(
                                                IIf(reader.Item("id_TipoPax").ToString = "", "0", reader.Item("id_TipoPax")) _
                                                , IIf(reader.Item("Codigo").ToString = "", "-", reader.Item("Codigo")) _
                                                , IIf(reader.Item("Descripcion").ToString = "", "-", reader.Item("Descripcion")) _
                                                , IIf(reader.Item("Bit_Sabre").ToString = "", "0", reader.Item("Bit_Sabre")) _
                                                , IIf(reader.Item("Bit_Kiu").ToString = "", "0", reader.Item("Bit_Kiu"))
                                            )
                )
            End While
            reader.Close()
            cmd.Connection.Close()

        Catch ex As Exception
            ' Any exception closes the connection and returns Nothing rather than an empty or
            ' partial list.
            cmd.Connection.Close()
            listaTipoPax = Nothing
            Return listaTipoPax
        End Try
        Return listaTipoPax

    End Function
#End Region
End Class
