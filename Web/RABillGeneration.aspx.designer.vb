Partial Public Class RABillGeneration

    '''<summary>
    '''PageUpdateProgress control.
    '''</summary>
    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''xyz control.
    '''</summary>
    Protected WithEvents xyz As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''hidBal control.
    '''</summary>
    Protected WithEvents hidBal As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hidDebit control.
    '''</summary>
    Protected WithEvents hidDebit As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''CollapsiblePanelExtender1 control.
    '''</summary>
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender

    '''<summary>
    '''imgArrows control.
    '''</summary>
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''pnlFilterHead control.
    '''</summary>
    Protected WithEvents pnlFilterHead As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ddlProject control.
    '''</summary>
    Protected WithEvents ddlProject As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlContract control.
    '''</summary>
    Protected WithEvents ddlContract As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlWONo control.
    '''</summary>
    Protected WithEvents ddlWONo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlExecutedBy control.
    '''</summary>
    Protected WithEvents ddlExecutedBy As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''liExecutedBy control.
    '''</summary>
    Protected WithEvents liExecutedBy As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblWBSFilterInfo control.
    '''</summary>
    Protected WithEvents lblWBSFilterInfo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''imgbtnWBSFilter control.
    '''</summary>
    Protected WithEvents imgbtnWBSFilter As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''divWbsFilter control.
    '''</summary>
    Protected WithEvents divWbsFilter As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''WBSTreePopUp control.
    '''</summary>
    Protected WithEvents WBSTreePopUp As Global.WBSTreePopup

    '''<summary>
    '''UpdatePanel111 control.
    '''</summary>
    Protected WithEvents UpdatePanel111 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''ddlstateContractorwise control.
    '''</summary>
    Protected WithEvents ddlstateContractorwise As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlDeductTDS control.
    '''</summary>
    Protected WithEvents ddlDeductTDS As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''imgBtnLoadData control.
    '''</summary>
    Protected WithEvents imgBtnLoadData As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''imgBtnReset control.
    '''</summary>
    Protected WithEvents imgBtnReset As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlFilter control.
    '''</summary>
    Protected WithEvents pnlFilter As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''CollapsiblePanelExtender3 control.
    '''</summary>
    Protected WithEvents CollapsiblePanelExtender3 As Global.AjaxControlToolkit.CollapsiblePanelExtender

    '''<summary>
    '''imgArrows2 control.
    '''</summary>
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lblRateListName control.
    '''</summary>
    Protected WithEvents lblRateListName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pnlAddHead control.
    '''</summary>
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ddlBillType control.
    '''</summary>
    Protected WithEvents ddlBillType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlBillTypeDrCr control.
    '''</summary>
    Protected WithEvents ddlBillTypeDrCr As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtBillDate control.
    '''</summary>
    Protected WithEvents txtBillDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator5 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator5 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator6 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator6 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''txtDueDate control.
    '''</summary>
    Protected WithEvents txtDueDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rev1DueDate control.
    '''</summary>
    Protected WithEvents rev1DueDate As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''rev2DueDate control.
    '''</summary>
    Protected WithEvents rev2DueDate As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''cvDueDate control.
    '''</summary>
    Protected WithEvents cvDueDate As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''txtContBillNo control.
    '''</summary>
    Protected WithEvents txtContBillNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtrefno control.
    '''</summary>
    Protected WithEvents txtrefno As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtContBillDate control.
    '''</summary>
    Protected WithEvents txtContBillDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator7 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator7 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator8 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator8 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''txtSiteInvertDate control.
    '''</summary>
    Protected WithEvents txtSiteInvertDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator9 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator9 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator10 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator10 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''txtOfficeInvertDate control.
    '''</summary>
    Protected WithEvents txtOfficeInvertDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator11 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator11 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator12 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator12 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''txtRemarkDone control.
    '''</summary>
    Protected WithEvents txtRemarkDone As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''GridViewPager control.
    '''</summary>
    Protected WithEvents GridViewPager As Global.Pager

    '''<summary>
    '''gvWorkOrder control.
    '''</summary>
    Protected WithEvents gvWorkOrder As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''gvdetail control.
    '''</summary>
    Protected WithEvents gvdetail As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''divGrid control.
    '''</summary>
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''grdConf control.
    '''</summary>
    Protected WithEvents grdConf As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''btnAddNew control.
    '''</summary>
    Protected WithEvents btnAddNew As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''iBtnSave control.
    '''</summary>
    Protected WithEvents iBtnSave As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnSave control.
    '''</summary>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnAttachment control.
    '''</summary>
    Protected WithEvents btnAttachment As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''hdWOtype control.
    '''</summary>
    Protected WithEvents hdWOtype As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''SERVICEPROVIDER_PERCENT control.
    '''</summary>
    Protected WithEvents SERVICEPROVIDER_PERCENT As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''SERVICERECEIVER_PERCENT control.
    '''</summary>
    Protected WithEvents SERVICERECEIVER_PERCENT As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''SERVICETAX_SCHEME_ID control.
    '''</summary>
    Protected WithEvents SERVICETAX_SCHEME_ID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''TDSPER control.
    '''</summary>
    Protected WithEvents TDSPER As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''TDSAC control.
    '''</summary>
    Protected WithEvents TDSAC As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''WCTACNO control.
    '''</summary>
    Protected WithEvents WCTACNO As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''WCTPER control.
    '''</summary>
    Protected WithEvents WCTPER As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''WCTONPER control.
    '''</summary>
    Protected WithEvents WCTONPER As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdTAXAFTERDRCR control.
    '''</summary>
    Protected WithEvents hdTAXAFTERDRCR As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdLibNo control.
    '''</summary>
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdProjNo control.
    '''</summary>
    Protected WithEvents hdProjNo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdContractor control.
    '''</summary>
    Protected WithEvents hdContractor As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdWONo control.
    '''</summary>
    Protected WithEvents hdWONo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdExeBy control.
    '''</summary>
    Protected WithEvents hdExeBy As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdState control.
    '''</summary>
    Protected WithEvents hdState As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdbilltype control.
    '''</summary>
    Protected WithEvents hdbilltype As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdtypebillDrCr control.
    '''</summary>
    Protected WithEvents hdtypebillDrCr As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdrecoverybal control.
    '''</summary>
    Protected WithEvents hdrecoverybal As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdProject control.
    '''</summary>
    Protected WithEvents hdProject As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdAdvBalval control.
    '''</summary>
    Protected WithEvents hdAdvBalval As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdTotalAmount control.
    '''</summary>
    Protected WithEvents hdTotalAmount As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdlDeductTDS control.
    '''</summary>
    Protected WithEvents hdlDeductTDS As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfPFESIIsActive control.
    '''</summary>
    Protected WithEvents hdfPFESIIsActive As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfPFEmpEmpr control.
    '''</summary>
    Protected WithEvents hdfPFEmpEmpr As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfESIEmpEmpr control.
    '''</summary>
    Protected WithEvents hdfESIEmpEmpr As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfLABOURCESSamt control.
    '''</summary>
    Protected WithEvents hdfLABOURCESSamt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfLABOURCESSONPERVal control.
    '''</summary>
    Protected WithEvents hdfLABOURCESSONPERVal As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfLABOURCESSPERVal control.
    '''</summary>
    Protected WithEvents hdfLABOURCESSPERVal As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfINSURANCEamt control.
    '''</summary>
    Protected WithEvents hdfINSURANCEamt As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfINSURANCEPERVal control.
    '''</summary>
    Protected WithEvents hdfINSURANCEPERVal As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdftotalamtPFEMP control.
    '''</summary>
    Protected WithEvents hdftotalamtPFEMP As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdftotalamtPFEMPR control.
    '''</summary>
    Protected WithEvents hdftotalamtPFEMPR As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdftotalamtesiEMP control.
    '''</summary>
    Protected WithEvents hdftotalamtesiEMP As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdftotalamtesiEMPR control.
    '''</summary>
    Protected WithEvents hdftotalamtesiEMPR As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdRaBillId control.
    '''</summary>
    Protected WithEvents hdRaBillId As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdDocTypeID control.
    '''</summary>
    Protected WithEvents hdDocTypeID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdGUID control.
    '''</summary>
    Protected WithEvents hdGUID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdWOTypeId control.
    '''</summary>
    Protected WithEvents hdWOTypeId As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''pnlAdd control.
    '''</summary>
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ModalPopupBill control.
    '''</summary>
    Protected WithEvents ModalPopupBill As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''imgbtnClose control.
    '''</summary>
    Protected WithEvents imgbtnClose As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''btnYes control.
    '''</summary>
    Protected WithEvents btnYes As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnNo control.
    '''</summary>
    Protected WithEvents btnNo As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlRABill control.
    '''</summary>
    Protected WithEvents pnlRABill As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''mdlPop control.
    '''</summary>
    Protected WithEvents mdlPop As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''lnkfake control.
    '''</summary>
    Protected WithEvents lnkfake As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''AppImageGallery1 control.
    '''</summary>
    Protected WithEvents AppImageGallery1 As Global.UserControls_AppImageGallery

    '''<summary>
    '''pnlPop control.
    '''</summary>
    Protected WithEvents pnlPop As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''FileAttachment1 control.
    '''</summary>
    Protected WithEvents FileAttachment1 As Global.UserControls_FileAttachment

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
