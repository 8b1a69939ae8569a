''' <summary>
''' Test page with two actions. A button writes the options selected in a multi-select box into a
''' label. A link shows a popup element and copies the text box's contents into a second label.
''' </summary>
Public Class Test1
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ctrHeaderID As Global.QvFuerzaVenta.ctr_header
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lnkTestID As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents popup1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lstMultID As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents ctrFooterID As Global.QvFuerzaVenta.ctr_footer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim selected As String = Nothing
        Dim contador As Integer

        For contador = 0 To lstMultID.Items.Count() - 1
            If lstMultID.Items(contador).Selected Then
                ' Starting from Nothing works because VB string concatenation treats Nothing as
                ' empty. Choosing A and C yields "A- C- ", and choosing nothing leaves the label
                ' empty.
                selected += lstMultID.Items(contador).ToString() + "- "
            End If
        Next

        Label1.Text = selected

    End Sub

    Private Sub lnkTestID_ServerClick(sender As Object, e As EventArgs) Handles lnkTestID.ServerClick
        ' Inline styles added on the server make the popup visible after the postback; nothing in
        ' this page hides it again.
        popup1.Style.Add("visibility", "visible")
        popup1.Style.Add("opacity", "1")
        Label2.Text = TextBox1.Text
    End Sub
End Class
