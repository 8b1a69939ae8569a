Public Class Funciones
    Implements System.Web.IHttpModule

    ''' <summary>
    '''Only one handler actually required in IHttpModule.
    '''You may remove any unwanted handler.
    ''' </summary>
    Private WithEvents _context As System.Web.HttpApplication

#Region " IHttpModule Members "

    Public Sub Dispose() Implements System.Web.IHttpModule.Dispose
    End Sub

    Public Sub Init(ByVal context As System.Web.HttpApplication) Implements System.Web.IHttpModule.Init
        _context = context
    End Sub


    ''' <summary>
    '''Only one handler actually required in IHttpModule.
    '''You may remove any unwanted EventHandler.
    ''' </summary>
    Public Sub OnLogRequest(ByVal source As Object, ByVal e As EventArgs) Handles _context.LogRequest

    End Sub

    Public Sub Modal(accion_modal As Boolean)

    End Sub

#End Region

End Class
