Partial Public Class Disponibilidad_Detalle

    '''<summary>
    '''frmGrv_DisponPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents frmGrv_DisponPaxID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''gvDisponPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gvDisponPaxID As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''txtDniID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDniID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''inpDniID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpDniID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtNombresID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNombresID As Global.System.Web.UI.WebControls.TextBox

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
    '''inpCorreoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpCorreoID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''lstTipoPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstTipoPaxID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''inpFctClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFctClntID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpObservID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpObservID As Global.System.Web.UI.HtmlControls.HtmlTextArea
End Class
