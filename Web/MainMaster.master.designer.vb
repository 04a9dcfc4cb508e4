Partial Public Class MainMaster

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''aBuildVersion control.
    '''</summary>
    Protected WithEvents aBuildVersion As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''imglogo control.
    '''</summary>
    Protected WithEvents imglogo As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''secTopLink control.
    '''</summary>
    Protected WithEvents secTopLink As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ModulePanel control.
    '''</summary>
    Protected WithEvents ModulePanel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Notify1 control.
    '''</summary>
    Protected WithEvents Notify1 As Global.UserControls_Notify

    '''<summary>
    '''lblUser control.
    '''</summary>
    Protected WithEvents lblUser As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lnkOrgCode control.
    '''</summary>
    Protected WithEvents lnkOrgCode As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''lnkClearCache control.
    '''</summary>
    Protected WithEvents lnkClearCache As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''lnkChangePwd control.
    '''</summary>
    Protected WithEvents lnkChangePwd As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LoginStatus1 control.
    '''</summary>
    Protected WithEvents LoginStatus1 As Global.System.Web.UI.WebControls.LoginStatus

    '''<summary>
    '''hdfMenuCount control.
    '''</summary>
    Protected WithEvents hdfMenuCount As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''lblMainMasterMessage control.
    '''</summary>
    Protected WithEvents lblMainMasterMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''contentMain control.
    '''</summary>
    Protected WithEvents contentMain As Global.System.Web.UI.WebControls.ContentPlaceHolder

    '''<summary>
    '''hdAllowWait control.
    '''</summary>
    Protected WithEvents hdAllowWait As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdIsSearchPopUpActive control.
    '''</summary>
    Protected WithEvents hdIsSearchPopUpActive As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfrecordcount control.
    '''</summary>
    Protected WithEvents hdfrecordcount As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfpageIndex control.
    '''</summary>
    Protected WithEvents hdfpageIndex As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfGUID control.
    '''</summary>
    Protected WithEvents hdfGUID As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdIP control.
    '''</summary>
    Protected WithEvents hdIP As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdBrowser control.
    '''</summary>
    Protected WithEvents hdBrowser As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdOS control.
    '''</summary>
    Protected WithEvents hdOS As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdMachineName control.
    '''</summary>
    Protected WithEvents hdMachineName As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfdev control.
    '''</summary>
    Protected WithEvents hdfdev As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''hdfUserId control.
    '''</summary>
    Protected WithEvents hdfUserId As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''divwaitInProgress control.
    '''</summary>
    Protected WithEvents divwaitInProgress As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
