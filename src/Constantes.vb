Imports System.Data.SqlClient


Module Constantes
    ' The connection string named QV_FuerzadeVenta in Web.config.
    Public ReadOnly _str_Conexion As String = System.Configuration.ConfigurationManager.ConnectionStrings("QV_FuerzadeVenta").ConnectionString
End Module
