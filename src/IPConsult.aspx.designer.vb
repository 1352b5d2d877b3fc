Partial Public Class EMR_IPConsult

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''menuContainer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents menuContainer As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnDSUser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDSUser As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblVisitDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblVisitDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''updateProgress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''imgPhoto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPhoto As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''btnContagious control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnContagious As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''btnVulnerble control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnVulnerble As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''imgVIP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVIP As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''imgVVIP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgVVIP As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''lblPatientId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientId As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientName As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblInsurSchemeName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInsurSchemeName As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''imgInsStat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgInsStat As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''imgSchStat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgSchStat As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''lblInsuranceSchemeStat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblInsuranceSchemeStat As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblBedNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBedNumber As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientAge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientAge As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientDob control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientDob As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientContact control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientContact As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblpatientInsurance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblpatientInsurance As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblDonor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDonor As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblDistrict control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblDistrict As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblPatientOccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPatientOccupation As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''LblDocName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblDocName As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''btnSaveRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSaveRemarks As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivRemarks As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnServerDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnServerDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtAprxDisDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAprxDisDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''btnSaveApprDisDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSaveApprDisDate As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lblmsg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblmsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DivApprDisDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivApprDisDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnRefreshAllergy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRefreshAllergy As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnRefreshPatientInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRefreshPatientInfo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnRefreshClinicalProblem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRefreshClinicalProblem As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnPatRecord control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnPatRecord As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnDonor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDonor As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnPatPostion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPatPostion As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivAlergy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivAlergy As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DivReferrence control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivReferrence As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCPhead control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCPhead As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divClinicalProblem control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divClinicalProblem As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''UpdPanelAllergy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdPanelAllergy As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''lblTitleDonor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTitleDonor As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblid As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblname As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblBedNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBedNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbldob control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbldob As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblAge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAge As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''LblDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblDoc As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnDocCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnDocCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''IpConsult control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IpConsult As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
