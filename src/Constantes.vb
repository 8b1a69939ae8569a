Imports System.Data.SqlClient


Module Constantes
    Public Const _str_Conexion As String = "Data Source=dbserver.example;Initial Catalog=QV_FuerzadeVenta;User ID=<usuario>;Password=<clave>"
End Module
