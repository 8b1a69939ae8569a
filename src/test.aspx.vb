''' <summary>
''' Page whose markup holds a script manager, an update panel and two calendars; the code-behind
''' only declares them, and its load handler does nothing.
''' </summary>
Public Class test
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents Calendar1 As Global.System.Web.UI.WebControls.Calendar
    Protected WithEvents Calendar2 As Global.System.Web.UI.WebControls.Calendar

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
