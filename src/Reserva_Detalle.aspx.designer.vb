Option Strict On
Option Explicit On


Partial Public Class Reserva_Detalle

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctrHeaderID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrHeaderID As Global.QvFuerzaVenta.ctr_header

    '''<summary>
    '''txtCedulaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCedulaID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtNombreID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNombreID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtApellidoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtApellidoID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtPasaporteID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPasaporteID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtTelefonoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTelefonoID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''inpEmailID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpEmailID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''lstTipoPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstTipoPaxID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtCodFactClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodFactClntID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtObsvID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtObsvID As Global.System.Web.UI.HtmlControls.HtmlTextArea
End Class
