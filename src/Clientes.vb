Imports System.Data.SqlClient
Imports System.Web.Http
''' <summary>
''' Holds one customer record as private fields, each exposed through a public read-write property
''' under a prefixed name (str_, dt_, int_, bit_), and a constructor that can fill every field in
''' one call. Besides the ApiController base, the class has no actions and no data access. Values
''' only come in through the constructor or the setters and go out through the getters, and the
''' underscore fields are their only storage. Every field has a usable default, so a partly built
''' instance is valid and simply carries zeros, False, DateTime.MinValue or null strings.
''' </summary>
Public Class Clientes
    Inherits ApiController
#Region "ATRIBUTOS"
    ''' <summary>
    ''' Record key. It stays 0 when the constructor is called without an id, so 0 cannot be told
    ''' apart from "no id given".
    ''' </summary>
    Dim _id As Integer
    Dim _apellidos As String
    Dim _nombres As String
    Dim _cedula As String
    Dim _rif As String
    Dim _pasaporte As String
    ''' <summary>
    ''' Passport expiry date. Being a DateTime, an absent value is held as DateTime.MinValue and not
    ''' null, so code that needs "not set" must compare against MinValue.
    ''' </summary>
    Dim _fecVencPasp As DateTime
    ''' <summary>
    ''' Birth date. It follows the same MinValue rule as the passport expiry when it is omitted.
    ''' </summary>
    Dim _fechaNacimiento As DateTime
    Dim _telefono1 As String
    Dim _telefono2 As String
    Dim _correo1 As String
    Dim _correo2 As String
    Dim _direccion As String
    Dim _sexo As String
    Dim _estCivil As String
    ''' <summary>
    ''' Child count. It defaults to 0 when omitted, so "none" and "not given" look the same.
    ''' </summary>
    Dim _cantHijos As Integer
    Dim _twitter As String
    Dim _instagram As String
    Dim _facebook As String
    Dim _paginaWeb As String
    ''' <summary>
    ''' The numeric ids here and on the next two lines all default to 0, and nothing in this class
    ''' checks them against any table.
    ''' </summary>
    Dim _idCorporativa As Integer
    Dim _idTipoCliente As Integer
    Dim _idTipoPax As Integer
    ''' <summary>
    ''' Text counterpart kept beside the numeric _idTipoPax. The constructor fills the two from
    ''' separate arguments, and nothing here keeps them in step.
    ''' </summary>
    Dim _TipoPax As String
    Dim _observaciones As String
    ''' <summary>
    ''' The attachment fields here and below are plain strings. Nothing in this class reads or
    ''' checks their content.
    ''' </summary>
    Dim _adjCedula As String
    Dim _adjPasaporte As String
    Dim _adjRif As String
    ''' <summary>
    ''' Stored as a Boolean but exposed only through the String property bit_activo, so every read
    ''' or write through that property goes through a conversion.
    ''' </summary>
    Dim _Activo As Boolean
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
    Public Property str_apellido As String
        Get
            Return _apellidos
        End Get
        Set(value As String)
            _apellidos = value
        End Set
    End Property
    Public Property str_nombre As String
        Get
            Return _nombres
        End Get
        Set(value As String)
            _nombres = value
        End Set
    End Property
    Public Property str_cedula As String
        Get
            Return _cedula
        End Get
        Set(value As String)
            _cedula = value
        End Set
    End Property
    Public Property str_rif As String
        Get
            Return _rif
        End Get
        Set(value As String)
            _rif = value
        End Set
    End Property
    Public Property str_pasaporte As String
        Get
            Return _pasaporte
        End Get
        Set(value As String)
            _pasaporte = value
        End Set
    End Property
    Public Property dt_VencPasaporte As DateTime
        Get
            Return _fecVencPasp
        End Get
        Set(value As DateTime)
            _fecVencPasp = value
        End Set
    End Property
    Public Property dt_fecNacimiento As DateTime
        Get
            Return _fechaNacimiento
        End Get
        Set(value As DateTime)
            _fechaNacimiento = value
        End Set
    End Property
    Public Property str_telefono1 As String
        Get
            Return _telefono1
        End Get
        Set(value As String)
            _telefono1 = value
        End Set
    End Property
    Public Property str_telefono2 As String
        Get
            Return _telefono2
        End Get
        Set(value As String)
            _telefono2 = value
        End Set
    End Property
    Public Property str_correo1 As String
        Get
            Return _correo1
        End Get
        Set(value As String)
            _correo1 = value
        End Set
    End Property
    Public Property str_correo2 As String
        Get
            Return _correo2
        End Get
        Set(value As String)
            _correo2 = value
        End Set
    End Property
    Public Property str_direccion As String
        Get
            Return _direccion
        End Get
        Set(value As String)
            _direccion = value
        End Set
    End Property
    Public Property str_sexo As String
        Get
            Return _sexo
        End Get
        Set(value As String)
            _sexo = value
        End Set
    End Property
    Public Property str_estCivil As String
        Get
            Return _estCivil
        End Get
        Set(value As String)
            _estCivil = value
        End Set
    End Property
    Public Property int_cantHijos As Integer
        Get
            Return _cantHijos
        End Get
        Set(value As Integer)
            _cantHijos = value
        End Set
    End Property
    Public Property str_twitter As String
        Get
            Return _twitter
        End Get
        Set(value As String)
            _twitter = value
        End Set
    End Property
    Public Property str_instagram As String
        Get
            Return _instagram
        End Get
        Set(value As String)
            _instagram = value
        End Set
    End Property
    Public Property str_facebook As String
        Get
            Return _facebook
        End Get
        Set(value As String)
            _facebook = value
        End Set
    End Property
    Public Property str_pagWeb As String
        Get
            Return _paginaWeb
        End Get
        Set(value As String)
            _paginaWeb = value
        End Set
    End Property
    Public Property int_corporativa As Integer
        Get
            Return _idCorporativa
        End Get
        Set(value As Integer)
            _idCorporativa = value
        End Set
    End Property
    Public Property int_tipoPax As Integer
        Get
            Return _idTipoPax
        End Get
        Set(value As Integer)
            _idTipoPax = value
        End Set
    End Property
    Public Property int_tipoCliente As Integer
        Get
            Return _idTipoCliente
        End Get
        Set(value As Integer)
            _idTipoCliente = value
        End Set
    End Property
    Public Property str_tipoPax As String
        Get
            Return _TipoPax
        End Get
        Set(value As String)
            _TipoPax = value
        End Set
    End Property
    Public Property str_observaciones As String
        Get
            Return _observaciones
        End Get
        Set(value As String)
            _observaciones = value
        End Set
    End Property
    Public Property str_adjCedula As String
        Get
            Return _adjCedula
        End Get
        Set(value As String)
            _adjCedula = value
        End Set
    End Property
    Public Property str_adjPasaporte As String
        Get
            Return _adjPasaporte
        End Get
        Set(value As String)
            _adjPasaporte = value
        End Set
    End Property
    Public Property str_adjRif As String
        Get
            Return _adjRif
        End Get
        Set(value As String)
            _adjRif = value
        End Set
    End Property
    ''' <summary>
    ''' Get turns the Boolean into the text "True" or "False". Set converts incoming text with
    ''' Visual Basic rules: "True", "false", "1" and "0" are accepted, and any nonzero number gives
    ''' True. Text that is neither Boolean nor numeric throws InvalidCastException.
    ''' </summary>
    Public Property bit_activo() As String
        Get
            Return _Activo
        End Get
        Set(ByVal value As String)
            _Activo = value
        End Set
    End Property
#End Region
#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Every parameter is optional with Nothing as its default, which Visual Basic turns into 0 for
    ''' Integer, False for Boolean, DateTime.MinValue for Date and a null reference for String.
    ''' Arguments are positional in this signature's order: strNombre comes before strApellido, and
    ''' intTipoPax before intTipoClnte, which differs from the field order above. Positional callers
    ''' must follow the signature, not the field list.
    ''' </summary>
    Public Sub New(Optional ByVal intid As Integer = Nothing, Optional ByVal strNombre As String = Nothing, Optional ByVal strApellido As String = Nothing,
                   Optional ByVal strCedula As String = Nothing, Optional ByVal strRif As String = Nothing, Optional ByVal strPasaporte As String = Nothing,
                   Optional ByVal dtVencPaspte As Date = Nothing, Optional ByVal dtFechaNacmto As Date = Nothing, Optional ByVal strTelefono1 As String = Nothing,
                   Optional ByVal strTelefono2 As String = Nothing, Optional ByVal strCorreo1 As String = Nothing, Optional ByVal strCorreo2 As String = Nothing,
                   Optional ByVal strDireccion As String = Nothing, Optional ByVal strSexo As String = Nothing, Optional ByVal strEstCivil As String = Nothing,
                   Optional ByVal intCantHijos As Integer = Nothing, Optional ByVal strTwitter As String = Nothing, Optional ByVal strInstagram As String = Nothing,
                   Optional ByVal strFacebook As String = Nothing, Optional ByVal strPagWeb As String = Nothing, Optional ByVal intCorp As Integer = Nothing,
                   Optional ByVal intTipoPax As Integer = Nothing, Optional ByVal intTipoClnte As Integer = Nothing, Optional ByVal strTipoPax As String = Nothing,
                   Optional ByVal strObservaciones As String = Nothing, Optional ByVal strAdjCedula As String = Nothing, Optional ByVal strAdjPasapt As String = Nothing,
                   Optional ByVal strAdjRif As String = Nothing, Optional ByVal bitActivo As Boolean = Nothing)
        ' Plain assignments with no validation. For example, New Clientes(5) yields id 5, null
        ' strings, zero counts and ids, MinValue dates and False for the active flag.
        _id = intid
        _nombres = strNombre
        _apellidos = strApellido
        _cedula = strCedula
        _rif = strRif
        _pasaporte = strPasaporte
        _fecVencPasp = dtVencPaspte
        _fechaNacimiento = dtFechaNacmto
        _telefono1 = strTelefono1
        _telefono2 = strTelefono2
        _correo1 = strCorreo1
        _correo2 = strCorreo2
        _direccion = strDireccion
        _sexo = strSexo
        _estCivil = strEstCivil
        _cantHijos = intCantHijos
        _twitter = strTwitter
        _instagram = strInstagram
        _facebook = strFacebook
        _paginaWeb = strPagWeb
        _idCorporativa = intCorp
        ' _TipoPax and _idTipoPax come from different arguments, so a caller who passes only
        ' intTipoPax leaves str_tipoPax null.
        _TipoPax = strTipoPax
        _idTipoPax = intTipoPax
        _idTipoCliente = intTipoClnte
        _observaciones = strObservaciones
        _adjCedula = strAdjCedula
        _adjPasaporte = strAdjPasapt
        _adjRif = strAdjRif
        ' bitActivo is stored directly as a Boolean here. It only becomes text when it is read
        ' back through bit_activo.
        _Activo = bitActivo
    End Sub
#End Region
End Class
