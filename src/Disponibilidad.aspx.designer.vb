Partial Public Class Disponibilidad

    '''<summary>
    '''inpFecFlyDesdeID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecFlyDesdeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''lstRutasID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstRutasID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''lstMonedaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstMonedaID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''plcHold_TestID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plcHold_TestID As Global.System.Web.UI.WebControls.PlaceHolder
End Class
