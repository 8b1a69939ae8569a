Partial Public Class Ftu1

    '''<summary>
    '''Control formFtuID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents formFtuID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Control ctrHeaderID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ctrHeaderID As ctr_header

    '''<summary>
    '''Control regForm.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents regForm As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control inpTarifaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpTarifaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpComisionID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpComisionID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpIvaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpIvaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpTasaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpTasaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpServFeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpServFeeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpIvaServFeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpIvaServFeeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control inpComision2ID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpComision2ID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control lstRutasID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lstRutasID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Control pnlChkRutasID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents pnlChkRutasID As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control lstLaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lstLaID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''Control inpVigHastaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents inpVigHastaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Control chkActivoID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents chkActivoID As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''Control txtObservID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txtObservID As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''Control lblClnt_TarifaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_TarifaID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_IvaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_IvaID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_TaxCmsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_TaxCmsID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_TotalTfaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_TotalTfaID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_ServFeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_ServFeeID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_IvaServfeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_IvaServfeeID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_TotalServFeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_TotalServFeeID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblClnt_TotalFactID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblClnt_TotalFactID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblProv_MontoNtID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblProv_MontoNtID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblProv_ComsnID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblProv_ComsnID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblProv_IvaComsnID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblProv_IvaComsnID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblProv_MontoBrtID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblProv_MontoBrtID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblProv_TotalPagarID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblProv_TotalPagarID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblComs_MontoCytabexID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblComs_MontoCytabexID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblComs_MontoQvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblComs_MontoQvID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblComs_ProdctID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblComs_ProdctID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lblComs_TotalID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lblComs_TotalID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control tdTfaTkt_MntNtProvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTfaTkt_MntNtProvID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTfaTkt_ComsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTfaTkt_ComsID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdIvaTkt_MntNtProvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdIvaTkt_MntNtProvID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdIvaTkt_ComsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdIvaTkt_ComsID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTaxTkt_MntNtProvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTaxTkt_MntNtProvID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTaxTkt_ComsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTaxTkt_ComsID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTtlServ_MntNtProvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTtlServ_MntNtProvID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTtlServ_ComsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTtlServ_ComsID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTtlProv_MntNtProvID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTtlProv_MntNtProvID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control tdTtlProv_ComsID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tdTtlProv_ComsID As Global.System.Web.UI.HtmlControls.HtmlTableCell

    '''<summary>
    '''Control lbl_SubTotalTfaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_SubTotalTfaID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lbl_TotalSvFeeID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_TotalSvFeeID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lbl_TotalTfaID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_TotalTfaID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control lnkGenerarFtuID.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lnkGenerarFtuID As Global.System.Web.UI.HtmlControls.HtmlAnchor
End Class
