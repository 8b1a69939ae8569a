Imports System.Data.SqlClient
Imports System.Web.Http

''' <summary>
''' Represents one user row and also loads the full set. listarUsuario runs a stored procedure over
''' a new connection built from _str_Conexion and builds one Usuarios per row through the positional
''' constructor. Each person has two parallel sets of name, surname and email fields, plain and with
''' the QV suffix, filled from different columns. Failures make the method return Nothing, so
''' callers must handle that separately from an empty list.
''' </summary>
Public Class Usuarios
    Inherits ApiController

#Region "ATRIBUTOS"
    Dim _nombre As String
    Dim _apellido As String
    Dim _nombreQv As String
    Dim _apellidoQV As String
    ''' <summary>
    ''' Held as an Integer, so a loaded Dni value goes through implicit conversion, and a NULL one
    ''' becomes 0.
    ''' </summary>
    Dim _int_cedula As Integer
    ''' <summary>
    ''' Holds the str_clave column exactly as read, or "-" when that column is empty.
    ''' </summary>
    Dim _str_clave As String
    Dim _int_rol As Integer
    Dim _bit_status As Boolean
    Dim _str_emailQV As String
    Dim _str_email As String
    Dim _cargo As String
    ''' <summary>
    ''' Flag filled from the nomina column. It is False when that column is NULL.
    ''' </summary>
    Dim _bit_nom As Boolean
#End Region
#Region "GETTERS AND SETTERS"
    Public Property str_nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property
    ''' <summary>
    ''' The QV variants sit beside the plain name, surname and email. listarUsuario fills the plain
    ''' and QV members from different columns.
    ''' </summary>
    Public Property str_nombreQV As String
        Get
            Return _nombreQv
        End Get
        Set(value As String)
            _nombreQv = value
        End Set
    End Property
    Public Property str_apellido As String
        Get
            Return _apellido
        End Get
        Set(value As String)
            _apellido = value
        End Set
    End Property
    Public Property str_apellidoQV As String
        Get
            Return _apellidoQV
        End Get
        Set(value As String)
            _apellidoQV = value
        End Set
    End Property
    Public Property int_cedula As Integer
        Get
            Return _int_cedula
        End Get
        Set(value As Integer)
            _int_cedula = value
        End Set
    End Property
    Public Property str_clave As String
        Get
            Return _str_clave
        End Get
        Set(value As String)
            _str_clave = value
        End Set
    End Property
    Public Property int_rol As Integer
        Get
            Return _int_rol
        End Get
        Set(value As Integer)
            _int_rol = value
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
    Public Property str_email As String
        Get
            Return _str_email
        End Get
        Set(value As String)
            _str_email = value
        End Set
    End Property
    Public Property str_emailQV As String
        Get
            Return _str_emailQV
        End Get
        Set(value As String)
            _str_emailQV = value
        End Set
    End Property

    Public Property cargo() As String
        Get
            Return _cargo
        End Get
        Set(ByVal value As String)
            _cargo = value
        End Set
    End Property
    Public Property bit_nom As Boolean
        Get
            Return _bit_nom
        End Get
        Set(value As Boolean)
            _bit_nom = value
        End Set
    End Property
#End Region
#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Arguments are positional, and names interleave as name, QV name, surname, QV surname. A
    ''' caller passing values in property order would therefore shift them into the wrong fields.
    ''' </summary>
    Public Sub New(Optional ByVal intid As Integer = Nothing, Optional ByVal strnombre As String = Nothing, _
                   Optional ByVal strnombreQV As String = Nothing, Optional ByVal strapellido As String = Nothing, _
                   Optional ByVal strapellidoQV As String = Nothing, Optional ByVal intcedula As Integer = Nothing, _
                   Optional ByVal strclave As String = Nothing, Optional ByVal introl As Integer = Nothing, _
                   Optional ByVal bitstatus As Boolean = Nothing, Optional ByVal stremail As String = Nothing, _
                   Optional ByVal stremailQV As String = Nothing, Optional ByVal fecnew As Date = Nothing, _
                   Optional ByVal strcargo As String = Nothing, Optional ByVal bitnom As Boolean = Nothing)
        ' Straight assignments with no validation. Omitted arguments leave strings null, numbers 0
        ' and flags False.
        _nombre = strnombre
        _nombreQv = strnombreQV
        _apellido = strapellido
        _apellidoQV = strapellidoQV
        _int_cedula = intcedula
        _str_clave = strclave
        _int_rol = introl
        _bit_status = bitstatus
        _str_email = stremail
        _str_emailQV = stremailQV
        _cargo = strcargo
        _bit_nom = bitnom
    End Sub
#End Region
#Region "METODOS"
    ''' <summary>
    ''' Returns one Usuarios per row of sp_ListUsers, or Nothing if the connection, query or any row
    ''' conversion fails.
    ''' </summary>
    Public Function listarUsuario() As List(Of Usuarios)

        Dim dt As New DataTable
        Dim listaUsuarios As New List(Of Usuarios)
        Dim cmd As New Data.SqlClient.SqlCommand("sp_ListUsers")
        Dim reader As SqlDataReader = Nothing

        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = New Data.SqlClient.SqlConnection(_str_Conexion)
            cmd.Connection.Open()
            reader = cmd.ExecuteReader
            While reader.Read
                ' Traced by position: str_nombre goes to str_nombre, Nombres to str_nombreQV,
                ' Nothing to str_apellido (so it is always null on loaded users), and Apellidos to
                ' str_apellidoQV. Further on, str_correo fills str_email, Email fills str_emailQV,
                ' and Denominacion fills cargo.
                listaUsuarios.Add(
                                  New Usuarios(
                                                0 _
                                                , IIf(reader.Item("str_nombre").ToString = "", "-", reader.Item("str_nombre")) _
                                                , IIf(reader.Item("Nombres").ToString = "", "-", reader.Item("Nombres")) _
                                                , Nothing _
                                                , IIf(reader.Item("Apellidos").ToString = "", "-", reader.Item("Apellidos")) _
                                                , IIf(reader.Item("Dni").ToString = "", "0", reader.Item("Dni")) _
                                                , IIf(reader.Item("str_clave").ToString = "", "-", reader.Item("str_clave")) _
                                                , IIf(reader.Item("int_rol").ToString = "", "0", reader.Item("int_rol")) _
                                                , IIf(reader.Item("bit_status").ToString = "", "0", reader.Item("bit_status")) _
                                                , IIf(reader.Item("str_correo").ToString = "", "-", reader.Item("str_correo")) _
                                                , IIf(reader.Item("Email").ToString = "", "-", reader.Item("Email")) _
                                                , Nothing _
                                                , IIf(reader.Item("Denominacion").ToString = "", "-", reader.Item("Denominacion")) _
                                                , IIf(reader.Item("nomina").ToString = "", "0", reader.Item("nomina"))
                                            )
                )
            End While
            reader.Close()
            cmd.Connection.Close()

        Catch ex As Exception
            ' Any exception closes the connection and discards the rows read so far by returning
            ' Nothing.
            cmd.Connection.Close()
            listaUsuarios = Nothing
            Return listaUsuarios
        End Try
        Return listaUsuarios

    End Function
#End Region

End Class
