' Declares the server controls of a contractor page as WithEvents fields, so that methods can
' attach to their events with Handles clauses, and keeps a contractor data-access object and two
' DataTables next to them. The page derives from PageBase and implements IRequiresSessionState,
' which tells ASP.NET to give each request read-write session access. ASP.NET builds a new page
' object for every request, so these fields start fresh each time. Only view state, hidden fields
' or session carry values from one postback to the next.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports DataAccessLayer
Imports System.Data.Common
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web.SessionState

Partial Public Class Contractor
    Inherits PageBase
    Implements IRequiresSessionState

    ''' <summary>
    ''' Each control field uses WithEvents so that a method can bind to its events through a Handles
    ''' clause. The Global. prefix resolves each type from the root namespace, so a type with the
    ''' same name in the page's own namespace cannot shadow it.
    ''' </summary>
    Protected WithEvents UpdateProgress2 As Global.System.Web.UI.UpdateProgress
    Protected WithEvents txtContractorName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtContractorPANNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents imgSearchContractor As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnregSupplier As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnAddGroup As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgbtnNew As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' AjaxControlToolkit extenders add client-side behavior to other controls. These fields only
    ''' give server code access to the extenders' properties.
    ''' </summary>
    Protected WithEvents wtProject As Global.AjaxControlToolkit.TextBoxWatermarkExtender
    Protected WithEvents wtContractorPANNo As Global.AjaxControlToolkit.TextBoxWatermarkExtender
    Protected WithEvents GridViewPager As Global.Pager
    Protected WithEvents gvContractorList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divContractorList As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnBackContractor As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlContrHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents ddlGroupName As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtContractorNm As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents GSTRegistration1 As Global.UserControls_GSTRegistration
    Protected WithEvents CollapsiblePanelExtender7 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows51 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlContractAccount As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblAccountError As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAcountName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlFixedGroup As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkHeader As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents btnSaveAcc As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ImgBtnRefreshVoucher As Global.System.Web.UI.WebControls.Button
    Protected WithEvents gvAccountLink As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden fields travel inside the posted form, so their values survive the round trip to the
    ''' browser and back, while plain class fields are reset on every request.
    ''' </summary>
    Protected WithEvents hdAccountId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents pnlCont As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender81 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows511 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents PnlDocUpl As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents DocUpload1 As Global.DocumentUpload
    Protected WithEvents pnlExpandDoc As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents divAddContractor As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnBack As Global.System.Web.UI.WebControls.Button
    Protected WithEvents gvContractorGroupDetails As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divContractorGroup As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnbk As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ddlCont As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' HtmlSelect is a plain HTML select element that runs at the server. Its selected values come
    ''' from the posted form, not from a WebControls list control.
    ''' </summary>
    Protected WithEvents chkSupplierids As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents btnSaveRegCont As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Hidden1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divRegSupplier As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' These hidden fields hold their values across postbacks in the same way as the one above.
    ''' </summary>
    Protected WithEvents hdConnNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractorNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdGridBindType As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdisConfirm As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContrGrpno As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdDocTypeID As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hDDocType As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdTemplateID As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractorStatus As Global.System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' An UpdatePanel limits a postback to partial-page rendering of the controls it contains.
    ''' </summary>
    Protected WithEvents UpPaymentSchedule As Global.System.Web.UI.UpdatePanel

    ''' <summary>
    ''' The field initializer creates this object once per page instance. Because each request gets
    ''' a new page object, no two requests share the same data-access instance.
    ''' </summary>
    Dim objContractorDL As New DataAccessLayer.ContractorDL
    ''' <summary>
    ''' This table starts with no columns and no rows, so any code that reads it gets an empty table
    ''' instead of Nothing.
    ''' </summary>
    Dim emptyTable As New DataTable

    ''' <summary>
    ''' This table is also created empty when the page is constructed, so columns and rows can be
    ''' added to it without first checking for Nothing.
    ''' </summary>
    Dim dtErrorList As New DataTable

    ''' <summary>
    ''' The constructor body is empty. VB still calls the parameterless PageBase constructor first
    ''' and then runs the field initializers above before this body.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
