Partial Public Class Taxschemes

    '''<summary>
    '''PageUpdateProgress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''tvOrganizationType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tvOrganizationType As Global.System.Web.UI.WebControls.TreeView

    '''<summary>
    '''txtDescriptionOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDescriptionOT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRemarkOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRemarkOT As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnCloseOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCloseOT As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnDeleteOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDeleteOT As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnAddST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddST As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnSaveOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSaveOT As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlOT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlOT As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''txtDescriptionST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDescriptionST As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRemarkST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRemarkST As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtServiceProvider As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtServiceReceiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtServiceReceiver As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnDeleteST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnDeleteST As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCloseST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCloseST As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnInvalidate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnInvalidate As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnSaveST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSaveST As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlSTC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSTC As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''TabPanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabPanel1 As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''lblServiceTaxSchemeName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblServiceTaxSchemeName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rbBill control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rbBill As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''ddlCompany control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCompany As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlServiceTaxAcc_Provider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlServiceTaxAcc_Provider As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlCessTaxAcc_Provider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCessTaxAcc_Provider As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlHCessTaxAcc_Provider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlHCessTaxAcc_Provider As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlSBCTaxAcc_Provider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSBCTaxAcc_Provider As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlkkcServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlkkcServiceProvider As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlServiceTaxAcc_Receiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlServiceTaxAcc_Receiver As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlCessTaxAcc_Receiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCessTaxAcc_Receiver As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlHCessTaxAcc_Receiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlHCessTaxAcc_Receiver As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlSBCTaxAcc_Receiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSBCTaxAcc_Receiver As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlKKCServiceReceiver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlKKCServiceReceiver As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlServiceTaxAcc_Provision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlServiceTaxAcc_Provision As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlCessTaxAcc_Provision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCessTaxAcc_Provision As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlHCessTaxAcc_Provision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlHCessTaxAcc_Provision As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlSBCTaxAcc_Provision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSBCTaxAcc_Provision As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlkkcServicetaxProvision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlkkcServicetaxProvision As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''btnSaveSTAccLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSaveSTAccLink As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCloseSTAccLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCloseSTAccLink As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlServiceTaxAccountLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlServiceTaxAccountLink As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''TabPanel2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabPanel2 As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''TabContainer1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TabContainer1 As Global.AjaxControlToolkit.TabContainer

    '''<summary>
    '''pnlST control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlST As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''divRightSide control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divRightSide As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''UpPaymentSchedule control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpPaymentSchedule As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
