' Code-behind for a page that maintains labour rate lists: a tree of rate-list headers under a
' library, a paged grid of rate detail rows filtered by rate list, contractor, labour and
' category, and a form for entering one new rate. Picking a node in the tree popup sets hdLRMId,
' which BindGrid, printing and Excel export read; the filter dropdowns write their ids into hidden
' fields that the same methods read on later postbacks. Tax amounts come from
' RateMasterDL.GetTaxCalculations, both through page methods called from script and through
' server-side change handlers that refill eight tax fields and a net rate. Copying goes through
' btnCopy_Click, which builds an editable grid and keeps the source rows in the application cache,
' and btnSave_Click, which inserts the edited rows and can then mark the originals with status 1.
' Invalidation (status 1) and approval (status 3) go through RateMasterDL.LRMDetailStatusUpdate,
' after which the grid is rebound.
Imports System.Data
Imports DataAccessLayer
Imports BusinessLogicLayer
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft.Json
Imports System.Web.HttpRequest

''' <summary>
''' Page class built on PageBase; a fresh instance serves each request, so its handlers share state
''' only through control values and hidden fields carried in view state and post data, plus one
''' application-cache entry.
''' </summary>
Public Class LabourRateMaster
    Inherits PageBase

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses further down attach to these controls' events.
    ''' </summary>
    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents ddlFilterLibNo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblRateList As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnRateList As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ModalRatelistPopup As Global.AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents HiddenModalSearchPopupLink As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents LinkButton1 As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents tvLabourRate As Global.System.Web.UI.WebControls.TreeView
    Protected WithEvents btnOk As Global.System.Web.UI.WebControls.Button
    Protected WithEvents txtNameNew As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SaveRateList As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnAdd As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents UpdatePanel111 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents ddlFilterLabourCat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlFilterLabour As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlFilterContractor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkShowAll As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents imgBtnLoadData As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnReset As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pnlFilter As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender2 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrow1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents pnlSearchHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents btnCopyicon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnCopy As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnInvalidateicon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnInvalidate As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnApproveicon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnApprove As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnSaveicon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnPrinticon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents imgBtnPrint As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnExporticon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents imgBtnExcel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewPager As Global.Pager
    Protected WithEvents gvLabourRateList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gvRateCopy As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlSearch As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents imgbtnViewModal As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents SearchModalPop1 As Global.UserControls_SearchModalPopup
    ''' <summary>
    ''' Hidden fields carry ids between postbacks: the hdFilter* values drive BindGrid, printing and
    ''' export, the hdNew* values feed imgBtnSave_Click, and hdLRMId holds the rate list picked in
    ''' the tree, 0 when none. Those not assigned in this class keep whatever value the browser
    ''' posts back.
    ''' </summary>
    Protected WithEvents hdFilterLibId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLRMId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdFilterContractorId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdFilterLabourCatId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdFilterLabourListId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdNewContractorId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdNewLabourCatId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdNewLabourListId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdNewComUnit As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdNewTaxScheme As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdInvalid As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourName As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractorName As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpPaymentSchedule As Global.System.Web.UI.UpdatePanel
    Protected WithEvents CollapsiblePanelExtender3 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents ddlNewLabourCat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlNewLabour As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtEstUnit As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtConvFact As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlCommUnit As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlNewContractor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtCreditDays As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtUser As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEntryDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtMaterialRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlTaxScheme As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblhead1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtET As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtStax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtV125 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead4 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtV4 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead5 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtOct3 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead6 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtSRTX As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead7 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtWCT As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblhead8 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtT8 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtTottax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNetRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRemark As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents imgBtnSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnReset As Global.System.Web.UI.WebControls.Button
    Protected WithEvents divAddEditRate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel

#Region " Page Level Variables "
    ''' <summary>
    ''' Business-layer object used by the category handlers to load contractor lists and by
    ''' imgBtnExcel_Click to fetch export pages; a new one is created with each page instance.
    ''' </summary>
    Dim oblSearchBl As New SearchBL
    ''' <summary>
    ''' Script collected during the request and emitted in Page_PreRender; because the page object
    ''' is rebuilt on every request, it starts empty each time.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
#End Region

    ''' <summary>
    ''' Typed views of the current request's profile and application object, cast from the untyped
    ''' Context members.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

