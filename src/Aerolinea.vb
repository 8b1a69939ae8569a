' Loads airline rows from the sp_ListAerolineas stored procedure into a list of Aerolinea objects,
' a type that also derives from ApiController. The constructor fills the three backing fields and
' the properties expose them. listarAerolinea builds one new instance for each row it reads.
Imports System.Data.SqlClient
Imports System.Web.Http

Public Class Aerolinea
    Inherits ApiController

#Region "Atributos"
    Private _id As Integer
    Private _codigo As String
    ''' <summary>
    ''' Declared as Object, but the shown code only ever sets it from a String.
    ''' </summary>
    Private _descripcion As Object
#End Region

#Region "Propiedades"
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property str_codigo As String
        Get
            Return _codigo
        End Get
        Set(value As String)
            _codigo = value
        End Set
    End Property

    Public Property str_descripcion As String
        Get
            Return CStr(_descripcion)
        End Get
        Set(value As String)
            _descripcion = value
        End Set
    End Property
#End Region

#Region "Metodos"
    ''' <summary>
    ''' Each argument defaults to Nothing, which for intid means 0, so New Aerolinea() yields id 0
    ''' with no code and no description.
    ''' </summary>
    Public Sub New(Optional intid As Integer = Nothing, Optional strCodigo As String = Nothing, Optional strDescripcion As String = Nothing)
        _id = intid
        _codigo = strCodigo
        _descripcion = strDescripcion
    End Sub

    Public Function listarAerolinea() As List(Of Aerolinea)
        Dim dt_aerolinea As New DataTable
        Dim lst_aerolinea As New List(Of Aerolinea)
        Dim cmd As SqlCommand = New SqlCommand("sp_ListAerolineas")
        Dim rd As SqlDataReader = Nothing

        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = New SqlConnection(_str_Conexion)
            cmd.Connection.Open()

            rd = cmd.ExecuteReader

            While rd.Read
                ' An empty column value is replaced by "-" before conversion, so a row with a
                ' blank Codigo gets str_codigo "-".
                lst_aerolinea.Add(New Aerolinea(CInt(IIf(rd.Item("ID_Aerolinea").ToString = "", "-", rd.Item("ID_Aerolinea"))), CStr(IIf(rd.Item("Codigo").ToString = "", "-", rd.Item("Codigo"))), CStr(IIf(rd.Item("Descripcion").ToString = "", "-", rd.Item("Descripcion")))))
            End While

            rd.Close()
            cmd.Connection.Close()

        Catch ex As Exception
            cmd.Connection.Close()
            ' Any failure while opening, reading or converting makes the method return Nothing
            ' instead of a partial list, so callers must check for Nothing.
            lst_aerolinea = Nothing
        End Try

        Return lst_aerolinea
    End Function
#End Region

End Class
