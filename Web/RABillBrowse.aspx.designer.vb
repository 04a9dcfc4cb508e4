Partial Public Class RABillBrowse

    '''<summary>
    '''PageUpdateProgress control.
    '''</summary>
    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''CollapsiblePanelExtenderFilter control.
    '''</summary>
    Protected WithEvents CollapsiblePanelExtenderFilter As Global.AjaxControlToolkit.CollapsiblePanelExtender

    '''<summary>
    '''imgArrows2 control.
    '''</summary>
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''pnlAddHead control.
    '''</summary>
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''ddlProject control.
    '''</summary>
    Protected WithEvents ddlProject As Global.System.Web.UI.WebControls.DropDownList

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
    '''ddlContract control.
    '''</summary>
    Protected WithEvents ddlContract As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlLabour control.
    '''</summary>
    Protected WithEvents ddlLabour As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlWONo control.
    '''</summary>
    Protected WithEvents ddlWONo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlWORevNo control.
    '''</summary>
    Protected WithEvents ddlWORevNo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlRABillNo control.
    '''</summary>
    Protected WithEvents ddlRABillNo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlExeBy control.
    '''</summary>
    Protected WithEvents ddlExeBy As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtFromDate control.
    '''</summary>
    Protected WithEvents txtFromDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator1 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator4 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator4 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegExDateCompare control.
    '''</summary>
    Protected WithEvents RegExDateCompare As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''txtToDate control.
    '''</summary>
    Protected WithEvents txtToDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RegularExpressionValidator2 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator2 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''RegularExpressionValidator3 control.
    '''</summary>
    Protected WithEvents RegularExpressionValidator3 As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''rdbtnApprovedlst control.
    '''</summary>
    Protected WithEvents rdbtnApprovedlst As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtUserName control.
    '''</summary>
    Protected WithEvents txtUserName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''imgbtnRefresh control.
    '''</summary>
    Protected WithEvents imgbtnRefresh As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''imgbtnReset control.
    '''</summary>
    Protected WithEvents imgbtnReset As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlAdd control.
    '''</summary>
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''CollapsiblePanelExtenderResult control.
    '''</summary>
    Protected WithEvents CollapsiblePanelExtenderResult As Global.AjaxControlToolkit.CollapsiblePanelExtender

    '''<summary>
    '''imgArrows1 control.
    '''</summary>
    Protected WithEvents imgArrows1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''pnlSearchHead control.
    '''</summary>
    Protected WithEvents pnlSearchHead As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''btnPrintIcon control.
    '''</summary>
    Protected WithEvents btnPrintIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnPrint control.
    '''</summary>
    Protected WithEvents btnPrint As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''I1 control.
    '''</summary>
    Protected WithEvents I1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnExport control.
    '''</summary>
    Protected WithEvents btnExport As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''iBtnExcel control.
    '''</summary>
    Protected WithEvents iBtnExcel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnExcel control.
    '''</summary>
    Protected WithEvents btnExcel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnPrintMatIcon control.
    '''</summary>
    Protected WithEvents btnPrintMatIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnPrintMat control.
    '''</summary>
    Protected WithEvents btnPrintMat As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridViewPager control.
    '''</summary>
    Protected WithEvents GridViewPager As Global.Pager

    '''<summary>
    '''gvRABillHeaderBrowse control.
    '''</summary>
    Protected WithEvents gvRABillHeaderBrowse As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''tbpnlRABillHeader control.
    '''</summary>
    Protected WithEvents tbpnlRABillHeader As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''gvRABillDetailBrowse control.
    '''</summary>
    Protected WithEvents gvRABillDetailBrowse As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''tbpnlRABillDetails control.
    '''</summary>
    Protected WithEvents tbpnlRABillDetails As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''TabContainer1 control.
    '''</summary>
    Protected WithEvents TabContainer1 As Global.AjaxControlToolkit.TabContainer

    '''<summary>
    '''lblRetentionSum control.
    '''</summary>
    Protected WithEvents lblRetentionSum As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblAmount control.
    '''</summary>
    Protected WithEvents lblAmount As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''detailView control.
    '''</summary>
    Protected WithEvents detailView As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''pnlSearch control.
    '''</summary>
    Protected WithEvents pnlSearch As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblRABillSummaryHeading control.
    '''</summary>
    Protected WithEvents lblRABillSummaryHeading As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''gvRABillSummary control.
    '''</summary>
    Protected WithEvents gvRABillSummary As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''hdLibNo control.
    '''</summary>
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdProjNo control.
    '''</summary>
    Protected WithEvents hdProjNo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdProject control.
    '''</summary>
    Protected WithEvents hdProject As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdContractor control.
    '''</summary>
    Protected WithEvents hdContractor As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdLabourList control.
    '''</summary>
    Protected WithEvents hdLabourList As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdWONo control.
    '''</summary>
    Protected WithEvents hdWONo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdWORevision control.
    '''</summary>
    Protected WithEvents hdWORevision As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdRabillNo control.
    '''</summary>
    Protected WithEvents hdRabillNo As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdExeBy control.
    '''</summary>
    Protected WithEvents hdExeBy As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdStatus control.
    '''</summary>
    Protected WithEvents hdStatus As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdWBSTreeid control.
    '''</summary>
    Protected WithEvents hdWBSTreeid As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdViewRANO control.
    '''</summary>
    Protected WithEvents hdViewRANO As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdViewContractor control.
    '''</summary>
    Protected WithEvents hdViewContractor As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdViewWONO control.
    '''</summary>
    Protected WithEvents hdViewWONO As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdGUID control.
    '''</summary>
    Protected WithEvents hdGUID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdDocTypeID control.
    '''</summary>
    Protected WithEvents hdDocTypeID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfPCUSERId control.
    '''</summary>
    Protected WithEvents hdfPCUSERId As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdUserName control.
    '''</summary>
    Protected WithEvents hdUserName As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdProjName control.
    '''</summary>
    Protected WithEvents hdProjName As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''UpPaymentSchedule control.
    '''</summary>
    Protected WithEvents UpPaymentSchedule As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''HiddenHL control.
    '''</summary>
    Protected WithEvents HiddenHL As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''ModalPopupImportWC control.
    '''</summary>
    Protected WithEvents ModalPopupImportWC As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''imgbtnClose control.
    '''</summary>
    Protected WithEvents imgbtnClose As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''FileUploadWC control.
    '''</summary>
    Protected WithEvents FileUploadWC As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''Label7 control.
    '''</summary>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlExcelSheet control.
    '''</summary>
    Protected WithEvents ddlExcelSheet As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cbCummulative control.
    '''</summary>
    Protected WithEvents cbCummulative As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtStartRow control.
    '''</summary>
    Protected WithEvents txtStartRow As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtEndRow control.
    '''</summary>
    Protected WithEvents txtEndRow As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblErrorMsg control.
    '''</summary>
    Protected WithEvents lblErrorMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblImportErrorMessage control.
    '''</summary>
    Protected WithEvents lblImportErrorMessage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GvImport control.
    '''</summary>
    Protected WithEvents GvImport As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''ExcelImport control.
    '''</summary>
    Protected WithEvents ExcelImport As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''imgbtnSave control.
    '''</summary>
    Protected WithEvents imgbtnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pnlImportWC control.
    '''</summary>
    Protected WithEvents pnlImportWC As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''SearchModalPop1 control.
    '''</summary>
    Protected WithEvents SearchModalPop1 As Global.UserControls_SearchModalPopup

    '''<summary>
    '''FileAttachment1 control.
    '''</summary>
    Protected WithEvents FileAttachment1 As Global.UserControls_FileAttachment
End Class