#Region "Event Handling"

    ''' <summary>
    ''' Runs the base page's load first, then fills defaults only on the first GET; on later
    ''' postbacks view state restores what the user typed, so these lines must not run again.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                txtUser.Text = Session("username")
                ' Now.Date drops the time of day before the value is turned into text for the box
                ' in the server's current culture.
                txtEntryDate.Text = Now.Date
                btnApproveicon.Visible = False
                btnRateList.Enabled = True
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub


#End Region

#Region "Custom Functions/Methods"

    ''' <summary>
    ''' Appends the SetChosen() call and registers the collected script under the key "ajax" on
    ''' every request, partial postbacks included, so the client function is called again after each
    ''' UpdatePanel refresh replaces the markup.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript += "SetChosen();"

        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' Central logger used by the catch blocks here: prefixes the current user, appends the
    ''' caller's text and hands the result to ErrorHandlingService with the page name in front.
    ''' Callers already start their text with User=, so a typical message reads "Labour Rate
    ''' MasterUser=u1; Additional Info=User=u1; Comp=c1".
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim StrInfo As New StringBuilder
            StrInfo.Append("User=" & Session("username"))
            ' An empty extra text adds nothing, so the message is just the page name and user
            ' part.
            If strAdditionalInfo.Length > 0 Then
                StrInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If
            ErrorHandlingService(ex, "Labour Rate Master" & StrInfo.ToString)
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">" & _
                    "Error in Application</h1> <br />" & ex1.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Page method called from script with a library id; returns that library's units. The result
    ''' is a hand-built JSON string, {"Result":"Success","Data":[...]}, where Data is the DataTable
    ''' serialized by Json.NET as an array of row objects. Because the method returns a String under
    ''' a JSON script method, the script service encodes it once more, so the client parses the
    ''' returned text a second time.
    ''' </summary>
    <WebMethod()> _
     <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)> _
    Public Shared Function GetUnitFromLibID(ByVal Libid As Integer) As String
        Try
            Dim objLabourRateMaster As New DataAccessLayer.RateMasterDL
            Dim dtblLabourCategoryList As New DataTable
            dtblLabourCategoryList = objLabourRateMaster.GetUnitLibrary(Libid)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtblLabourCategoryList) + "}"
        Catch exp As Exception
            ' The message goes through SerializeObject so quotes and backslashes in it are
            ' escaped, giving for example {"Result":"Error","ErrorDesc":"Timeout expired"}.
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(exp.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Same envelope as GetUnitFromLibID, returning the unit details stored for one labour id.
    ''' </summary>
    <WebMethod()> _
     <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)> _
    Public Shared Function GetUnitDetailsLabourwise(ByVal LabourId As Integer) As String
        Try
            Dim objLabourRateMaster As New DataAccessLayer.RateMasterDL
            Dim dtblLabourCategoryList As New DataTable
            dtblLabourCategoryList = objLabourRateMaster.GetUnitDetailsLabourwise(Val(LabourId))
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtblLabourCategoryList) + "}"
        Catch exp As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(exp.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the amounts from GetTaxCalculations for a scheme and an amount as a JSON number
    ''' array inside the Success envelope.
    ''' </summary>
    <WebMethod()> _
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)> _
    Public Shared Function GetTaxDetails(ByVal TaxId As Integer, ByVal rate As String) As String
        Try
            Dim oblrateMasterDL As New RateMasterDL
            Dim Output() As Double = oblrateMasterDL.GetTaxCalculations(Convert.ToInt32(TaxId), Convert.ToDouble(rate))
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(Output) + "}"
        Catch exp As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(exp.Message) + "}"
        End Try
    End Function
    ''' <summary>
    ''' Returns the scheme's rows from GetTaxSchemeIdWise; the server handlers take the TaxHeadName1
    ''' to TaxHeadName8 columns of the first row as head labels.
    ''' </summary>
    <WebMethod()> _
     <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)> _
    Public Shared Function GetTaxHeadDetails(ByVal TaxId As Integer) As String
        Try
            Dim oblrateMasterDL As New RateMasterDL
            Dim output As DataTable = oblrateMasterDL.GetTaxSchemeIdWise(Convert.ToInt32(TaxId))
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(output) + "}"
        Catch exp As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(exp.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Shows a swal popup by registering a startup script; the title is the ModuleName app setting
    ''' and MessageType is passed through as the popup type, "error" or "success" in the calls here.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim modulename As String = ConfigurationManager.AppSettings("ModuleName")
        ' The text is placed inside a single-quoted script literal, so backslashes are doubled,
        ' line breaks dropped and single quotes removed: "Rate can't be 0" becomes "Rate cant be
        ' 0". Only Message is cleaned; the module name is inserted as read.
        Message = Message.Replace("\", "\\").Replace(vbNewLine, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' The doubled braces are String.Format escapes, producing the literal { and } around the
        ' popup options object.
        Dim script As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", modulename, Message, MessageType)
        Dim sScript As New StringBuilder
        sScript.Append("<script language='javascript'>" & script & "</script>")
        ' Registered under the fixed key "showMessage" and this page's type; ScriptManager emits
        ' one script per type and key in a response, so a second ShowMessage in the same request
        ' adds no second popup.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "showMessage", sScript.ToString, False)
    End Sub

    ''' <summary>
    ''' Rebuilds gvLabourRateList for the current filters and pager position. It resets the action
    ''' buttons to the browse state, queries one page of rows through GetLabourRateListIdWise, and
    ''' turns on the invalidate buttons, pager and grid panels only when that page has rows. Every
    ''' filter comes from hidden fields and chkShowAll, so callers set those before calling. Errors
    ''' are logged and leave the grid cleared.
    ''' </summary>
    Private Sub BindGrid()
        Try
            ' The grid is emptied first so a failed or empty query does not leave the previous
            ' rows on screen.
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            btnSave.Visible = False
            btnSaveicon.Visible = False
            ' The pager's current page is shifted by the pager's own page-number offset to give
            ' the index the query expects; with an offset of 1, page 3 is requested as index 2.
            Dim PageIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            btnInvalidate.Visible = False
            btnInvalidateicon.Visible = False
            imgBtnPrint.Visible = True
            imgBtnPrinticon.Visible = True
            imgBtnExcel.Visible = True
            imgBtnExporticon.Visible = True
            gvLabourRateList.Visible = True
            gvRateCopy.Visible = False
            ' Positional arguments for the query: rate list id, two values chosen by chkShowAll,
            ' then contractor, labour and labour category ids. Checked sends 1 and 0, unchecked
            ' sends 0 and 2; the second of the pair matches the Detail_Status that printing and
            ' Excel export use for the same checkbox state.
            Dim arl As New ArrayList()
            Dim oblrateMasterDL As New RateMasterDL
            arl.Add(hdLRMId.Value)
            If chkShowAll.Checked = True Then
                arl.Add(1)
                arl.Add(0)
            Else
                arl.Add(0)
                arl.Add(2)
            End If
            arl.Add(hdFilterContractorId.Value)
            arl.Add(hdFilterLabourListId.Value)
            arl.Add(hdFilterLabourCatId.Value)

            Dim oblDs As New DataSet
            ' Table 0 of the result holds the page's rows and table 1 a single total-count cell;
            ' the page size comes from the pager.
            oblDs = oblrateMasterDL.GetLabourRateListIdWise(arl, PageIndex, GridViewPager.PagerDataContainerSize)
            GridViewPager.Visible = False
            Dim ItemCount_Detail As Integer = 0
            ' A result without a second table throws on the index and is logged by the catch; an
            ' empty count table leaves the total at 0.
            If Not oblDs.Tables(1) Is Nothing Then
                If oblDs.Tables(1).Rows.Count > 0 Then
                    ItemCount_Detail = oblDs.Tables(1).Rows(0).Item(0) 'Getting Total Count
                End If
            End If
            If oblDs.Tables(0).Rows.Count > 0 Then
                GridViewPager.PagerRecordCount = ItemCount_Detail
                divGrid.Visible = True
                pnlSearch.Visible = True
                btnInvalidate.Visible = True
                btnInvalidateicon.Visible = True

                gvLabourRateList.DataSource = oblDs
                gvLabourRateList.DataBind()

                ' Marks the header row as a thead section; HeaderRow exists only after a bind with
                ' data, which is why this sits inside the row-count check.
                gvLabourRateList.HeaderRow.TableSection = TableRowSection.TableHeader

                ' Page count is the total divided by page size, rounded up: 45 rows at 20 per page
                ' gives 2.25, so 3 pages. Decimal.Divide keeps the fraction that integer division
                ' would drop.
                Dim PageCount_D As Double = Convert.ToDouble(Decimal.Divide(ItemCount_Detail, GridViewPager.PagerDataContainerSize))
                Dim PageCount_D1 As Integer = Math.Ceiling(PageCount_D)
                GridViewPager.PagerMaxPageIndex = Math.Ceiling(PageCount_D)
                GridViewPager.Visible = True
            Else
                gvLabourRateList.DataSource = Nothing
                gvLabourRateList.DataBind()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new rate-list header under Parent_ID for the library in hdFilterLibId, named from
    ''' the trimmed text of txtNameNew.
    ''' </summary>
    Private Sub SaveRecord(ByVal Parent_ID As Integer)

        Try
            Dim oblDTlabourcatheader As New DataTable()
            Dim oblrateMasterDL As New RateMasterDL
            Dim arlLRMHeader As New ArrayList
            Dim Newid As Integer = 0
            ' Reads the current largest header id so the new header's id can be computed here
            ' before the insert.
            oblDTlabourcatheader = oblrateMasterDL.GetMaxLRMHeaderNo()

            If oblDTlabourcatheader.Rows.Count > 0 Then
                ' Next id is the largest LRM_Id plus one: a maximum of 41 gives 42, and an empty
                ' table starts at 1. A row whose LRM_Id is null yields empty text, which CDbl
                ' rejects, and the catch logs it without inserting.
                Newid = CDbl(oblDTlabourcatheader.Rows(0)("LRM_Id").ToString()) + 1
            Else
                Newid = 1
            End If
            ' Header values in the order LRMHeaderInsertUpdate reads them: id, trimmed name,
            ' today's date, the constant 2, library id and parent id; the user name goes as a
            ' separate argument.
            arlLRMHeader.Add(Newid)
            arlLRMHeader.Add(txtNameNew.Text.Trim)
            arlLRMHeader.Add(Now.Date)
            arlLRMHeader.Add(2)
            arlLRMHeader.Add(hdFilterLibId.Value)
            arlLRMHeader.Add(Parent_ID)
            oblrateMasterDL.LRMHeaderInsertUpdate(arlLRMHeader, Session("username"))

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Puts the page back to its starting layout: clears the filter and entry fields, zeroes the
    ''' contractor, labour and rate-list hidden ids, rebinds the grid, resets the panels and
    ''' rebuilds the tree. The hidden ids are cleared before BindGrid so the query runs with zeros
    ''' rather than the old selection. Setting SelectedValue to 0 throws when a list has no item
    ''' with value 0, and the catch then stops the reset at that point.
    ''' </summary>
    Private Sub ResetData()
        Try
            ddlFilterContractor.SelectedValue = 0
            ddlNewContractor.SelectedValue = 0
            ddlFilterLabour.SelectedValue = 0
            ddlNewLabour.SelectedValue = 0

            txtConvFact.Text = ""
            txtCreditDays.Text = ""
            txtEntryDate.Text = ""
            txtUser.Text = ""
            txtEstUnit.Text = ""
            txtNetRate.Text = ""
            txtRemark.Text = ""
            txtMaterialRate.Text = ""
            txtRate.Text = ""

            ddlCommUnit.Items.Clear()
            hdFilterContractorId.Value = 0
            hdFilterLabourListId.Value = 0
            hdLRMId.Value = 0
            BindGrid()
            ' Collapsed sets the server state and ClientState carries it to the browser extender;
            ' both are set so the entry and grid panels close and the filter panel opens after the
            ' postback.
            CollapsiblePanelExtender3.Collapsed = True
            CollapsiblePanelExtender3.ClientState = True
            CollapsiblePanelExtender2.Collapsed = True
            CollapsiblePanelExtender2.ClientState = True
            CollapsiblePanelExtender1.Collapsed = False
            CollapsiblePanelExtender1.ClientState = False
            lblRateListName.Text = ""
            lblRateListName1.Text = ""
            lblRateList.Text = ""
            ddlFilterLabourCat.Items.Clear()
            ddlNewLabourCat.Items.Clear()
            LoadTreeView()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#End Region

#Region "Grid View Control "


    ''' <summary>
    ''' Starts a fresh search: resets page size and page to their initial values, rebinds, rebuilds
    ''' the pager links, then shows the copy button, opens the grid and entry panels and closes the
    ''' filter panel. Pager state is reset before BindGrid because BindGrid reads the current page
    ''' and size from it.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnLoadData.Click
        Try

            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            ' Runs after BindGrid because BindGrid sets the record count and maximum page index
            ' that the pager links are built from.
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            btnCopy.Visible = True
            btnCopyicon.Visible = True

            CollapsiblePanelExtender3.Collapsed = False
            CollapsiblePanelExtender3.ClientState = False
            CollapsiblePanelExtender2.Collapsed = False
            CollapsiblePanelExtender2.ClientState = False
            CollapsiblePanelExtender1.Collapsed = True
            CollapsiblePanelExtender1.ClientState = True
            ' Re-enables the entry form's save button, which imgBtnSave_Click disables after a
            ' save.
            imgBtnSave.Enabled = True
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the node picked in the rate-list popup. Node values have the form
    ''' "id/Isgroup/Isratelist", e.g. "17/0/0"; when the third part is 0 the node becomes the
    ''' current rate list, so hdLRMId becomes 17 and the labels show its name. Any other node, and
    ''' the ALL root ("0/0/1"), clears the selection to 0, which later makes printing and export ask
    ''' for a rate list.
    ''' </summary>
    Protected Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' With no node picked, the modal is reopened because the postback would otherwise
            ' leave it closed.
            If tvLabourRate.SelectedNode Is Nothing Then
                ShowMessage("Please Select Rate List", "error")
                ModalRatelistPopup.Show()
                Exit Sub
            End If

            If tvLabourRate.SelectedNode.Text <> "ALL" Then
                Dim IsRateList() As String = tvLabourRate.SelectedNode.Value.Split("/")
                ' The split text is compared with 0 as a number, so "0" matches and any other
                ' digit does not.
                If IsRateList(2) = 0 Then
                    lblRateList.Text = tvLabourRate.SelectedNode.Text ' New added 
                    hdLRMId.Value = IsRateList(0)
                    lblRateListName.Text = "For " + tvLabourRate.SelectedNode.Text
                    lblRateListName1.Text = "For " + tvLabourRate.SelectedNode.Text
                Else
                    lblRateList.Text = ""
                    hdLRMId.Value = 0
                    lblRateListName.Text = ""
                    lblRateListName1.Text = ""
                End If
            Else
                lblRateListName.Text = ""
                lblRateListName1.Text = ""
                hdLRMId.Value = 0
                lblRateList.Text = ""
                btnAdd.Enabled = True
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Saves the single rate typed in the entry form as a new detail row of the rate list in
    ''' hdLRMId, then reloads the grid through imgBtnLoadData_Click. Labour, contractor, commercial
    ''' unit and tax scheme come from the hdNew* hidden fields rather than from the dropdowns.
    ''' </summary>
    Protected Sub imgBtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnSave.Click
        Try
            Dim dtMaxLRMDetailId As New DataTable()
            Dim objLabourRateMasterDL As New RateMasterDL
            ' The detail id is computed here as the current largest LRMDetail_Id plus one.
            dtMaxLRMDetailId = objLabourRateMasterDL.GetMaxLRMDetailNo()

            Dim NewId As Integer = 0

            If dtMaxLRMDetailId.Rows.Count > 0 Then
                ' A maximum of 305 gives 306; when no row comes back the first id is 1.
                NewId = CDbl(dtMaxLRMDetailId.Rows(0)("LRMDetail_Id").ToString()) + 1
            Else
                NewId = 1
            End If
            ' Net rate is recalculated on the server as labour rate plus material rate plus total
            ' tax; Val reads leading digits and treats empty text as 0, so "100", "" and "18.00"
            ' give 118.
            txtNetRate.Text = Val(txtRate.Text) + Val(txtMaterialRate.Text) + Val(txtTottax.Text)
            Dim arlLRMDetails As New ArrayList
            ' Sixteen positional values in the order LRMDetailInsertUpdate reads them: rate list,
            ' labour, contractor, rate, 0 in the discount slot, credit days, status 2, control
            ' type 0, the new id, 1, user, conversion factor, commercial unit, remark, material
            ' rate and tax scheme. btnSave_Click fills the same slots from the copy grid.
            arlLRMDetails.Add(hdLRMId.Value)
            arlLRMDetails.Add(hdNewLabourListId.Value)
            arlLRMDetails.Add(hdNewContractorId.Value)
            arlLRMDetails.Add(txtRate.Text)
            arlLRMDetails.Add(0)
            arlLRMDetails.Add(Val(txtCreditDays.Text))
            arlLRMDetails.Add(2)
            arlLRMDetails.Add(0)
            arlLRMDetails.Add(NewId)
            arlLRMDetails.Add(1)
            arlLRMDetails.Add(Convert.ToString(Session("username")))
            arlLRMDetails.Add(Val(txtConvFact.Text))
            arlLRMDetails.Add(hdNewComUnit.Value)
            arlLRMDetails.Add(txtRemark.Text)
            arlLRMDetails.Add(Val(txtMaterialRate.Text))
            arlLRMDetails.Add(Val(hdNewTaxScheme.Value))
            objLabourRateMasterDL.LRMDetailInsertUpdate(arlLRMDetails)
            ' The button stays disabled until imgBtnLoadData_Click or btnReset_Click enables it
            ' again.
            imgBtnSave.Enabled = False
            ShowMessage("Record Saved Successfully!!!", "success")
            ' When the page was opened with a LabourCat query string, the user is sent to
            ' RaiseWorkOrder.aspx with the entry form's category (hdNewLabourCatId, as the browser
            ' chose it) and the category text the page was opened with.
            If Request.QueryString("LabourCat") IsNot Nothing Then
                ' Clears anything buffered so far in the response before the redirect is issued.
                Response.Clear()
                ''''Initilationg the Response
                Dim url As String = "RaiseWorkOrder.aspx?LabourCat=" + hdNewLabourCatId.Value.Trim() + "&LabourCatText=" + Request.QueryString("LabourCatText")
                ' Redirect with False does not end the request, so the grid reload below still
                ' runs on the server before the browser follows the redirect.
                Response.Redirect(url, False)
            End If
            '------------------------------------------------------------------

            imgBtnLoadData_Click(sender, e)

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new rate-list header as a child of the node picked in the popup. The parent id is
    ''' the first part of the node value, so picking the ALL root ("0/0/1") adds a top-level list
    ''' with parent 0 and picking "17/0/1" adds it under 17. The tree is rebuilt and the popup
    ''' reopened so the new entry shows at once.
    ''' </summary>
    Protected Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            If (tvLabourRate.SelectedNode Is Nothing) Then
                ShowMessage("Please Select Rate List", "error")
                ModalRatelistPopup.Show()
                Exit Sub
            ElseIf (txtNameNew.Text.Trim = "") Then
                ShowMessage("Please enter Rate List Name", "error")
                ModalRatelistPopup.Show()
                Exit Sub
            End If

            ' The first split part is text and is converted to SaveRecord's Integer parameter on
            ' the call.
            Dim IsRateList() As String = tvLabourRate.SelectedNode.Value.Split("/")
            SaveRecord(IsRateList(0))
            LoadTreeView()
            txtNameNew.Text = ""
            ShowMessage("Record Saved Successfully!!!", "success")
            ModalRatelistPopup.Show()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Sets status 1 on every checked row of the grid, the status gvLabourRateList_RowDataBound
    ''' shows in red with a locked checkbox, then rebinds. Checkboxes of status-1 rows are disabled,
    ''' so those rows cannot be picked again.
    ''' </summary>
    Protected Sub btnInvalidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInvalidate.Click
        Dim row As GridViewRow
        Dim row2 As GridViewRow
        Dim ReturnValue, index As Integer
        Try
            Dim objLabourRateMaster As New RateMasterDL
            Dim chk As Boolean = False

            ' First pass only checks whether at least one box is ticked, so nothing is updated
            ' when none is.
            For Each row2 In gvLabourRateList.Rows
                index = Convert.ToInt32(row2.RowIndex)
                row = gvLabourRateList.Rows(index)
                Dim chkSelect As CheckBox = CType(row2.FindControl("chkselect"), CheckBox)
                If chkSelect.Checked Then
                    chk = True
                End If
            Next

            If chk = False Then
                ShowMessage("Please Select Labour Rate", "error")
                Exit Sub
            End If

            ' Second pass: the detail id comes from the row's lblLRMDetail_Id label, and Val turns
            ' empty text into 0.
            For Each row2 In gvLabourRateList.Rows
                index = Convert.ToInt32(row2.RowIndex)
                row = gvLabourRateList.Rows(index)
                Dim lblLRMDetail_Id As Label = CType(row.FindControl("lblLRMDetail_Id"), Label)
                Dim chkSelect As CheckBox = CType(row2.FindControl("chkselect"), CheckBox)
                If chkSelect.Checked Then
                    ReturnValue = objLabourRateMaster.LRMDetailStatusUpdate(Val(lblLRMDetail_Id.Text), 1, Session("username"))
                End If
            Next
            BindGrid()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("LibraryID=" & hdFilterLibId.Value)
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turns the checked rows of the main grid into an editable copy grid. It hides the browse
    ''' buttons and shows Save, copies each checked row's label values into a table shaped by
    ''' CreateTable, binds that to gvRateCopy in place of gvLabourRateList, and keeps the table in
    ''' the cache for btnSave_Click. With rows shown but none checked, the copy grid is bound to an
    ''' empty table.
    ''' </summary>
    Protected Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
        Try
            btnCopy.Visible = False
            btnInvalidate.Visible = False
            btnSave.Visible = True
            btnSaveicon.Visible = True
            imgBtnPrint.Visible = False
            imgBtnPrinticon.Visible = False
            imgBtnExcel.Visible = False
            imgBtnExporticon.Visible = False
            btnCopyicon.Visible = False
            btnInvalidateicon.Visible = False
            Dim dtlDetail As New DataTable()
            ' The table's column order is the contract for the Rows.Add call below.
            dtlDetail = CreateTable()

            Dim row As GridViewRow
            For Each row In gvLabourRateList.Rows
                Dim chkSelect = CType(row.FindControl("chkselect"), CheckBox)
                Dim lblLabour As Label = CType(row.FindControl("lblLabour"), Label)
                Dim lblEstUnit As Label = CType(row.FindControl("lblEstUnit"), Label)
                Dim lblConvFact As Label = CType(row.FindControl("lblConvFact"), Label)
                Dim lblComUnit As Label = CType(row.FindControl("lblComUnit"), Label)
                Dim lblComId As Label = CType(row.FindControl("lblComId"), Label)
                Dim lblcontractor As Label = CType(row.FindControl("lblContractor"), Label)
                Dim hdfContractor As HiddenField = CType(row.FindControl("hdfContractor"), HiddenField)
                Dim lblRate As Label = CType(row.FindControl("lblRate"), Label)
                Dim lblCrDays As Label = CType(row.FindControl("lblCrDays"), Label)
                Dim lblUser As Label = CType(row.FindControl("lblUser"), Label)
                Dim lblEntryDate As Label = CType(row.FindControl("lblEntryDate"), Label)
                Dim lblRemark As Label = CType(row.FindControl("lblRemark"), Label)
                Dim lblMaterialRate As Label = CType(row.FindControl("lblMaterialRate"), Label)
                Dim lblNetRate As Label = CType(row.FindControl("lblNetRate"), Label)
                Dim lblDetail_Status As Label = CType(row.FindControl("lblDetail_Status"), Label)
                Dim lblLRMDetail_Id As Label = CType(row.FindControl("lblLRMDetail_Id"), Label)
                Dim lblLabour_Id As Label = CType(row.FindControl("lblLabour_Id"), Label)
                Dim lblcontractor_Id As Label = CType(row.FindControl("lblcontractor_Id"), Label)
                Dim lblControltype As Label = CType(row.FindControl("lblControltype"), Label)
                Dim lblLRMid As Label = CType(row.FindControl("lblLRMid"), Label)
                Dim lblquotationDet As Label = CType(row.FindControl("lblquotationDet"), Label)
                Dim lbldisc As Label = CType(row.FindControl("lbldisc"), Label)
                Dim lblTaxSchemeid As Label = CType(row.FindControl("lblTaxSchemeid"), Label)
                Dim lnkTaxSchemeName As LinkButton = CType(row.FindControl("lnkTaxSchemeName"), LinkButton)
                Dim lblTottax As Label = CType(row.FindControl("lblTottax"), Label)

                Dim lblET As Label = CType(row.FindControl("lblET1"), Label)
                Dim lblSTax As Label = CType(row.FindControl("lblSTax1"), Label)
                Dim lblVat12 As Label = CType(row.FindControl("lblVat121"), Label)
                Dim lblV4 As Label = CType(row.FindControl("lblV41"), Label)
                Dim lblOct3 As Label = CType(row.FindControl("lblOct31"), Label)
                Dim lblSRTX As Label = CType(row.FindControl("lblSRTX1"), Label)
                Dim lblWCT As Label = CType(row.FindControl("lblWCT1"), Label)
                Dim lblT8 As Label = CType(row.FindControl("lblT81"), Label)

                Dim lblHead1 As Label = CType(row.FindControl("lblHead1"), Label)
                Dim lblHead2 As Label = CType(row.FindControl("lblHead2"), Label)
                Dim lblHead3 As Label = CType(row.FindControl("lblHead3"), Label)
                Dim lblHead4 As Label = CType(row.FindControl("lblHead4"), Label)
                Dim lblHead5 As Label = CType(row.FindControl("lblHead5"), Label)
                Dim lblHead6 As Label = CType(row.FindControl("lblHead6"), Label)
                Dim lblHead7 As Label = CType(row.FindControl("lblHead7"), Label)
                Dim lblHead8 As Label = CType(row.FindControl("lblHead8"), Label)

                ' Empty tax labels become "0" so the conversions below accept them; other labels
                ' such as lblRate or lblCrDays get no such default, so an empty one throws and the
                ' catch ends the copy.
                If String.IsNullOrEmpty(lblTaxSchemeid.Text) Then
                    lblTaxSchemeid.Text = "0"
                End If
                If String.IsNullOrEmpty(lblTottax.Text) Then
                    lblTottax.Text = "0"
                End If
                If String.IsNullOrEmpty(lblET.Text) Then
                    lblET.Text = "0"
                End If
                If String.IsNullOrEmpty(lblSTax.Text) Then
                    lblSTax.Text = "0"
                End If
                If String.IsNullOrEmpty(lblVat12.Text) Then
                    lblVat12.Text = "0"
                End If
                If String.IsNullOrEmpty(lblV4.Text) Then
                    lblV4.Text = "0"
                End If
                If String.IsNullOrEmpty(lblOct3.Text) Then
                    lblOct3.Text = "0"
                End If
                If String.IsNullOrEmpty(lblSRTX.Text) Then
                    lblSRTX.Text = "0"
                End If
                If String.IsNullOrEmpty(lblWCT.Text) Then
                    lblWCT.Text = "0"
                End If
                If String.IsNullOrEmpty(lblT8.Text) Then
                    lblT8.Text = "0"
                End If

                ' Values are added positionally and follow CreateTable's column order exactly;
                ' text that does not convert, such as a blank in an Integer column, throws. The ET
                ' to T8 amounts land in T1_Amt to T8_Amt and lblHead1 to lblHead8 in T1_Name to
                ' T8_Name.
                If chkSelect.Checked Then
                    dtlDetail.Rows.Add(lblLabour.Text, lblEstUnit.Text, lblConvFact.Text, lblComUnit.Text, Convert.ToInt32(lblComId.Text), lblcontractor.Text, hdfContractor.Value,
                                            Convert.ToDouble(lblRate.Text), Convert.ToInt32(lblCrDays.Text), lblUser.Text, lblEntryDate.Text, lblRemark.Text, Convert.ToDouble(lblMaterialRate.Text),
                                            Convert.ToDouble(lblNetRate.Text), lblDetail_Status.Text, Convert.ToInt32(lblLRMDetail_Id.Text), Convert.ToInt32(lblLabour_Id.Text),
                                            Convert.ToInt32(lblcontractor_Id.Text), Convert.ToDouble(lbldisc.Text), Convert.ToInt32(lblControltype.Text), Convert.ToInt32(lblLRMid.Text),
                                            Convert.ToInt32(lblquotationDet.Text), Convert.ToInt32(lblTaxSchemeid.Text), lnkTaxSchemeName.Text, Convert.ToDouble(lblTottax.Text),
                                            Convert.ToDouble(lblET.Text), Convert.ToDouble(lblSTax.Text), Convert.ToDouble(lblVat12.Text), Convert.ToDouble(lblV4.Text), Convert.ToDouble(lblOct3.Text),
                                            Convert.ToDouble(lblSRTX.Text), Convert.ToDouble(lblWCT.Text), Convert.ToDouble(lblT8.Text), lblHead1.Text, lblHead2.Text, lblHead3.Text, lblHead4.Text, lblHead5.Text,
                                            lblHead6.Text, lblHead7.Text, lblHead8.Text)
                End If

                ' The copy grid is rebound on each pass, so after the last row it holds every
                ' checked row; the switch of visible grids sits inside the loop and therefore
                ' happens only when the main grid has rows.
                gvRateCopy.DataSource = dtlDetail
                gvRateCopy.DataBind()
                gvRateCopy.Visible = True
                gvLabourRateList.Visible = False
            Next
            ' Cache is application-wide, so this key is shared by every session of the
            ' application; btnSave_Click reads back whatever table was stored under it last.
            Cache.Remove("SelectedRateList")
            Cache("SelectedRateList") = dtlDetail
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one new detail row for each row of gvRateCopy, reading the edited rate, discount,
    ''' credit days, conversion factor, commercial unit, contractor and tax scheme from that row's
    ''' inputs and the rest from its labels. When hdInvalid is 0 it then sets status 1 on every
    ''' source row held in the cache, so the copies take the place of the originals. Empty or
    ''' non-numeric text in any converted input throws, and the catch stops the loop with earlier
    ''' rows already inserted.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim objLabourRateMasterDL As New RateMasterDL
            Dim alList As New ArrayList
            Dim ddlComUnit As DropDownList
            For Each row As GridViewRow In gvRateCopy.Rows
                Dim lblLabour As Label = CType(row.FindControl("lblLabourD"), Label)
                Dim lblEstUnit As Label = CType(row.FindControl("lblEstUnitD"), Label)
                Dim txtConvFact As TextBox = CType(row.FindControl("txtConvFactD"), TextBox)
                Dim lblComUnit As Label = CType(row.FindControl("lblComUnitD"), Label)
                Dim lblComId As Label = CType(row.FindControl("lblComIdD"), Label)
                ddlComUnit = CType(row.FindControl("ddlComUnitD"), DropDownList)
                Dim lblcontractor As Label = CType(row.FindControl("lblContractorD"), Label)
                Dim lblRate As TextBox = CType(row.FindControl("lblRateD"), TextBox)
                Dim txtRate As TextBox = CType(row.FindControl("txtRate"), TextBox)
                Dim txtRateCredit As TextBox = CType(row.FindControl("txtRateCredit"), TextBox)
                Dim lblUser As Label = CType(row.FindControl("lblUserD"), Label)
                Dim lblEntryDate As Label = CType(row.FindControl("lblEntryDateD"), Label)
                Dim lblRemark As Label = CType(row.FindControl("lblRemarkD"), Label)
                Dim lblMaterialRate As Label = CType(row.FindControl("lblMaterialRateD"), Label)
                Dim lblNetRate As Label = CType(row.FindControl("lblNetRateD"), Label)
                Dim lblDetail_Status As Label = CType(row.FindControl("lblDetail_StatusD"), Label)
                Dim lblLRMDetail_Id As Label = CType(row.FindControl("lblLRMDetail_IdD"), Label)
                Dim lblLabour_Id As Label = CType(row.FindControl("lblLabour_IdD"), Label)
                Dim lblcontractor_Id As Label = CType(row.FindControl("lblcontractor_IdD"), Label)
                Dim ddlContractor As DropDownList = CType(row.FindControl("ddlContractorD"), DropDownList)
                Dim lblControltype As Label = CType(row.FindControl("lblControltypeD"), Label)
                Dim lblLRMid As Label = CType(row.FindControl("lblLRMidD"), Label)
                Dim lblquotationDet As Label = CType(row.FindControl("lblquotationDetD"), Label)
                Dim txtdisc As TextBox = CType(row.FindControl("txtdiscD"), TextBox)
                Dim ddlTaxScheme As DropDownList = CType(row.FindControl("ddlTaxScheme1"), DropDownList)

                '-----------------------------------------------------------------------------
                alList = New ArrayList
                ' Same sixteen slots as imgBtnSave_Click; here the id slot is 0 and the next slot
                ' carries the row's quotation detail value, where the single-entry save sends its
                ' new id and 1.
                alList.Add(Convert.ToInt32(lblLRMid.Text))
                alList.Add(Convert.ToInt32(lblLabour_Id.Text))
                alList.Add(Convert.ToInt32(ddlContractor.SelectedValue))
                alList.Add(Convert.ToDouble(txtRate.Text))
                alList.Add(Convert.ToDecimal(txtdisc.Text))
                alList.Add(Convert.ToInt32(txtRateCredit.Text))
                alList.Add(Convert.ToInt32(lblDetail_Status.Text))
                alList.Add(Convert.ToInt32(lblControltype.Text))
                alList.Add(Convert.ToInt32(0))
                alList.Add(Convert.ToInt32(lblquotationDet.Text))
                alList.Add(lblUser.Text)
                alList.Add(Convert.ToDecimal(txtConvFact.Text))
                alList.Add(Convert.ToInt32(ddlComUnit.SelectedValue))
                alList.Add(lblRemark.Text)
                alList.Add(Convert.ToDouble(lblMaterialRate.Text))
                alList.Add(Convert.ToInt32(ddlTaxScheme.SelectedValue))
                objLabourRateMasterDL.LRMDetailInsertUpdate(alList)
                '-----------------------------------------------------------------------------

            Next

            ' Invalidation of the originals runs only when hdInvalid is 0 and the cached table
            ' still exists; the cached rows are those selected in the latest btnCopy_Click.
            If hdInvalid.Value = 0 Then
                If Cache("SelectedRateList") IsNot Nothing Then
                    Dim dt As New DataTable()
                    Dim ReturnValue, LRMDetailId As Integer
                    dt = Cache("SelectedRateList")
                    For Each dr As DataRow In dt.Rows
                        LRMDetailId = dr("LRMDetail_Id")
                        ReturnValue = objLabourRateMasterDL.LRMDetailStatusUpdate(Val(LRMDetailId), 1, Session("username"))
                    Next
                End If
            End If
            ShowMessage("Record Saved Successfully!!!", "success")
            ScriptManager.RegisterStartupScript(UpPaymentSchedule, Me.[GetType](), "ajax", "Saved successfully.", True)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the labour rate report for the current rate list and filters through the client
    ''' function PrintReport. Both branches build the same selection formula, rate list id, then the
    ''' Detail_Status chosen by chkShowAll (0 checked, 2 unchecked), then labour and contractor when
    ''' their hidden ids are above 0; they differ in operator spelling and destination.
    ''' </summary>
    Protected Sub imgBtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnPrint.Click
        Try
            Dim StrFilter As String = ""
            Dim StrReportTitile As String = ""
            Dim rptname As String
            Dim mypath As String
            Dim myurl As String
            Dim objReport As New ReportsDL
            Dim dt As New DataTable
            ' An empty grid or no chosen rate list stops here with a message, so a report is never
            ' requested for rate list 0.
            If gvLabourRateList.Rows.Count = 0 Then ShowMessage("Data Not Available!!!", "error") : Exit Sub
            If Val(hdLRMId.Value) = 0 Then ShowMessage("Please Select Rate List", "error") : Exit Sub
            ' The title starts from the rate list name and gains ", " plus a new line and a label
            ' for each active filter, e.g. "Rate List: A," then "Labour: B".
            If Val(hdLRMId.Value) > 0 Then StrReportTitile = "Rate List: " & lblRateList.Text
            If Val(hdFilterLabourListId.Value) > 0 Then
                StrReportTitile += ", " + Environment.NewLine
                StrReportTitile += "Labour: " & hdLabourName.Value
            End If
            If Val(hdFilterContractorId.Value) > 0 Then
                StrReportTitile += ", " + Environment.NewLine
                StrReportTitile += "Contractor: " & hdContractorName.Value
            End If

            rptname = "LabourRate"
            Dim myUrlMessaage As New URLMessage

            ' And does not short-circuit, but Convert.ToBoolean of a missing setting returns
            ' False, so a missing key takes the second branch.
            If Not ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                ' With rate list 5, the box unchecked and labour 12 this builds "{v_LRM.LRM_Id} EQ
                ' 5 AND {V_LRM.Detail_Status} EQ 2 AND {V_LRM.Labour_ID} EQ 12".
                StrFilter = "{v_LRM.LRM_Id} EQ " & Val(hdLRMId.Value)
                If chkShowAll.Checked = True Then
                    StrFilter += " AND {V_LRM.Detail_Status} EQ 0"
                Else
                    StrFilter += " AND {V_LRM.Detail_Status} EQ 2"
                End If

                If Val(hdFilterLabourListId.Value) > 0 Then StrFilter += " AND {V_LRM.Labour_ID} EQ " & Val(hdFilterLabourListId.Value)
                If Val(hdFilterContractorId.Value) > 0 Then StrFilter += " AND {V_LRM.contractor_Id} EQ " & Val(hdFilterContractorId.Value)

                ' The whole query, including the session GUID and title, goes through
                ' myUrlMessaage.Encrypt and is appended directly to the ReportingUrl setting.
                Dim UrlMsg As String = myUrlMessaage.Encrypt("FileName=LabourRate&SelectionFormulas=" & StrFilter.ToString & "&GUID=" & SessionManager.GUID & "&ReportTitle=" & StrReportTitile)

                mypath = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                Dim sssss As String = mypath + UrlMsg
                myurl = sssss
                ScriptManager.RegisterClientScriptBlock(Me, Me.[GetType](), "alert", "PrintReport('" & myurl & "')", True)
            Else
                ' Same filter with = operators, e.g. "{v_LRM.LRM_Id} = 5 AND {V_LRM.Detail_Status}
                ' = 0" for rate list 5 with the box checked.
                StrFilter = "{v_LRM.LRM_Id} = " & Val(hdLRMId.Value)
                If chkShowAll.Checked = True Then
                    StrFilter += " AND {V_LRM.Detail_Status} = 0"
                Else
                    StrFilter += " AND {V_LRM.Detail_Status} = 2"
                End If

                If Val(hdFilterLabourListId.Value) > 0 Then StrFilter += " AND {V_LRM.Labour_ID} = " & Val(hdFilterLabourListId.Value)
                If Val(hdFilterContractorId.Value) > 0 Then StrFilter += " AND {V_LRM.contractor_Id} = " & Val(hdFilterContractorId.Value)
                ' The formula is URL-encoded into a ViewContractorReport.aspx link with file name
                ' LRM, then embedded in the PrintReport call.
                myurl = "ViewContractorReport.aspx?FileName=LRM&SelectionFormulas=" & Server.UrlEncode(StrFilter.ToString) & " "
                ScriptManager.RegisterClientScriptBlock(Me, Me.[GetType](), "alert", "PrintReport('" & myurl & "')", True)
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Exports the same data as the print button to one or more spreadsheet files and reports the
    ''' outcome to the client function ExportExcelCodeBehind as JSON. The first page is fetched to
    ''' learn the page count; a single page is written directly, otherwise every page is fetched
    ''' again by number and written to its own file, stopping at the first failed file.
    ''' </summary>
    Protected Sub imgBtnExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnExcel.Click
        Dim ExportExcelResposne As New ExportExcelResponse

        Try
            Dim StrFilter As String = ""
            Dim StrReportTitile As String = ""
            Dim objReport As New ReportsDL
            Dim dt As New DataTable
            If gvLabourRateList.Rows.Count = 0 Then ShowMessage("Data Not Available!!!", "error") : Exit Sub

            If Val(hdLRMId.Value) = 0 Then ShowMessage("Please Select Rate List", "error") : Exit Sub
            If Val(hdLRMId.Value) > 0 Then StrReportTitile = "Rate List: " & lblRateList.Text

            If Val(hdFilterLabourListId.Value) > 0 Then
                StrReportTitile += ", " + Environment.NewLine
                StrReportTitile += "Labour: " & hdLabourName.Value
            End If
            If Val(hdFilterContractorId.Value) > 0 Then
                StrReportTitile += ", " + Environment.NewLine
                StrReportTitile += "Contractor: " & hdContractorName.Value
            End If

            Dim Detail_Status As Integer
            If chkShowAll.Checked = True Then
                Detail_Status = 0
            Else
                Detail_Status = 2
            End If

            Dim ExportExcelFileList As New List(Of ExportExcelFileList)
            Dim ClientMessage As String = ""
            Dim ExcelCreateStatus As Boolean = False
            ''-----------------------------
            Dim curentpage As Integer = 1
            ' Table 0 row 0 of the result holds Total_Pages, ReportFileName and LogoFilePath;
            ' table 2 holds the data rows and decides whether there is anything to export.
            Dim dsPaymentadvice As DataSet = oblSearchBl.ExpRpt_LabRateMast(SessionManager.GUID, Val(hdLRMId.Value), Detail_Status, Val(hdFilterLabourListId.Value), Val(hdFilterContractorId.Value), curentpage)
            If dsPaymentadvice.Tables(2) IsNot Nothing AndAlso dsPaymentadvice.Tables(2).Rows.Count > 0 Then
                Dim TotalPage As Integer = dsPaymentadvice.Tables(0).Rows(0).Item("Total_Pages").ToString
                Dim ExportExcelFileName As New ExportExcelFileList
                Dim ServiceResponse As New ArrayList
                ' One tick count is shared by every file of this export, so its files differ only
                ' in the five-digit page suffix: page 3 ends in "_00003".
                Dim ExportfileId As String = DateTime.Now.Ticks.ToString()
                If TotalPage = 1 Then
                    ServiceResponse = CustomSpreadsheetService.CreateExcelDocument(dsPaymentadvice, _
                                        dsPaymentadvice.Tables(0).Rows(0).Item("ReportFileName").ToString & ExportfileId & "_" & curentpage.ToString("D5"), dsPaymentadvice.Tables(0).Rows(0).Item("LogoFilePath").ToString)
                    ' CreateExcelDocument's list holds a success flag at 0, the written file name
                    ' at 1 and an error message at 2; the file name is returned with "Temp/" in
                    ' front.
                    If ServiceResponse(0) = True Then
                        ExcelCreateStatus = True
                        ExportExcelFileName.FileNmae = "Temp/" & ServiceResponse(1)
                        ExportExcelFileList.Add(ExportExcelFileName)
                    Else
                        ExcelCreateStatus = False
                        ClientMessage = ServiceResponse(2)
                    End If
                Else
                    ' With 3 pages the loop fetches pages 1, 2 and 3, page 1 included again; a
                    ' page whose data table is empty is skipped without changing the status.
                    For currentpage_i As Integer = 0 To TotalPage - 1
                        ExportExcelFileName = New ExportExcelFileList
                        dsPaymentadvice = oblSearchBl.ExpRpt_LabRateMast(SessionManager.GUID, Val(hdLRMId.Value), Detail_Status, Val(hdFilterLabourListId.Value), Val(hdFilterContractorId.Value), currentpage_i + 1)
                        If dsPaymentadvice.Tables(2) IsNot Nothing AndAlso dsPaymentadvice.Tables(2).Rows.Count > 0 Then
                            ServiceResponse = CustomSpreadsheetService.CreateExcelDocument(dsPaymentadvice, dsPaymentadvice.Tables(0).Rows(0).Item("ReportFileName").ToString & ExportfileId & "_" & (currentpage_i + 1).ToString("D5"), dsPaymentadvice.Tables(0).Rows(0).Item("LogoFilePath").ToString)
                            If ServiceResponse(0) = True Then
                                ExcelCreateStatus = True
                                ExportExcelFileName.FileNmae = "Temp/" & ServiceResponse(1)
                                ExportExcelFileList.Add(ExportExcelFileName)
                            Else
                                ExcelCreateStatus = False
                                ClientMessage = ServiceResponse(2)
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The status reflects the last file attempted, and the loop exits on the first
                ' failure, so success means no file attempt failed.
                If ExcelCreateStatus = True Then
                    ExportExcelResposne.IsSuccess = True
                    ExportExcelResposne.ExportExcelFileList = ExportExcelFileList
                Else
                    ExportExcelResposne.IsSuccess = False
                    ExportExcelResposne.ClientMessage = ClientMessage
                End If
            Else
                ExportExcelResposne.ClientMessage = "No Record"
                ExportExcelResposne.IsSuccess = False
            End If
            ''----------------------------
        Catch ex As Exception
            ExportExcelResposne.IsSuccess = False
            ExportExcelResposne.ClientMessage = ex.Message.ToString()
        End Try
        ' Registered outside the Try so the client is told about failures too; the serialized
        ' object uses the property names of ExportExcelResponse.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", "ExportExcelCodeBehind(" + JsonConvert.SerializeObject(ExportExcelResposne) + ")", True)
    End Sub

    ''' <summary>
    ''' Schema for copied rows: 41 typed columns whose order is the order btnCopy_Click passes
    ''' values to Rows.Add, so adding, removing or reordering a column needs the same change there.
    ''' </summary>
    Private Function CreateTable() As DataTable

        Dim dtlDetail As New DataTable
        dtlDetail.Columns.Add("Labour_Name", GetType(String))
        dtlDetail.Columns.Add("Unit_Name", GetType(String))
        dtlDetail.Columns.Add("Conversion_Factor", GetType(String))
        dtlDetail.Columns.Add("Comm_Unit_Name", GetType(String))
        dtlDetail.Columns.Add("Unit_Commercial", GetType(Integer))
        dtlDetail.Columns.Add("contnm", GetType(String))
        dtlDetail.Columns.Add("contno", GetType(String))
        dtlDetail.Columns.Add("Net_Rate", GetType(Double))
        dtlDetail.Columns.Add("Credit", GetType(Integer))
        dtlDetail.Columns.Add("User_Name", GetType(String))
        dtlDetail.Columns.Add("LRMDetail_Date", GetType(String))
        dtlDetail.Columns.Add("LRM_Remark", GetType(String))
        dtlDetail.Columns.Add("mat_rate", GetType(Double))
        dtlDetail.Columns.Add("NetRate1", GetType(Double))
        dtlDetail.Columns.Add("Detail_Status", GetType(String))
        dtlDetail.Columns.Add("LRMDetail_Id", GetType(Integer))
        dtlDetail.Columns.Add("Labour_Id", GetType(Integer))
        dtlDetail.Columns.Add("contractor_Id", GetType(Integer))
        dtlDetail.Columns.Add("Discount", GetType(Double))
        dtlDetail.Columns.Add("Control_Type", GetType(Integer))
        dtlDetail.Columns.Add("LRM_Id", GetType(Integer))
        dtlDetail.Columns.Add("QuotationDetail_Id", GetType(Integer))
        dtlDetail.Columns.Add("Tax_Scheme_Id", GetType(Integer))
        dtlDetail.Columns.Add("Tax_Scheme_Name", GetType(String))
        dtlDetail.Columns.Add("Total_Tax", GetType(Double))
        dtlDetail.Columns.Add("T1_Amt", GetType(Double))
        dtlDetail.Columns.Add("T2_Amt", GetType(Double))
        dtlDetail.Columns.Add("T3_Amt", GetType(Double))
        dtlDetail.Columns.Add("T4_Amt", GetType(Double))
        dtlDetail.Columns.Add("T5_Amt", GetType(Double))
        dtlDetail.Columns.Add("T6_Amt", GetType(Double))
        dtlDetail.Columns.Add("T7_Amt", GetType(Double))
        dtlDetail.Columns.Add("T8_Amt", GetType(Double))
        dtlDetail.Columns.Add("T1_Name", GetType(String))
        dtlDetail.Columns.Add("T2_Name", GetType(String))
        dtlDetail.Columns.Add("T3_Name", GetType(String))
        dtlDetail.Columns.Add("T4_Name", GetType(String))
        dtlDetail.Columns.Add("T5_Name", GetType(String))
        dtlDetail.Columns.Add("T6_Name", GetType(String))
        dtlDetail.Columns.Add("T7_Name", GetType(String))
        dtlDetail.Columns.Add("T8_Name", GetType(String))
        Return dtlDetail
    End Function


    ''' <summary>
    ''' For each data row of the copy grid, fills its tax scheme, contractor and commercial unit
    ''' dropdowns and selects the values carried in the row's hidden label or field. Each row makes
    ''' its own three lookups, so a copy of n rows runs 3n. Setting SelectedValue to an id missing
    ''' from a list throws; the catch logs it and the later dropdowns of that row stay unbound.
    ''' </summary>
    Protected Sub gvRateCopy_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvRateCopy.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ddlTaxScheme1 As DropDownList = CType(e.Row.FindControl("ddlTaxScheme1"), DropDownList)
                Dim objRateMasterDL As New RateMasterDL
                Dim dtTaxScheme As New DataTable
                ' Tax schemes are fetched for the session's GUID, and the selected scheme is taken
                ' from the row's lblTaxSchemeid1, which btnCopy_Click defaulted to "0" when empty.
                dtTaxScheme = objRateMasterDL.GetTaxScheme(SessionManager.GUID)
                ddlTaxScheme1.DataSource = dtTaxScheme
                ddlTaxScheme1.DataTextField = dtTaxScheme.Columns.Item("Tax_Scheme_Name").ToString
                ddlTaxScheme1.DataValueField = dtTaxScheme.Columns.Item("Tax_Scheme_Id").ToString
                ddlTaxScheme1.DataBind()
                Dim lblTaxSchemeid1 As Label = CType(e.Row.FindControl("lblTaxSchemeid1"), Label)
                ddlTaxScheme1.SelectedValue = lblTaxSchemeid1.Text

                Dim ddlContractorD As DropDownList = CType(e.Row.FindControl("ddlContractorD"), DropDownList)
                Dim oblSearch As New DataAccessLayer.SearchDL
                Dim dsTaxScheme As DataSet = New DataSet
                dsTaxScheme = oblSearch.GetContractorListUC("", SessionManager.GUID)
                ddlContractorD.DataSource = dsTaxScheme.Tables(0)
                ddlContractorD.DataTextField = dsTaxScheme.Tables(0).Columns.Item("Name").ToString
                ddlContractorD.DataValueField = dsTaxScheme.Tables(0).Columns.Item("Id").ToString
                ddlContractorD.DataBind()
                Dim hdfContractor As HiddenField = CType(e.Row.FindControl("hdfContractor"), HiddenField)
                ddlContractorD.SelectedValue = hdfContractor.Value

                Dim ddlComUnitD As DropDownList = CType(e.Row.FindControl("ddlComUnitD"), DropDownList)
                Dim objns As New DataTable
                ' Units come from the library in hdFilterLibId, so the library chosen when the
                ' copy was made decides which units are offered.
                objns = objRateMasterDL.GetUnitLibrary(Val(hdFilterLibId.Value))
                ddlComUnitD.DataSource = objns
                ddlComUnitD.DataTextField = objns.Columns.Item("Unit_Name").ToString
                ddlComUnitD.DataValueField = objns.Columns.Item("Unit_No").ToString
                ddlComUnitD.DataBind()
                Dim lblComIdD As Label = CType(e.Row.FindControl("lblComIdD"), Label)
                ddlComUnitD.SelectedValue = lblComIdD.Text
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Recalculates one copy-grid row when its rate changes: the discount percentage is applied
    ''' first, tax is calculated on the discounted amount with the row's scheme, and the eight tax
    ''' labels, total and net rate are refreshed. txtdiscD_TextChanged repeats the same steps for a
    ''' discount change.
    ''' </summary>
    Protected Sub txtRate_TextChanged(sender As Object, e As EventArgs)
        Try
            Dim txtRate As TextBox = CType(sender, TextBox)
            ' Parent.Parent climbs from the TextBox through its cell to the GridViewRow, which
            ' holds only while the box sits directly in a template cell.
            Dim row As GridViewRow = CType(txtRate.Parent.Parent, GridViewRow)
            Dim txtdiscD As TextBox = CType(row.FindControl("txtdiscD"), TextBox)
            Dim ddlTaxScheme1 As DropDownList = CType(row.FindControl("ddlTaxScheme1"), DropDownList)
            Dim lblTottax1 As Label = CType(row.FindControl("lblTottax1"), Label)
            Dim lblNetRateD As Label = CType(row.FindControl("lblNetRateD"), Label)
            Dim lblET11 As Label = CType(row.FindControl("lblET11"), Label)
            Dim lblSTax11 As Label = CType(row.FindControl("lblSTax11"), Label)
            Dim lblVat1211 As Label = CType(row.FindControl("lblVat1211"), Label)
            Dim lblV411 As Label = CType(row.FindControl("lblV411"), Label)
            Dim lblOct311 As Label = CType(row.FindControl("lblOct311"), Label)
            Dim lblSRTX11 As Label = CType(row.FindControl("lblSRTX11"), Label)
            Dim lblWCT11 As Label = CType(row.FindControl("lblWCT11"), Label)
            Dim lblT811 As Label = CType(row.FindControl("lblT811"), Label)

            Dim oblrateMasterDL As New RateMasterDL
            Dim AmtAfterDisc As Double = 0
            ' Discount is a percentage: rate 200 and discount 10 give 200 times 10 times 0.01 = 20
            ' off, so 180 is taxed. A discount of 0 or empty uses the rate as it is.
            If Val(txtdiscD.Text) = 0 Then
                AmtAfterDisc = Convert.ToDouble(txtRate.Text)
            Else
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) * Convert.ToDouble(txtdiscD.Text) * 0.01
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) - AmtAfterDisc
            End If

            ' The scheme id comes from the row's own dropdown, so each row is taxed by its own
            ' scheme.
            Dim Output() As Double = oblrateMasterDL.GetTaxCalculations(Convert.ToInt32(ddlTaxScheme1.SelectedValue), AmtAfterDisc)
            lblET11.Text = String.Format("{0:F2}", Output(0))
            lblSTax11.Text = String.Format("{0:F2}", Output(1))
            lblVat1211.Text = String.Format("{0:F2}", Output(2))
            lblV411.Text = String.Format("{0:F2}", Output(3))
            lblOct311.Text = String.Format("{0:F2}", Output(4))
            lblSRTX11.Text = String.Format("{0:F2}", Output(5))
            lblWCT11.Text = String.Format("{0:F2}", Output(6))
            lblT811.Text = String.Format("{0:F2}", Output(7))
            ' Total tax is summed from the two-decimal texts, not the raw outputs, so it equals
            ' the shown amounts; net rate is the discounted amount plus that total, e.g. 180 +
            ' 16.20 = 196.2, left unformatted.
            lblTottax1.Text = String.Format("{0:F2}", Convert.ToDouble(lblET11.Text) + Convert.ToDouble(lblSTax11.Text) + Convert.ToDouble(lblVat1211.Text) + Convert.ToDouble(lblV411.Text) + Convert.ToDouble(lblOct311.Text) + Convert.ToDouble(lblSRTX11.Text) + Convert.ToDouble(lblWCT11.Text) + Convert.ToDouble(lblT811.Text))
            lblNetRateD.Text = Convert.ToString(AmtAfterDisc + Convert.ToDouble(lblTottax1.Text))
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same calculation as txtRate_TextChanged when the row's discount changes, reading
    ''' the rate box from the same row.
    ''' </summary>
    Protected Sub txtdiscD_TextChanged(sender As Object, e As EventArgs)
        Try
            Dim txtdiscD As TextBox = CType(sender, TextBox)
            Dim row As GridViewRow = CType(txtdiscD.Parent.Parent, GridViewRow)
            Dim txtRate As TextBox = CType(row.FindControl("txtRate"), TextBox)

            Dim ddlTaxScheme1 As DropDownList = CType(row.FindControl("ddlTaxScheme1"), DropDownList)
            Dim lblTottax1 As Label = CType(row.FindControl("lblTottax1"), Label)
            Dim lblNetRateD As Label = CType(row.FindControl("lblNetRateD"), Label)
            Dim lblET11 As Label = CType(row.FindControl("lblET11"), Label)
            Dim lblSTax11 As Label = CType(row.FindControl("lblSTax11"), Label)
            Dim lblVat1211 As Label = CType(row.FindControl("lblVat1211"), Label)
            Dim lblV411 As Label = CType(row.FindControl("lblV411"), Label)
            Dim lblOct311 As Label = CType(row.FindControl("lblOct311"), Label)
            Dim lblSRTX11 As Label = CType(row.FindControl("lblSRTX11"), Label)
            Dim lblWCT11 As Label = CType(row.FindControl("lblWCT11"), Label)
            Dim lblT811 As Label = CType(row.FindControl("lblT811"), Label)

            Dim oblrateMasterDL As New RateMasterDL
            Dim AmtAfterDisc As Double = 0
            If Val(txtdiscD.Text) = 0 Then
                AmtAfterDisc = Convert.ToDouble(txtRate.Text)
            Else
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) * Convert.ToDouble(txtdiscD.Text) * 0.01
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) - AmtAfterDisc
            End If

            Dim Output() As Double = oblrateMasterDL.GetTaxCalculations(Convert.ToInt32(ddlTaxScheme1.SelectedValue), AmtAfterDisc)
            lblET11.Text = String.Format("{0:F2}", Output(0))
            lblSTax11.Text = String.Format("{0:F2}", Output(1))
            lblVat1211.Text = String.Format("{0:F2}", Output(2))
            lblV411.Text = String.Format("{0:F2}", Output(3))
            lblOct311.Text = String.Format("{0:F2}", Output(4))
            lblSRTX11.Text = String.Format("{0:F2}", Output(5))
            lblWCT11.Text = String.Format("{0:F2}", Output(6))
            lblT811.Text = String.Format("{0:F2}", Output(7))
            lblTottax1.Text = String.Format("{0:F2}", Convert.ToDouble(lblET11.Text) + Convert.ToDouble(lblSTax11.Text) + Convert.ToDouble(lblVat1211.Text) + Convert.ToDouble(lblV411.Text) + Convert.ToDouble(lblOct311.Text) + Convert.ToDouble(lblSRTX11.Text) + Convert.ToDouble(lblWCT11.Text) + Convert.ToDouble(lblT811.Text))
            lblNetRateD.Text = Convert.ToString(AmtAfterDisc + Convert.ToDouble(lblTottax1.Text))
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates a copy-grid row for a newly chosen tax scheme as txtRate_TextChanged does, and
    ''' also copies the scheme name into the row's link text and refreshes the eight tax head labels
    ''' from the scheme's definition.
    ''' </summary>
    Protected Sub ddlTaxScheme1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim ddlTaxScheme1 As DropDownList = CType(sender, DropDownList)
            Dim row As GridViewRow = CType(ddlTaxScheme1.Parent.Parent, GridViewRow)
            Dim txtRate As TextBox = CType(row.FindControl("txtRate"), TextBox)
            Dim txtdiscD As TextBox = CType(row.FindControl("txtdiscD"), TextBox)
            Dim lnkTaxSchemeName1 As LinkButton = CType(row.FindControl("lnkTaxSchemeName1"), LinkButton)
            Dim lblTottax1 As Label = CType(row.FindControl("lblTottax1"), Label)
            Dim lblNetRateD As Label = CType(row.FindControl("lblNetRateD"), Label)
            Dim lblET11 As Label = CType(row.FindControl("lblET11"), Label)
            Dim lblSTax11 As Label = CType(row.FindControl("lblSTax11"), Label)
            Dim lblVat1211 As Label = CType(row.FindControl("lblVat1211"), Label)
            Dim lblV411 As Label = CType(row.FindControl("lblV411"), Label)
            Dim lblOct311 As Label = CType(row.FindControl("lblOct311"), Label)
            Dim lblSRTX11 As Label = CType(row.FindControl("lblSRTX11"), Label)
            Dim lblWCT11 As Label = CType(row.FindControl("lblWCT11"), Label)
            Dim lblT811 As Label = CType(row.FindControl("lblT811"), Label)
            Dim lblHead11 As Label = CType(row.FindControl("lblHead11"), Label)
            Dim lblHead12 As Label = CType(row.FindControl("lblHead12"), Label)
            Dim lblHead13 As Label = CType(row.FindControl("lblHead13"), Label)
            Dim lblHead14 As Label = CType(row.FindControl("lblHead14"), Label)
            Dim lblHead15 As Label = CType(row.FindControl("lblHead15"), Label)
            Dim lblHead16 As Label = CType(row.FindControl("lblHead16"), Label)
            Dim lblHead17 As Label = CType(row.FindControl("lblHead17"), Label)
            Dim lblHead18 As Label = CType(row.FindControl("lblHead18"), Label)

            ' The link text follows the dropdown so the row shows the chosen scheme's name.
            lnkTaxSchemeName1.Text = ddlTaxScheme1.SelectedItem.ToString

            Dim oblrateMasterDL As New RateMasterDL
            Dim AmtAfterDisc As Double = 0
            If Val(txtdiscD.Text) = 0 Then
                AmtAfterDisc = Convert.ToDouble(txtRate.Text)
            Else
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) * Convert.ToDouble(txtdiscD.Text) * 0.01
                AmtAfterDisc = Convert.ToDouble(txtRate.Text) - AmtAfterDisc
            End If

            Dim Output() As Double = oblrateMasterDL.GetTaxCalculations(Convert.ToInt32(ddlTaxScheme1.SelectedValue), AmtAfterDisc)
            lblET11.Text = String.Format("{0:F2}", Output(0))
            lblSTax11.Text = String.Format("{0:F2}", Output(1))
            lblVat1211.Text = String.Format("{0:F2}", Output(2))
            lblV411.Text = String.Format("{0:F2}", Output(3))
            lblOct311.Text = String.Format("{0:F2}", Output(4))
            lblSRTX11.Text = String.Format("{0:F2}", Output(5))
            lblWCT11.Text = String.Format("{0:F2}", Output(6))
            lblT811.Text = String.Format("{0:F2}", Output(7))

            lblTottax1.Text = String.Format("{0:F2}", Convert.ToDouble(lblET11.Text) + Convert.ToDouble(lblSTax11.Text) + Convert.ToDouble(lblVat1211.Text) + Convert.ToDouble(lblV411.Text) + Convert.ToDouble(lblOct311.Text) + Convert.ToDouble(lblSRTX11.Text) + Convert.ToDouble(lblWCT11.Text) + Convert.ToDouble(lblT811.Text))
            lblNetRateD.Text = Convert.ToString(AmtAfterDisc + Convert.ToDouble(lblTottax1.Text))

            ' Head names come from the scheme's first row; a blank name falls back to T1 to T8 by
            ' position. A scheme with no row throws on Rows(0) after the amounts have already been
            ' updated.
            Dim dt As DataTable = oblrateMasterDL.GetTaxSchemeIdWise(Convert.ToInt32(ddlTaxScheme1.SelectedValue))
            If dt.Rows(0)("TaxHeadName1").ToString() = "" Then
                lblHead11.Text = "T1"
            Else
                lblHead11.Text = dt.Rows(0)("TaxHeadName1").ToString()
            End If

            If dt.Rows(0)("TaxHeadName2").ToString() = "" Then
                lblHead12.Text = "T2"
            Else
                lblHead12.Text = dt.Rows(0)("TaxHeadName2").ToString()
            End If

            If dt.Rows(0)("TaxHeadName3").ToString() = "" Then
                lblHead13.Text = "T3"
            Else
                lblHead13.Text = dt.Rows(0)("TaxHeadName3").ToString()
            End If

            If dt.Rows(0)("TaxHeadName4").ToString() = "" Then
                lblHead14.Text = "T4"
            Else
                lblHead14.Text = dt.Rows(0)("TaxHeadName4").ToString()
            End If

            If dt.Rows(0)("TaxHeadName5").ToString() = "" Then
                lblHead15.Text = "T5"
            Else
                lblHead15.Text = dt.Rows(0)("TaxHeadName5").ToString()
            End If

            If dt.Rows(0)("TaxHeadName6").ToString() = "" Then
                lblHead16.Text = "T6"
            Else
                lblHead16.Text = dt.Rows(0)("TaxHeadName6").ToString()
            End If

            If dt.Rows(0)("TaxHeadName7").ToString() = "" Then
                lblHead17.Text = "T7"
            Else
                lblHead17.Text = dt.Rows(0)("TaxHeadName7").ToString()
            End If

            If dt.Rows(0)("TaxHeadName8").ToString() = "" Then
                lblHead18.Text = "T8"
            Else
                lblHead18.Text = dt.Rows(0)("TaxHeadName8").ToString()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the rate-list tree: an "ALL" root and one child per top-level rate list of the
    ''' library in hdFilterLibId. Deeper levels are not loaded here; each child is marked
    ''' PopulateOnDemand so tvLabourRate_TreeNodePopulate fetches its children when it is first
    ''' expanded.
    ''' </summary>
    Public Sub LoadTreeView()
        Try
            Dim objLabourRateMaster As New RateMasterDL
            Dim dtLabourRatList As DataTable
            Dim RootNode As New TreeNode

            tvLabourRate.Nodes.Clear()
            RootNode.Text = "ALL"
            ' The root's value "0/0/1" splits like a data node: first part 0 for the parent id,
            ' third part 1 so btnOk_Click does not treat it as a rate list.
            RootNode.Value = "0/0/1"
            tvLabourRate.Nodes.Add(RootNode)

            tvLabourRate.EnableClientScript = True
            ' With client script on, on-demand nodes are filled through a client callback instead
            ' of a full postback; ExpandDepth 1 opens only the first level.
            tvLabourRate.PopulateNodesFromClient = True
            tvLabourRate.ExpandDepth = 1

            ' Parent 0 asks for top-level lists; Val turns an empty hidden field into 0.
            dtLabourRatList = objLabourRateMaster.GetLabourRateList(Val(hdFilterLibId.Value), 0)
            Dim node As TreeNode
            If dtLabourRatList.Rows.Count > 0 Then
                For Each row As DataRow In dtLabourRatList.Rows
                    node = New TreeNode
                    node.Text = row.Item("LRM_Name").ToString.Trim
                    ' Node values pack three fields separated by "/", e.g. "17/1/0"; btnOk_Click,
                    ' btnAdd_Click, tvLabourRate_SelectedNodeChanged and
                    ' tvLabourRate_TreeNodePopulate read parts of this string by position, so the
                    ' order must not change.
                    node.Value = row.Item("LRM_Id").ToString.Trim + "/" + row.Item("Isgroup").ToString.Trim + "/" + row.Item("Isratelist").ToString.Trim
                    If Val(row.Item("Isgroup").ToString.Trim) = 1 Then
                        node.ImageUrl = "Images/Material-Group.png"
                    Else
                        node.ImageUrl = "Images/Material.png"
                    End If

                    node.SelectAction = TreeNodeSelectAction.SelectExpand
                    node.PopulateOnDemand = True
                    RootNode.ChildNodes.Add(node)
                Next
            End If
            tvLabourRate.Nodes(0).Expanded = True
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Adds one child node per row under parent, built the same way as the top-level nodes in
    ''' LoadTreeView but choosing among four icons from both the Isgroup and Isratelist values.
    ''' Every child is again marked PopulateOnDemand, so the tree goes as deep as the data does.
    ''' </summary>
    Public Sub FillChild(ByVal parent As TreeNode, ByVal EmployeeID As Integer, ByVal dtLabourRateList As DataTable)
        Try
            Dim child As TreeNode
            If dtLabourRateList.Rows.Count > 0 Then
                For Each row As DataRow In dtLabourRateList.Rows
                    child = New TreeNode
                    child.Text = row.Item("LRM_Name").ToString.Trim
                    child.Value = row.Item("LRM_Id").ToString.Trim + "/" + row.Item("Isgroup").ToString.Trim + "/" + row.Item("Isratelist").ToString.Trim
                    If Val(row.Item("Isgroup").ToString.Trim) = 1 Then
                        If Val(row.Item("Isratelist").ToString.Trim = 0) Then
                            child.ImageUrl = "Images/Material-Group1.png"
                        Else
                            child.ImageUrl = "Images/Material-Group.png"
                        End If
                    Else
                        If Val(row.Item("Isratelist").ToString.Trim = 0) Then
                            child.ImageUrl = "Images/Material1.png"
                        Else
                            child.ImageUrl = "Images/Material.png"
                        End If
                    End If
                    child.SelectAction = TreeNodeSelectAction.SelectExpand
                    child.PopulateOnDemand = True
                    parent.ChildNodes.Add(child)
                Next
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Enables the add button when the picked node's second field is 0 or the root is picked, and
    ''' disables it for other nodes, e.g. "17/1/0". Selecting a node posts back, so the popup is
    ''' reopened to stay in view.
    ''' </summary>
    Protected Sub tvLabourRate_SelectedNodeChanged(sender As Object, e As EventArgs) Handles tvLabourRate.SelectedNodeChanged
        Try
            If tvLabourRate.SelectedNode.Text <> "ALL" Then
                Dim IsRateList() As String = tvLabourRate.SelectedNode.Value.Split("/")
                If IsRateList(1) = 0 Then
                    btnAdd.Enabled = True
                Else
                    btnAdd.Enabled = False
                End If
            ElseIf tvLabourRate.SelectedNode.Text = "ALL" Then
                btnAdd.Enabled = True
            End If
            ModalRatelistPopup.Show()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the children of a node expanded for the first time. Val reads only the leading
    ''' number of the node value, so "17/1/0" asks for children of 17. With no children the node
    ''' stops offering expansion and becomes select-only.
    ''' </summary>
    Protected Sub tvLabourRate_TreeNodePopulate(sender As Object, e As TreeNodeEventArgs) Handles tvLabourRate.TreeNodePopulate
        Try
            Dim objLabourRateMaster As New RateMasterDL
            Dim dtLabourRateList As DataTable = objLabourRateMaster.GetLabourRateList(hdFilterLibId.Value, Val(e.Node.Value))
            If dtLabourRateList.Rows.Count > 0 Then
                FillChild(e.Node, Val(e.Node.Value), dtLabourRateList)
            Else
                ' Turning PopulateOnDemand off stops further populate requests for that node.
                e.Node.SelectAction = TreeNodeSelectAction.Select
                e.Node.PopulateOnDemand = False
            End If
        Catch ex As Exception
            ExceptionHandler(ex, "Error in expanding selected treenode")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the rate-list popup with a freshly built tree and an empty name box, and hides the
    ''' grid so it does not show rows of a previously chosen list.
    ''' </summary>
    Protected Sub btnRateList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRateList.Click
        Try
            LoadTreeView()
            txtNameNew.Text = ""
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            ModalRatelistPopup.Show()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Styles each data row by status and recomputes its net rate. Status 1 shows the labour in red
    ''' and disables the row's checkbox, which keeps the row out of copy, invalidate and approve
    ''' because those handlers act only on checked boxes; any other status shows green.
    ''' </summary>
    Protected Sub gvLabourRateList_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvLabourRateList.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim lblRate As Label = CType(e.Row.FindControl("lblRate"), Label)
                Dim lblMaterialRate As Label = CType(e.Row.FindControl("lblMaterialRate"), Label)
                Dim lblNetRate As Label = CType(e.Row.FindControl("lblNetRate"), Label)
                Dim lblDetail_Status As Label = CType(e.Row.FindControl("lblDetail_Status"), Label)
                Dim lblLabour As Label = CType(e.Row.FindControl("lblLabour"), Label)
                Dim chkselect As CheckBox = CType(e.Row.FindControl("chkselect"), CheckBox)
                Dim lblTottax As Label = CType(e.Row.FindControl("lblTottax"), Label)

                If Val(lblDetail_Status.Text) = 1 Then
                    lblLabour.ForeColor = Drawing.Color.Red
                    chkselect.Enabled = False
                    chkselect.ToolTip = "This Labour rate is marked as Invalid therefore you cann't change it." + Chr(13) + "But you can add a new row with changed Rates or contractors"
                Else
                    lblLabour.ForeColor = Drawing.Color.Green
                End If
                ' The shown net rate is rate plus material rate plus total tax, to two decimals:
                ' 100, 20 and 18 give "138.00", with Val treating empty text as 0. This replaces
                ' whatever the grid bound into lblNetRate.
                lblNetRate.Text = String.Format("{0:F2}", (Val(lblRate.Text) + Val(lblMaterialRate.Text) + Val(lblTottax.Text)))
                lblNetRate.ToolTip = lblNetRate.Text
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the pager when the user changes page or page size; leaves edit mode and rebinds at
    ''' the pager's new position.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvLabourRateList.EditIndex = -1
            BindGrid()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the page by redirecting to its own URL, which the browser requests as a new GET, so
    ''' view state is dropped and Page_Load's first-visit branch runs again. CompleteRequest skips
    ''' the rest of the pipeline once the redirect is set.
    ''' </summary>
    Protected Sub imgBtnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnReset.Click
        Try
            Response.Redirect(HttpContext.Current.Request.Url.ToString(), False)
            Context.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Clears the entry form and rebinds the grid with the current filters. Each SelectedValue = 0
    ''' throws when the list holds no item with value 0, and the catch then skips the remaining
    ''' steps, the grid refresh included.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            ddlFilterContractor.SelectedValue = 0
            ddlNewContractor.SelectedValue = 0
            ddlFilterLabour.SelectedValue = 0
            ddlNewLabour.SelectedValue = 0
            txtConvFact.Text = ""
            txtCreditDays.Text = ""
            txtEntryDate.Text = ""
            txtUser.Text = ""
            txtEstUnit.Text = ""
            txtNetRate.Text = ""
            txtRemark.Text = ""
            txtMaterialRate.Text = ""
            txtRate.Text = ""
            ddlNewLabourCat.SelectedValue = 0
            ' SelectedValue is empty text when nothing is selected, which compares equal to
            ' Nothing, so only then is the unit list set to 0.
            If ddlCommUnit.SelectedValue = Nothing Then ddlCommUnit.SelectedValue = 0
            imgBtnSave.Enabled = True
            BindGrid()
            btnCopy.Visible = False
            btnCopyicon.Visible = False

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Fills the entry form's tax fields for the chosen scheme. Scheme 0, the "--Select--" item,
    ''' zeroes every tax field so net rate is rate plus material; any other scheme taxes rate plus
    ''' material and adds the total. An empty material rate is set to "0.0" first; an empty or
    ''' non-numeric rate throws, and the catch stops before net rate is updated.
    ''' </summary>
    Protected Sub ddlTaxScheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlTaxScheme.SelectedIndexChanged
        Try
            If ddlTaxScheme.SelectedValue = 0 Then
                txtET.Text = "0.00"
                txtStax.Text = "0.00"
                txtV125.Text = "0.00"
                txtV4.Text = "0.00"
                txtOct3.Text = "0.00"
                txtSRTX.Text = "0.00"
                txtWCT.Text = "0.00"
                txtT8.Text = "0.00"
                txtTottax.Text = "0.00"
                If txtMaterialRate.Text = "" Then
                    txtMaterialRate.Text = "0.0"
                End If
                txtNetRate.Text = Convert.ToString(Convert.ToDouble(txtRate.Text) + Convert.ToDouble(txtMaterialRate.Text))
            Else
                Dim oblrateMasterDL As New RateMasterDL
                If txtMaterialRate.Text = "" Then
                    txtMaterialRate.Text = "0.0"
                End If
                ' Unlike the copy grid, tax here is calculated on labour rate plus material rate
                ' with no discount: 100 + 20 gives 120 to tax, and if the scheme returns 6.00 in
                ' two heads, total tax is 12.00 and net rate 132.
                Dim RateAmount As Double = Convert.ToDouble(txtRate.Text) + Convert.ToDouble(txtMaterialRate.Text)
                Dim Output() As Double = oblrateMasterDL.GetTaxCalculations(Convert.ToInt32(ddlTaxScheme.SelectedValue), RateAmount)

                txtET.Text = String.Format("{0:F2}", Output(0))
                txtStax.Text = String.Format("{0:F2}", Output(1))
                txtV125.Text = String.Format("{0:F2}", Output(2))
                txtV4.Text = String.Format("{0:F2}", Output(3))
                txtOct3.Text = String.Format("{0:F2}", Output(4))
                txtSRTX.Text = String.Format("{0:F2}", Output(5))
                txtWCT.Text = String.Format("{0:F2}", Output(6))
                txtT8.Text = String.Format("{0:F2}", Output(7))
                txtTottax.Text = String.Format("{0:F2}", Convert.ToDouble(txtET.Text) + Convert.ToDouble(txtStax.Text) + Convert.ToDouble(txtV125.Text) + Convert.ToDouble(txtV4.Text) + Convert.ToDouble(txtOct3.Text) + Convert.ToDouble(txtSRTX.Text) + Convert.ToDouble(txtWCT.Text) + Convert.ToDouble(txtT8.Text))

                txtNetRate.Text = Convert.ToString(RateAmount + Convert.ToDouble(txtTottax.Text))


                ' Heads are refreshed only in this branch, so choosing scheme 0 keeps the labels
                ' of the previous scheme; blank names fall back to T1 to T8 by position.
                Dim dt As DataTable = oblrateMasterDL.GetTaxSchemeIdWise(Convert.ToInt32(ddlTaxScheme.SelectedValue))
                If dt.Rows(0)("TaxHeadName1").ToString() = "" Then
                    lblhead1.InnerText = "T1"
                Else
                    lblhead1.InnerText = dt.Rows(0)("TaxHeadName1").ToString()
                End If

                If dt.Rows(0)("TaxHeadName2").ToString() = "" Then
                    lblhead2.InnerText = "T2"
                Else
                    lblhead2.InnerText = dt.Rows(0)("TaxHeadName2").ToString()
                End If

                If dt.Rows(0)("TaxHeadName3").ToString() = "" Then
                    lblhead3.InnerText = "T3"
                Else
                    lblhead3.InnerText = dt.Rows(0)("TaxHeadName3").ToString()
                End If

                If dt.Rows(0)("TaxHeadName4").ToString() = "" Then
                    lblhead4.InnerText = "T4"
                Else
                    lblhead4.InnerText = dt.Rows(0)("TaxHeadName4").ToString()
                End If

                If dt.Rows(0)("TaxHeadName5").ToString() = "" Then
                    lblhead5.InnerText = "T5"
                Else
                    lblhead5.InnerText = dt.Rows(0)("TaxHeadName5").ToString()
                End If

                If dt.Rows(0)("TaxHeadName6").ToString() = "" Then
                    lblhead6.InnerText = "T6"
                Else
                    lblhead6.InnerText = dt.Rows(0)("TaxHeadName6").ToString()
                End If

                If dt.Rows(0)("TaxHeadName7").ToString() = "" Then
                    lblhead7.InnerText = "T7"
                Else
                    lblhead7.InnerText = dt.Rows(0)("TaxHeadName7").ToString()
                End If

                If dt.Rows(0)("TaxHeadName8").ToString() = "" Then
                    lblhead8.InnerText = "T8"
                Else
                    lblhead8.InnerText = dt.Rows(0)("TaxHeadName8").ToString()
                End If
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' When the filter category changes: clears the grid, mirrors the choice into the entry form's
    ''' category list, and reloads both contractor lists from LabourListCategoryAndProjectWiseUC,
    ''' each starting with a "--Select--" item of value 0.
    ''' </summary>
    Protected Sub ddlLabourCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlFilterLabourCat.SelectedIndexChanged
        Try
            Dim libNo As Integer
            Dim LabourList As New DataSet
            If ddlFilterLibNo.SelectedValue = "" Then
                libNo = 0
            Else
                libNo = ddlFilterLibNo.SelectedValue
            End If

            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            ' Setting the entry list's value throws if it lacks the chosen category, and the catch
            ' then skips the contractor reload.
            ddlNewLabourCat.SelectedValue = ddlFilterLabourCat.SelectedValue

            ' The arguments are the library and the contractor selected before the lists are
            ' cleared; table 0 supplies Name as text and Id as value.
            LabourList = oblSearchBl.LabourListCategoryAndProjectWiseUC(Val(ddlFilterLibNo.SelectedValue), Val(ddlFilterContractor.SelectedValue), "")

            ddlFilterContractor.Items.Clear()
            ddlFilterContractor.DataSource = LabourList.Tables(0)
            ddlFilterContractor.DataTextField = "Name"
            ddlFilterContractor.DataValueField = "Id"
            ddlFilterContractor.DataBind()
            ddlFilterContractor.Items.Insert(0, New ListItem("--Select--", 0))

            ddlNewContractor.Items.Clear()
            ddlNewContractor.DataSource = LabourList.Tables(0)
            ddlNewContractor.DataTextField = "Name"
            ddlNewContractor.DataValueField = "Id"
            ddlNewContractor.DataBind()
            ddlNewContractor.Items.Insert(0, New ListItem("--Select--", 0))
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the filter category handler for the entry form's category list: copies the choice
    ''' to the filter list and reloads both contractor lists the same way, without clearing the
    ''' grid. HeaderRow is Nothing when the grid has no rows, so the final header step then throws
    ''' and is logged after the lists are already filled.
    ''' </summary>
    Protected Sub ddlLabourCategory1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlNewLabourCat.SelectedIndexChanged
        Try
            Dim libNo As Integer
            Dim LabourList As New DataSet
            If ddlFilterLibNo.SelectedValue = "" Then
                libNo = 0
            Else
                libNo = ddlFilterLibNo.SelectedValue
            End If

            ddlFilterLabourCat.SelectedValue = ddlNewLabourCat.SelectedValue
            LabourList = oblSearchBl.LabourListCategoryAndProjectWiseUC(Val(ddlFilterLibNo.SelectedValue), Val(ddlFilterContractor.SelectedValue), "")
            ddlFilterContractor.Items.Clear()
            ddlFilterContractor.DataSource = LabourList.Tables(0)
            ddlFilterContractor.DataTextField = "Name"
            ddlFilterContractor.DataValueField = "Id"
            ddlFilterContractor.DataBind()
            ddlFilterContractor.Items.Insert(0, New ListItem("--Select--", 0))
            ddlNewContractor.Items.Clear()
            ddlNewContractor.DataSource = LabourList.Tables(0)
            ddlNewContractor.DataTextField = "Name"
            ddlNewContractor.DataValueField = "Id"
            ddlNewContractor.DataBind()
            ddlNewContractor.Items.Insert(0, New ListItem("--Select--", 0))

            ''''Gridview header resizing
            gvLabourRateList.HeaderRow.TableSection = TableRowSection.TableHeader

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Binds the entry form's tax scheme list and puts "--Select--" with value 0 first; that 0 is
    ''' the value ddlTaxScheme_SelectedIndexChanged treats as no tax.
    ''' </summary>
    Public Sub GetTaxScheme()
        Try
            Dim ObjRateMasterDL As New RateMasterDL
            Dim dt As New DataTable
            dt = ObjRateMasterDL.GetTaxScheme(SessionManager.GUID)
            ddlTaxScheme.DataSource = dt
            ddlTaxScheme.DataTextField = dt.Columns.Item("Tax_Scheme_Name").ToString
            ddlTaxScheme.DataValueField = dt.Columns.Item("Tax_Scheme_Id").ToString
            ddlTaxScheme.DataBind()
            ddlTaxScheme.Items.Insert("0", New ListItem("--Select--", 0))
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A new library drops the chosen rate list, so hdLRMId and the labels are cleared and the grid
    ''' hidden before the tree is rebuilt. The tree reads hdFilterLibId, not this dropdown, so that
    ''' hidden field needs to hold the new library when this runs.
    ''' </summary>
    Protected Sub ddlFilterLibNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlFilterLibNo.SelectedIndexChanged
        Try
            lblRateListName.Text = ""
            lblRateListName1.Text = ""
            hdLRMId.Value = 0
            lblRateList.Text = ""
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            btnRateList.Enabled = True
            LoadTreeView()

            ' The popup button stays usable only when a library other than 0 is selected; Val
            ' reads an empty value as 0.
            If Val(ddlFilterLibNo.SelectedValue) <> 0 Then
                btnRateList.Enabled = True
            Else
                btnRateList.Enabled = False
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stores the filter labour id for BindGrid, printing and export, mirrors it into the entry
    ''' form's labour list, and hides the grid so rows of the old filter are not shown.
    ''' </summary>
    Protected Sub ddlLabour_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlFilterLabour.SelectedIndexChanged
        Try
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            hdFilterLabourListId.Value = ddlFilterLabour.SelectedValue
            ddlNewLabour.SelectedValue = ddlFilterLabour.SelectedValue

            Dim objRateMasterDL As New RateMasterDL

            Dim Units As New DataTable
            Dim CommercialUnits As New DataTable
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the filter contractor: hdFilterContractorId takes the new id, the entry
    ''' form's list follows, and the grid is hidden.
    ''' </summary>
    Protected Sub ddlCont_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlFilterContractor.SelectedIndexChanged
        Try
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            hdFilterContractorId.Value = ddlFilterContractor.SelectedValue
            hdFilterContractorId.Value = ddlFilterContractor.SelectedValue
            ddlNewContractor.SelectedValue = ddlFilterContractor.SelectedValue
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Entry-form labour change: it writes hdFilterLabourListId and the filter list, so the next
    ''' BindGrid filters by this labour; the grid is not cleared here.
    ''' </summary>
    Protected Sub ddlLabourAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlNewLabour.SelectedIndexChanged
        Try
            hdFilterLabourListId.Value = ddlNewLabour.SelectedValue
            ddlFilterLabour.SelectedValue = ddlNewLabour.SelectedValue
            Dim objRateMasterDL As New RateMasterDL
            Dim Units As New DataTable
            Dim CommercialUnits As New DataTable
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Entry-form contractor change: sets the filter contractor id and filter list from the entry
    ''' list and hides the grid, the reverse of ddlCont_SelectedIndexChanged.
    ''' </summary>
    Protected Sub ddlContAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlNewContractor.SelectedIndexChanged
        Try
            gvLabourRateList.DataSource = Nothing
            gvLabourRateList.DataBind()
            divGrid.Visible = False
            pnlSearch.Visible = False
            hdFilterContractorId.Value = ddlNewContractor.SelectedValue
            hdFilterContractorId.Value = ddlNewContractor.SelectedValue
            ddlFilterContractor.SelectedValue = ddlNewContractor.SelectedValue
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets status 3 on each checked row and rebinds. There is no selection check as in
    ''' btnInvalidate_Click, so with nothing checked it only refreshes the grid.
    ''' </summary>
    Protected Sub btnApprove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApprove.Click
        Dim row As GridViewRow
        Dim row2 As GridViewRow
        Dim objLabourRateMaster As RateMasterDL
        Dim ReturnValue, index As Integer
        Try
            objLabourRateMaster = New RateMasterDL

            For Each row2 In gvLabourRateList.Rows
                index = Convert.ToInt32(row2.RowIndex)
                row = gvLabourRateList.Rows(index)
                Dim lblLRMDetail_Id As Label = CType(row.FindControl("lblLRMDetail_Id"), Label)
                Dim chkSelect As CheckBox = CType(row2.FindControl("chkselect"), CheckBox)
                If chkSelect.Checked Then
                    ReturnValue = objLabourRateMaster.LRMDetailStatusUpdate(Val(lblLRMDetail_Id.Text), 3, Session("username"))
                End If
            Next
            BindGrid()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Payload for ExportExcelCodeBehind: Json.NET writes these property names as they stand, so
    ''' the client reads IsSuccess, ClientMessage and ExportExcelFileList; the list is left unset on
    ''' failure and serializes as null.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
    End Class
    Public Class ExportExcelFileList
        ''' <summary>
        ''' Each entry holds a path such as "Temp/" plus the file name, and FileNmae is the property
        ''' name that appears in the JSON the client receives.
        ''' </summary>
        Public Property FileNmae As String
    End Class
#End Region

End Class
