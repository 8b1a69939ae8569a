''' <summary>
''' User control exposing one server-side HTML element, ctrFtumodalID; its load handler is empty.
''' </summary>
Public Class ctr_RegistroFtu
    Inherits System.Web.UI.UserControl

    Protected WithEvents ctrFtumodalID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
