Option Strict On
Option Explicit On


Partial Public Class Reservas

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
    '''lstBloqRsvID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstBloqRsvID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''lstEstatusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstEstatusID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''inpFecFlyDesdeID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecFlyDesdeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpFecFlyHastaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecFlyHastaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpFecRegDesdeID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecRegDesdeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpFecRegHastaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecRegHastaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''btnConsultaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnConsultaID As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''GrvCuposRsvID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GrvCuposRsvID As Global.System.Web.UI.WebControls.GridView
End Class
