' Code-behind for a page that raises work orders against project tasks for a contractor, or adds
' detail lines to an existing work order. Shared JSON web methods feed the client-side lists and
' check planned quantities: work order types, existing orders, states, tax schemes and TDS
' accounts. Postback handlers load a paged task grid and let the user pick a contractor rate for
' each row through a modal rate list. They can also copy the first row's settings to other rows.
' The grid row that opened the rate popup is remembered in ViewState until a rate is chosen.
' Saving validates the checked rows, totals their amounts per budget head, builds header and
' detail entities, and passes them with budget validate and consume delegates to the data layer in
' a single call.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Text
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports System.Web.HttpContext
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports AjaxControlToolkit
Imports HEntityFramework


''' <summary>
''' The page's postback handlers and SaveRecord read user and company names from Session. The Shared
''' web methods below cannot reach page controls or instance fields, so each one creates its own
''' data-layer object per call and works only from its parameters.
''' </summary>
Public Class RaiseWorkOrder
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents PageUpdateProgress As System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As System.Web.UI.WebControls.Panel
    Protected WithEvents ddlProject As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlContract As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabourCategory As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabour As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblWBSFilterInfo As System.Web.UI.WebControls.Label
    Protected WithEvents imgbtnWBSFilter As System.Web.UI.WebControls.ImageButton
    Protected WithEvents divWbsFilter As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SearchModalPopup1 As UserControls_SearchModalPopup
    Protected WithEvents WBSTreePopUp As WBSTreePopup
    Protected WithEvents UpdatePanel1 As System.Web.UI.UpdatePanel
    Protected WithEvents imgBtnLoadData As System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnReset As System.Web.UI.WebControls.Button
    Protected WithEvents pnlFilter As System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender3 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName As System.Web.UI.WebControls.Label
    Protected WithEvents pnlAddHead As System.Web.UI.WebControls.Panel
    Protected WithEvents modelPopWorkOrderList As AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents HiddenModalSearchPopupLink11 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents LinkButton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents gvWorkOrderList As System.Web.UI.WebControls.GridView
    Protected WithEvents div4 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Panel2 As System.Web.UI.WebControls.Panel
    Protected WithEvents ModalRatelistPopup As AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents HiddenModalSearchPopupLink As System.Web.UI.WebControls.HyperLink
    Protected WithEvents btnAddRate As System.Web.UI.WebControls.Button
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents gvContractorRateList As System.Web.UI.WebControls.GridView
    Protected WithEvents div1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The selected value decides what imgbtnApplyAll_Click copies from the first grid row to the
    ''' later rows. 0 copies all six settings. Each of 1 to 6 copies a single setting.
    ''' </summary>
    Protected WithEvents ddlApplyAll As System.Web.UI.WebControls.DropDownList
    Protected WithEvents imgbtnApplyAll As System.Web.UI.WebControls.Button
    Protected WithEvents GridViewPager As Pager
    Protected WithEvents gvWorkOrder As System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' BindGridView, SaveRecord and the rate-list handlers read the project, library, contractor,
    ''' labour, category, state, tax scheme and account choices from these hidden fields, not from
    ''' the dropdowns. Each field must therefore hold a value that Val, CInt or Convert.ToInt32 can
    ''' parse before those methods run.
    ''' </summary>
    Protected WithEvents hdLibNo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProjNo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProject As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractor As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourCategory As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourList As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdState As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWOTYpe As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' SaveRecord compares this with -1 to decide whether to insert a new header. Any other value
    ''' is converted with CInt and used as the number of the existing work order that receives the
    ''' new detail lines.
    ''' </summary>
    Protected WithEvents hdNewWoorder As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdTDS As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdTaxScheme As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWCTTDS As System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpPaymentSchedule As System.Web.UI.UpdatePanel
    Protected WithEvents ddlstateContractorwise As System.Web.UI.WebControls.DropDownList
    Protected WithEvents imgbtnGstRegistration As System.Web.UI.WebControls.Button
    Protected WithEvents GSTRegistration1 As UserControls_GSTRegistration
    Protected WithEvents ddlWoType As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlWO As System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkNewRevision As System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkNewWorkOrder As System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblWoNo As System.Web.UI.WebControls.Label
    Protected WithEvents txtWoDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator1 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents txtValidTill As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator2 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents txtCommencementDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator5 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator6 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents txtCompletionDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator7 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator8 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents txtMaxAdvance As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtMaxRetention As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlDeductTDS As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlServiceTaxScheme As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlWCTTDSAccount As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtWCTTDSOnPer As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtWorkOrderTitle As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRemark As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtInsuranceESI As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtLabourCessOn As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtLabourCess As System.Web.UI.WebControls.TextBox
    Protected WithEvents chkPFApplicability As System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtPFEmplPer As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPFEmprPer As System.Web.UI.WebControls.TextBox
    Protected WithEvents chkESIApplicability As System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtESIEmployee As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtESIEmployer As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnSave As System.Web.UI.WebControls.Button
    Protected WithEvents btnAddNew As System.Web.UI.WebControls.Button
    Protected WithEvents pnlAdd As System.Web.UI.WebControls.Panel

    Dim oblSearchBl As New BusinessLogicLayer.SearchBL()
    ''' <summary>
    ''' Script text gathered during one request. Page_PreRender appends SetChosen() and registers
    ''' the whole string once, so anything appended earlier in the request runs on the client before
    ''' that call.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

    ''' <summary>
    ''' Writes start, step and end markers during SaveRecord, so the log shows how far a failed save
    ''' got.
    ''' </summary>
    Private objLogger As New Logger

    ''' <summary>
    ''' Typed views of the current context's profile and application instance, obtained by casting
    ''' the objects the runtime supplies.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
    Protected Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
    End Sub
    ''' <summary>
    ''' Runs on every request, including partial postbacks from the update panels. SetChosen() is
    ''' therefore re-registered each time the page is rendered. The "ajax" key with addScriptTags
    ''' True wraps the text in a script block.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript + "SetChosen();"

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' Calls the base page's load logic before anything else. Any exception in the first-request
    ''' branch is logged with the user and company through ExceptionHandler and is not re-thrown.
    ''' </summary>
    Protected Overrides Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)

        Try

            If Not IsPostBack Then
                If Request.QueryString("LabourCat") IsNot Nothing Then
                    Dim strLabourCategoryId As String = Request.QueryString("LabourCat")
                    Dim strLabourCategoryStr As String = Request.QueryString("LabourCatText")

                End If
            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Central logging helper used by every catch block in the page. It prefixes the text with
    ''' "Raise Work Order", adds the session user and any extra info, and hands the exception to
    ''' Services.ErrorHandlingService.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)

        Try
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))

            ' The extra-info section is added only when the caller passed non-empty text. A null
            ' argument would throw here, and that exception is caught by the fallback below.
            If strAdditionalInfo.Length > 0 Then
                msg.Append("; Additional Info=" & strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "Raise Work Order" & msg.ToString())

        Catch exx As Exception
            ' If the logging service itself fails, the exception text is written straight into the
            ' response as a red heading, so the failure stays visible on the page.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exx.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Every web method here returns a String holding a hand-built JSON envelope. Success looks
    ''' like {"Result":"Success","Data":[...]} and failure like
    ''' {"Result":"Error","ErrorDesc":"..."}. Because the return type is String, the client receives
    ''' this JSON as text and must parse it itself.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetTDSAccountList(ByVal projNo As Integer) As String
        Try
            Dim dsBudget As New DataSet()
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtBudget As New DataTable
            ' GetTDSAccountList and GetWCTTDSAccountList make the same data-layer call with a
            ' second argument of 0. This method returns the second table of the result set and
            ' GetWCTTDSAccountList returns the first, so both depend on the data layer returning
            ' exactly that table order.
            dsBudget = dlWO.GetTDSandWCTTDSAccountList(Val(projNo), 0)
            ' JsonConvert writes a DataTable as an array of objects, one per row, with column
            ' names as keys. The array is spliced into the envelope as raw JSON, not quoted.
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dsBudget.Tables(1)) & "}"
        Catch ex As Exception
            ' ex.Message goes through the serializer so that quotes, backslashes and line breaks
            ' in it become a valid JSON string literal.
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    <WebMethod()> _
    Public Shared Function GetWCTTDSAccountList(ByVal projNo As Integer) As String
        Try
            Dim dsBudget As New DataSet()
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtBudget As New DataTable
            dsBudget = dlWO.GetTDSandWCTTDSAccountList(Val(projNo), 0)
            ' Table 0 of the same result set that GetTDSAccountList reads table 1 from.
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dsBudget.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetWOType() As String
        Try
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtWO As New DataTable
            dtWO = dlWO.GetWOType()
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dtWO) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    <WebMethod()> _
    Public Shared Function GetState(ByVal contractorid As Integer) As String
        Try
            Dim dlWO As New DataAccessLayer.SearchDL
            Dim dtWO As New DataTable
            dtWO = dlWO.GetStatewiseRegNos(contractorid)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dtWO) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetTaxContractorWise(ByVal contractorid As Integer) As String
        Try
            Dim dsBudget As New DataSet()
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtBudget As New DataTable

            dtBudget = dlWO.GetServiceTax_SchemeList(contractorid)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dtBudget) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetWOList(ByVal PRojNo As Integer, ByVal contractorid As Integer, ByVal WoType As Integer) As String
        Try
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtWO As New DataTable
            dtWO = dlWO.GetWOList(PRojNo, contractorid, WoType)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dtWO) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetWOListDetails(ByVal Wo As Integer) As String
        Try
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtWO As DataTable = dlWO.GetWOrkOrder(Wo)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dtWO) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other web methods, this returns plain text. An empty string means the quantity is
    ''' acceptable, and any other text is a message to show, including an exception message. It sums
    ''' WoQtyTechnical over earlier work orders for the task and labour in the project and rejects
    ''' the call when that sum plus the typed quantity exceeds the estimate.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function CheckPreviousWO(ByVal Task_No As Integer, ByVal Labour_No As Integer, ByVal Est_Qty As Double, ByVal txt_WOQty As Double, ByVal Project_Id As Integer) As String
        Try
            Dim dtdetails As New DataTable
            Dim dlworkrate As New DataAccessLayer.RaiseWorkOrderDL
            Dim Previous_Amt As Double = 0
            dtdetails = dlworkrate.GetWorkOrderListTaskWise(Task_No, Labour_No, Project_Id)
            If dtdetails.Rows.Count > 0 Then
                For Each dr As DataRow In dtdetails.Rows
                    ' Val returns 0 for text that does not start with a number, so a row whose
                    ' quantity cannot be read adds nothing to the running total.
                    Previous_Amt = Previous_Amt + Val(dr("WoQtyTechnical"))
                Next
            End If
            ' For example, with an estimate of 100 and earlier orders of 60 and 30, typing 15
            ' gives 105 > 100 and is rejected. Typing exactly 10 gives 100, which is allowed
            ' because the test is strictly greater than.
            If Previous_Amt + txt_WOQty > Est_Qty Then
                Return "Typed quantity along with previous work orders exceeds the estimated quantity. cannot proceed."
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Shows a SweetAlert-style popup by registering a swal() call as a startup script. The title
    ''' comes from the ModuleName app setting, the text is the message, and the icon type is "error"
    ''' or "success".
    ''' </summary>
    Protected Sub ShowMessage(ByVal strTitle As String, ByVal strMessagetype As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings.Item("ModuleName")
        ' The message is placed inside a single-quoted JavaScript literal. Backslashes are
        ' doubled, and line breaks and apostrophes are removed, so the generated script stays
        ' syntactically valid. A message such as "Can't save" is shown as "Cant save".
        strTitle = strTitle.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)

        Dim strCmdText As String
        ' The doubled braces are String.Format escapes, so they come out as the literal braces of
        ' the JavaScript object passed to swal.
        strCmdText = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, strTitle, strMessagetype)

        Dim stb As New StringBuilder
        stb.Append("<script language='javascript'>")
        stb.Append(strCmdText)
        stb.Append("</script>")
        ' Every call uses the same type and key, "showMessage", so only the first message
        ' registered during a request is emitted. Later ShowMessage calls in the same request have
        ' no effect.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", stb.ToString(), False)
    End Sub
    ''' <summary>
    ''' Loads one page of tasks into gvWorkOrder for the chosen project, labour, category and
    ''' optional WBS node. Table 0 of the result holds the page rows and table 1 the total row
    ''' count, which sizes the pager. Both imgBtnLoadData_Click and the pager's rebind event call
    ''' this method.
    ''' </summary>
    Private Sub BindGridView()
        Try
            Dim dsWorkOrder As New DataSet
            Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
            Dim wbsIdS As String = ""
            ' Without a selected WBS node the filter stays an empty string, which is passed to the
            ' data layer unchanged.
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                wbsIdS = WBSTreePopUp.SelectedNodeTreeId
            End If
            ' Converts the pager's current page into the page number the data layer expects, using
            ' the offset the pager itself reports.
            Dim PageNumber As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' CInt on hdLabourCategory throws when the field is empty. The exception is caught
            ' below, logged, and leaves the grid as it was.
            dsWorkOrder = dlWO.GetTaskListForWorkOrder(Val(hdProjNo.Value), Val(hdLabourList.Value), wbsIdS, CInt(hdLabourCategory.Value), PageNumber, GridViewPager.PagerDataContainerSize)

            GridViewPager.Visible = False
            Dim wbsCount As Integer = 0
            ' The first cell of table 1 is read as the total number of matching tasks. When that
            ' table has no rows the total stays 0.
            If Not dsWorkOrder.Tables(1) Is Nothing Then
                If dsWorkOrder.Tables(1).Rows.Count > 0 Then
                    wbsCount = dsWorkOrder.Tables(1).Rows(0)(0)
                End If
            End If
            ' Only when the current page has rows are the grid, the add panel and the pager shown.
            ' Otherwise the grid is bound to nothing and the pager stays hidden from the step
            ' above.
            If dsWorkOrder.Tables(0).Rows.Count > 0 Then
                GridViewPager.PagerRecordCount = wbsCount
                divGrid.Visible = True
                pnlAdd.Visible = True
                GridViewPager.Visible = True
                gvWorkOrder.DataSource = dsWorkOrder
                gvWorkOrder.DataBind()
                ' Puts the header row inside a thead element. Handlers that re-render this grid on
                ' later postbacks set the same property again.
                gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
                ' The page count is rounded up. For example, 45 tasks with a page size of 20 gives
                ' 2.25, so the pager allows 3 pages.
                Dim PageCount As Double = CDec(wbsCount) / GridViewPager.PagerDataContainerSize
                Dim TotalPage As Integer = Math.Ceiling(PageCount)
                GridViewPager.PagerMaxPageIndex = Math.Ceiling(PageCount)
                GridViewPager.Visible = True

            Else
                gvWorkOrder.DataSource = Nothing
                gvWorkOrder.DataBind()
            End If
            ' The save button is re-enabled after every bind, whether or not rows came back.
            btnSave.Enabled = True
        Catch ex As Exception
            Dim msg As New StringBuilder

            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Persists the checked grid rows as work order details. The first pass totals an amount per
    ''' budget head so the budget can be validated and consumed. The second pass builds one WODetail
    ''' per checked row. A new header is inserted when hdNewWoorder is -1; otherwise the details are
    ''' attached to the existing order. Afterwards the user-facing serial number is looked up and
    ''' reported. btnSave_Click performs the per-row input checks before calling this method.
    ''' </summary>
    Private Sub SaveRecord()
        Try
            Dim newWono As Integer = 0
            objLogger.WriteToFile("Save WO : Start")
            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim arrBudgetHeadIds As New ArrayList()
            objLogger.WriteToFile("Collect Budget Head Ids: Start")
            Dim lstBudget As New List(Of HEntityFramework.WBSBudgetTrans)

            ' First pass over the current page's rows. Only checked rows count, and each
            ' contributes one amount to the budget head stored in its hidden field.
            For Each row As GridViewRow In gvWorkOrder.Rows

                Dim chkSelect As CheckBox = DirectCast(row.FindControl("chkSelect"), CheckBox)

                If chkSelect.Checked = True Then
                    Dim ObjBudget As New HEntityFramework.WBSBudgetTrans
                    Dim txt_WOQty As TextBox = DirectCast(row.FindControl("txtWOQty"), TextBox)
                    Dim lblRate1 As LinkButton = DirectCast(row.FindControl("lblRate1"), LinkButton)
                    Dim hdfBudgetHeadId As HiddenField = DirectCast(row.FindControl("hdfBudgetHeadId"), HiddenField)

                    Dim lblTotalTax As Label = DirectCast(row.FindControl("lblTotalTax"), Label)

                    Dim txtServiceTaxPer As TextBox = DirectCast(row.FindControl("txtServiceTaxPer"), TextBox)
                    Dim txtSTOnPer As TextBox = DirectCast(row.FindControl("txtSTOnPer"), TextBox)
                    Dim txtVATOnPer As TextBox = DirectCast(row.FindControl("txtVATOnPer"), TextBox)
                    Dim txtVATPer As TextBox = DirectCast(row.FindControl("txtVATPer"), TextBox)


                    Dim servicetaxpercent As Double = 0
                    Dim VatOnpercent As Double = 0
                    Dim Vatpercent As Double = 0
                    Dim stOnpercent As Double = 0

                    ' Blank tax text is treated as 0. Val also yields 0 for text with no leading
                    ' number.
                    If txtSTOnPer.Text.Trim = String.Empty Then
                        servicetaxpercent = 0
                    Else
                        servicetaxpercent = Val(txtSTOnPer.Text)
                    End If

                    If txtVATOnPer.Text.Trim = String.Empty Then
                        VatOnpercent = 0
                    Else
                        VatOnpercent = Val(txtVATOnPer.Text)
                    End If

                    If txtVATPer.Text.Trim = String.Empty Then
                        Vatpercent = 0
                    Else
                        Vatpercent = Val(txtVATPer.Text)
                    End If

                    If txtServiceTaxPer.Text.Trim = String.Empty Then
                        stOnpercent = 0
                    Else
                        stOnpercent = Val(txtServiceTaxPer.Text)
                    End If
                    Dim AMount As Double
                    ' The base amount is quantity times the rate shown on the row's rate link. A
                    ' link still showing a non-numeric placeholder gives a rate of 0.
                    AMount = Val(Val(txt_WOQty.Text) * Val(lblRate1.Text))
                    ' Each tax adds base × percent × on-percent / 10,000, the 0.0001 factor. For
                    ' example, quantity 10 at rate 100 gives 1000. A 12.5% VAT on 40% adds 1000 ×
                    ' 12.5 × 40 × 0.0001 = 50, and a 15% service tax on 40% adds 60, giving 1110.
                    AMount = AMount + AMount * Val(Vatpercent) * Val(VatOnpercent) * 0.0001 + AMount * Val(stOnpercent) * Val(servicetaxpercent) * 0.0001

                    Dim TotalTax As Decimal = Nothing
                    ' A blank total-tax label counts as 0. Any other text must be a valid decimal,
                    ' or Convert.ToDecimal throws and the save stops in the catch block.
                    TotalTax = Convert.ToDecimal(IIf(lblTotalTax.Text.Trim = "", "0", lblTotalTax.Text.Trim))
                    ' The scheme-based total tax, filled in when a rate is chosen in the popup, is
                    ' added on top of the percentage taxes. The result is the row's budget amount.
                    AMount = AMount + Convert.ToDouble(TotalTax)

                    ObjBudget.BudgetHeaderId = Convert.ToInt32(hdfBudgetHeadId.Value)
                    ObjBudget.Amount = AMount


                    ' Amounts are merged by budget head, so each head appears in the list once.
                    ' For example, rows on heads 5, 7 and 5 with amounts 1000, 200 and 300 leave
                    ' two entries: head 5 with 1300 and head 7 with 200.
                    If lstBudget.Count = 0 Then
                        lstBudget.Add(ObjBudget)
                    Else
                        Dim blnBudgetFound As Boolean = False
                        For i As Integer = 0 To lstBudget.Count - 1
                            If lstBudget.Item(i).BudgetHeaderId = Convert.ToInt32(hdfBudgetHeadId.Value) Then
                                lstBudget.Item(i).Amount = lstBudget.Item(i).Amount + AMount
                                blnBudgetFound = True
                            End If
                        Next
                        If Not blnBudgetFound Then
                            lstBudget.Add(ObjBudget)
                        End If

                    End If
                End If
            Next
            Dim BudgetId As String = ""
            Dim budgetamt As String = ""
            Dim BStr As String = ","
            Dim bSB, bSBamt As New StringBuilder
            ' The heads and amounts are flattened into two parallel comma-separated strings in
            ' list order, such as "5,7" and "1300,200". Position i in one string matches position
            ' i in the other.
            For i As Integer = 0 To lstBudget.Count - 1
                bSB.Append(lstBudget(i).BudgetHeaderId).Append(BStr)
                bSBamt.Append(lstBudget(i).Amount).Append(BStr)
            Next
            ' With no checked rows, both strings stay empty. Otherwise the final trailing comma is
            ' cut off at its last index.
            If bSB.Length > 0 Then
                BudgetId = bSB.ToString()
                BudgetId = BudgetId.Remove(BudgetId.LastIndexOf(","))
                budgetamt = bSBamt.ToString()
                budgetamt = budgetamt.Remove(budgetamt.LastIndexOf(","))
            End If

            objLogger.WriteToFile("Collect Budget Head Ids: End")
            Dim objBudgetUtility As New BudgetUtility()
            ' Delegates to the shared budget validation and consumption routines. They are passed
            ' into the data-layer save so they run as part of that call rather than here.
            Dim funValBudget As New delValidateBudgetMultiple(AddressOf BudgetUtility.funValidateBudget)
            Dim funBudgetCon As New delConsumeBudgetMultiple(AddressOf BudgetUtility.funConsumeBudget)
            Dim oblBudget As New BudgetService.BudgetServices()
            Dim Is_BudgetLock As Boolean = False
            Dim intProjNo As Integer = 0
            intProjNo = Convert.ToInt32(hdProjNo.Value)
            ' Budget locking applies only when the project's configuration loads successfully and
            ' its lock mode is the work order mode. In every other case, including a failed
            ' lookup, the save runs with Is_BudgetLock False.
            Dim objBudgetConfig As BudgetService.BudgetLockResponse = oblBudget.GetBudgetConfig(intProjNo, True)
            If objBudgetConfig.IsSuccess AndAlso objBudgetConfig.Use_BudgetLock = BudgetService.EBudgetLock.WorkOrder Then
                Is_BudgetLock = True
            Else
                Is_BudgetLock = False
            End If

            ' -1 in hdNewWoorder selects a new header insert. Any other value is read as the
            ' existing work order number in the Else branch.
            If CDbl(hdNewWoorder.Value) = -1 Then
                objLogger.WriteToFile("Save WO : NEW WO")
                ''SAVE NEW RECORD
                Dim objwo As New HEntityFramework.WOHeaderDetail
                ' WO_No starts at 0 because the real number is known only after the insert returns
                ' it.
                objwo.WO_No = 0
                objwo.Contractor_Id = hdContractor.Value
                ' Dates are parsed with the current culture and re-formatted as yyyy/MM/dd text. A
                ' blank or unparseable date throws, and the outer catch shows the exception
                ' message.
                objwo.Wo_Date = Convert.ToDateTime(txtWoDate.Text).ToString("yyyy/MM/dd")
                objwo.ValidTill_Date = Convert.ToDateTime(txtValidTill.Text).ToString("yyyy/MM/dd")
                objwo.Project_Id = hdProjNo.Value
                objwo.WO_Status = 0
                objwo.Remark_Print = txtRemark.Text.Trim
                objwo.Remark = ""
                objwo.Category_id = hdLabourCategory.Value
                objwo.MatAmt = 0
                objwo.CommencementDate = Convert.ToDateTime(txtCommencementDate.Text).ToString("yyyy/MM/dd")
                objwo.CompletionDate = Convert.ToDateTime(txtCompletionDate.Text).ToString("yyyy/MM/dd")
                objwo.MaxAdv = Val(txtMaxAdvance.Text)
                objwo.WO_Title = txtWorkOrderTitle.Text.Trim
                ' Account, type, tax scheme and state are taken from hidden fields set by the
                ' page, not from the dropdown controls.
                objwo.TDSAC = hdTDS.Value
                objwo.WOType_Id = hdWOTYpe.Value
                objwo.MaxRet = Val(txtMaxRetention.Text)
                objwo.STS_Id = hdTaxScheme.Value
                objwo.WCT = hdWCTTDS.Value
                objwo.WCTPer = Val(txtWCTTDSOnPer.Text)
                objwo.UserName = Session("username")
                objwo.State_id = Val(hdState.Value)
                objwo.PF_Empl_Per = Val(txtPFEmplPer.Text)
                objwo.PF_Empr_Per = Val(txtPFEmprPer.Text)
                objwo.ESI_Empl_Per = Val(txtESIEmployee.Text)
                objwo.ESI_Empr_Per = Val(txtESIEmployer.Text)
                objwo.Labour_Cess_OnPer = Val(txtLabourCessOn.Text)
                objwo.Labour_Cess_Per = Val(txtLabourCess.Text)
                objwo.Insurance_Cess_Per = Val(txtInsuranceESI.Text)

                Dim lstworkorderDetail As New List(Of HEntityFramework.WODetail)


                ' Second pass over the same checked rows. Row order matches the first pass, but
                ' each row now becomes a detail entity instead of a budget total.
                For Each row As GridViewRow In gvWorkOrder.Rows

                    Dim chkSelect As CheckBox = DirectCast(row.FindControl("chkSelect"), CheckBox)
                    If chkSelect.Checked = True Then

                        Dim lblTask_No As Label = DirectCast(row.FindControl("lblTask_No"), Label)

                        Dim txtSTOnPer As TextBox = DirectCast(row.FindControl("txtSTOnPer"), TextBox)

                        Dim txtVATOnPer As TextBox = DirectCast(row.FindControl("txtVATOnPer"), TextBox)
                        Dim txtVATPer As TextBox = DirectCast(row.FindControl("txtVATPer"), TextBox)
                        Dim txtServiceTaxPer As TextBox = DirectCast(row.FindControl("txtServiceTaxPer"), TextBox)
                        Dim lblRate1 As LinkButton = DirectCast(row.FindControl("lblRate1"), LinkButton)
                        Dim txt_WOQty As TextBox = DirectCast(row.FindControl("txtWOQty"), TextBox)

                        Dim ddlPaymentSchedule As DropDownList = DirectCast(row.FindControl("ddlPaymentSchedule"), DropDownList)

                        Dim lblLabour_No As Label = DirectCast(row.FindControl("lblLabour_No"), Label)


                        Dim txtSpecification As TextBox = DirectCast(row.FindControl("txtSpecification"), TextBox)
                        Dim lblTaskStartDt As TextBox = DirectCast(row.FindControl("lblTaskStartDt"), TextBox)
                        Dim lblTaskFinishDt As TextBox = DirectCast(row.FindControl("lblTaskFinishDt"), TextBox)

                        Dim txtRetPer As TextBox = DirectCast(row.FindControl("txtRetPer"), TextBox)

                        Dim lblWoDetailID As Label = DirectCast(row.FindControl("lblWoDetailID"), Label)
                        Dim lblLRMDetail_Id As Label = DirectCast(row.FindControl("lblLRMDetail_Id"), Label)
                        Dim lblSelectedConversion_Factor As Label = DirectCast(row.FindControl("lblSelectedConversion_Factor"), Label)

                        Dim hdfBudgetHeadId As HiddenField = DirectCast(row.FindControl("hdfBudgetHeadId"), HiddenField)
                        Dim lblTotalTax As Label = DirectCast(row.FindControl("lblTotalTax"), Label)


                        Dim Work_No As Integer = 0


                        Dim objWORateDetails As New HEntityFramework.WODetail
                        ' newWono is still 0 at this point in the new-order branch, so every
                        ' detail carries work order number 0 when it is handed to the insert.
                        objWORateDetails.WO_No = newWono
                        objWORateDetails.WODetail_Id = 0
                        objWORateDetails.Labour_No = Val(lblLabour_No.Text)


                        Dim objWO_Qty As Decimal = Nothing
                        ' A quantity is stored only when the row has a selected rate-master detail
                        ' and a positive typed quantity. Otherwise Qty stays 0.
                        If (Val(lblLRMDetail_Id.Text) > 0 And Val(txt_WOQty.Text.Trim) > 0) Then

                            If Not String.IsNullOrEmpty(lblSelectedConversion_Factor.Text.Trim) And Val(lblSelectedConversion_Factor.Text.Trim) > 0 Then
                                ' The typed quantity is divided by the selected rate's conversion
                                ' factor and rounded to four decimals. For example, 25 with a
                                ' factor of 2.5 gives 10.0000. A blank factor divides by 1. A
                                ' factor whose text is present but evaluates to 0 or less matches
                                ' neither branch, so the quantity stays 0.
                                objWO_Qty = Format((Val(txt_WOQty.Text.Trim) / Val(lblSelectedConversion_Factor.Text.Trim)), "###.0000")
                            ElseIf String.IsNullOrEmpty(lblSelectedConversion_Factor.Text.Trim) And Val(lblSelectedConversion_Factor.Text.Trim) = 0 Then
                                objWO_Qty = Format((Val(txt_WOQty.Text.Trim) / Val("1")), "###.0000")
                            End If
                        End If

                        ' objWO_Qty is a Decimal that starts at Nothing, which is 0, so Val passes
                        ' either the computed quantity or 0.
                        objWORateDetails.Qty = Val(objWO_Qty)

                        objWORateDetails.Rate = Val(lblRate1.Text)
                        objWORateDetails.Specifications = txtSpecification.Text
                        objWORateDetails.Brand_Id = 0
                        objWORateDetails.Discount = 0
                        objWORateDetails.RMDetail_Id = Val(lblLRMDetail_Id.Text)
                        ' Brand, discount, status and the four rate and quantity variance flags
                        ' are fixed values for every detail raised from this page.
                        objWORateDetails.WODetail_Status = 2
                        objWORateDetails.Task_No = Val(lblTask_No.Text)
                        objWORateDetails.Retaintion = Val(txtRetPer.Text)
                        objWORateDetails.Work_Tax = Val(txtVATPer.Text)

                        objWORateDetails.Start_Date = Convert.ToDateTime(lblTaskStartDt.Text).ToString("yyyy/MM/dd")
                        objWORateDetails.Completion_date = Convert.ToDateTime(lblTaskFinishDt.Text).ToString("yyyy/MM/dd")
                        objWORateDetails.STax = Val(txtServiceTaxPer.Text)
                        objWORateDetails.VATOnPer = Val(txtVATOnPer.Text)
                        objWORateDetails.STOnPer = Val(txtSTOnPer.Text)
                        objWORateDetails.VATONRateVar = 1
                        objWORateDetails.VATONQtyVar = 1
                        objWORateDetails.STONRateVar = 1
                        objWORateDetails.STONQtyVar = 1
                        objWORateDetails.UsrNm = Session("username")
                        objWORateDetails.CompNm = Session("compname")
                        ' The payment schedule template ID comes from the row's dropdown.
                        ' btnSave_Click has already rejected the "--Select--" value of 0.
                        objWORateDetails.PaymentSchedule = ddlPaymentSchedule.SelectedValue
                        objWORateDetails.GUID = SessionManager.GUID
                        objWORateDetails.BudgetHeadId = Convert.ToInt32(hdfBudgetHeadId.Value)
                        objWORateDetails.TotalTax = Convert.ToDecimal(IIf(lblTotalTax.Text.Trim = "", "0", lblTotalTax.Text.Trim))
                        objwo.WODetailList.Add(objWORateDetails)

                    End If
                Next
                objLogger.WriteToFile("Save WO : WO Class Object Ready")
                ' The comma-separated head and amount strings built in the first pass travel on
                ' the header for the data layer's budget delegates.
                objwo.BudgetHeadId = BudgetId
                objwo.BudgetAmount = budgetamt

                ' Header, details, budget delegates and lock flag go to the data layer in one
                ' call. The returned text is "Fail", a new work order number, or an error message.
                Dim Response As String = dlWo.WOHeaderDetailInsertWithTransaction(objwo, funValBudget, funBudgetCon, Is_BudgetLock)
                If Response = "Fail" Then
                    ShowMessage("Work Order Not Saved Successfully!!!", "error")
                    Exit Sub
                ElseIf Response.Length < 8 Then
                    ' The new number is kept in ViewState and also in newWono, which the
                    ' serial-number lookup below uses.
                    Me.ViewState("NewWorkOrder") = Response
                    newWono = Convert.ToInt32(Response)
                    objLogger.WriteToFile("Save WO : WO Generated with")
                    ' Sends the submitted-for-approval alert only when that event is enabled. The
                    ' project, the new work order number and the session user ID identify it.
                    If (Services.CheckVaildEvent(EventList.WO_Submitted_Completed_For_Approval)) Then
                        Dim alrt As New AlertService.Service1
                        alrt.SendEventAlerts(EventList.WO_Submitted_Completed_For_Approval, Val(hdProjNo.Value), newWono.ToString, Session("UserId"))
                    End If
                    objLogger.WriteToFile("Save WO : SendEventAlerts done")
                    Dim objDL1 As New WODL()
                    ' Workflow settings are looked up by the session GUID. A WorkFlow value of 1
                    ' in the first row triggers an extra intimation alert. A null or empty result
                    ' sends nothing more.
                    Dim dtWorkFlow As DataTable = objDL1.GetWorkFlowDetail(SessionManager.GUID)
                    If Not IsNothing(dtWorkFlow) Then
                        If dtWorkFlow.Rows.Count > 0 Then
                            If dtWorkFlow.Rows(0)("WorkFlow") = 1 Then
                                objLogger.WriteToFile("Save WO : Workflow Exist")

                                Dim alrt1 As New AlertService.Service1
                                alrt1.SendEventAlerts(EventList.WO_Submitted_Completed_For_Approval_Workflow_Intimation, Val(hdProjNo.Value), newWono.ToString, Session("UserId"))
                            Else
                                objLogger.WriteToFile("Save WO : Workflow NOT Exist")
                            End If
                        End If
                    End If
                Else
                    ShowMessage(Response, "error")
                    Exit Sub
                End If
            Else
                ' Existing-order branch. The detail entities are built the same way as above,
                ' except that WO_No is the existing number taken from hdNewWoorder.
                newWono = CInt(hdNewWoorder.Value)
                Dim lstworkorderDetail2 As New HEntityFramework.WOHeaderDetail

                lstworkorderDetail2.BudgetHeadId = BudgetId
                lstworkorderDetail2.BudgetAmount = budgetamt
                ' Mirrors the new-order loop field for field. A change to how a detail is built
                ' has to be made in both loops, or new and existing orders will be stored
                ' differently.
                For Each row As GridViewRow In gvWorkOrder.Rows

                    Dim chkSelect As CheckBox = DirectCast(row.FindControl("chkSelect"), CheckBox)
                    If chkSelect.Checked = True Then
                        Dim lblTask_No As Label = DirectCast(row.FindControl("lblTask_No"), Label)

                        Dim txtSTOnPer As TextBox = DirectCast(row.FindControl("txtSTOnPer"), TextBox)

                        Dim txtVATOnPer As TextBox = DirectCast(row.FindControl("txtVATOnPer"), TextBox)
                        Dim txtVATPer As TextBox = DirectCast(row.FindControl("txtVATPer"), TextBox)
                        Dim txtServiceTaxPer As TextBox = DirectCast(row.FindControl("txtServiceTaxPer"), TextBox)
                        Dim lblRate1 As LinkButton = DirectCast(row.FindControl("lblRate1"), LinkButton)
                        Dim txt_WOQty As TextBox = DirectCast(row.FindControl("txtWOQty"), TextBox)

                        Dim ddlPaymentSchedule As DropDownList = DirectCast(row.FindControl("ddlPaymentSchedule"), DropDownList)

                        Dim lblLabourNo As Label = DirectCast(row.FindControl("lblLabour_No"), Label)


                        Dim txtSpecification As TextBox = DirectCast(row.FindControl("txtSpecification"), TextBox)
                        Dim lblTaskStartDt As TextBox = DirectCast(row.FindControl("lblTaskStartDt"), TextBox)
                        Dim lblTaskFinishDt As TextBox = DirectCast(row.FindControl("lblTaskFinishDt"), TextBox)

                        Dim txtRetPer As TextBox = DirectCast(row.FindControl("txtRetPer"), TextBox)

                        Dim lblWoDetailID As Label = DirectCast(row.FindControl("lblWoDetailID"), Label)
                        Dim lblLRMDetail_Id As Label = DirectCast(row.FindControl("lblLRMDetail_Id"), Label)
                        Dim lblSelectedConversion_Factor As Label = DirectCast(row.FindControl("lblSelectedConversion_Factor"), Label)

                        Dim hdfBudgetHeadId As HiddenField = DirectCast(row.FindControl("hdfBudgetHeadId"), HiddenField)
                        Dim lblTotalTax As Label = DirectCast(row.FindControl("lblTotalTax"), Label)

                        Dim Work_No As Integer = 0


                        Dim objWORateDetails2 As New HEntityFramework.WODetail
                        objWORateDetails2.WO_No = newWono
                        objWORateDetails2.WODetail_Id = 0
                        objWORateDetails2.Labour_No = Val(lblLabourNo.Text)


                        Dim objNWO_Qty As Decimal = Nothing
                        If (Val(lblLRMDetail_Id.Text) > 0 And Val(txt_WOQty.Text.Trim) > 0) Then

                            If Not String.IsNullOrEmpty(lblSelectedConversion_Factor.Text.Trim) And Val(lblSelectedConversion_Factor.Text.Trim) > 0 Then
                                objNWO_Qty = Format((Val(txt_WOQty.Text.Trim) / Val(lblSelectedConversion_Factor.Text.Trim)), "###.0000")
                            ElseIf String.IsNullOrEmpty(lblSelectedConversion_Factor.Text.Trim) And Val(lblSelectedConversion_Factor.Text.Trim) = 0 Then
                                objNWO_Qty = Format((Val(txt_WOQty.Text.Trim) / Val("1")), "###.0000")
                            End If
                        End If

                        objWORateDetails2.Qty = Val(objNWO_Qty)

                        objWORateDetails2.Rate = Val(lblRate1.Text)
                        objWORateDetails2.Specifications = txtSpecification.Text
                        objWORateDetails2.Brand_Id = 0
                        objWORateDetails2.Discount = 0
                        objWORateDetails2.RMDetail_Id = Val(lblLRMDetail_Id.Text)
                        objWORateDetails2.WODetail_Status = 2
                        objWORateDetails2.Task_No = Val(lblTask_No.Text)
                        objWORateDetails2.Retaintion = Val(txtRetPer.Text)
                        objWORateDetails2.Work_Tax = Val(txtVATPer.Text)

                        objWORateDetails2.Start_Date = Convert.ToDateTime(lblTaskStartDt.Text).ToString("yyyy/MM/dd")
                        objWORateDetails2.Completion_date = Convert.ToDateTime(lblTaskFinishDt.Text).ToString("yyyy/MM/dd")
                        objWORateDetails2.STax = Val(txtServiceTaxPer.Text)
                        objWORateDetails2.VATOnPer = Val(txtVATOnPer.Text)
                        objWORateDetails2.STOnPer = Val(txtSTOnPer.Text)
                        objWORateDetails2.VATONRateVar = 1
                        objWORateDetails2.VATONQtyVar = 1
                        objWORateDetails2.STONRateVar = 1
                        objWORateDetails2.STONQtyVar = 1
                        objWORateDetails2.UsrNm = Session("username")
                        objWORateDetails2.CompNm = Session("compname")
                        objWORateDetails2.PaymentSchedule = ddlPaymentSchedule.SelectedValue
                        objWORateDetails2.GUID = SessionManager.GUID
                        objWORateDetails2.BudgetHeadId = Convert.ToInt32(hdfBudgetHeadId.Value)
                        objWORateDetails2.TotalTax = Convert.ToDecimal(IIf(lblTotalTax.Text.Trim = "", "0", lblTotalTax.Text.Trim))
                        lstworkorderDetail2.WODetailList.Add(objWORateDetails2)
                    End If

                Next

                'UPDATE TO EXISTING RECORDS
                Dim Response As String = dlWo.WODetailInsertWithTransaction(lstworkorderDetail2, chkNewRevision.Checked, newWono, Now.Date, txtRemark.Text.Trim, Session("username"), funValBudget, funBudgetCon, Is_BudgetLock)
                If Response = "Fail" Then
                    ShowMessage("Work Order Not Saved Successfully!!!", "error")
                    Exit Sub
                ElseIf Response.Length < 8 Then

                Else
                    ShowMessage(Response, "error")
                    Exit Sub
                End If

            End If

            ' The internal number is shown first and then replaced by WO_SrNo when the lookup
            ' returns a row. The serial number is also kept in Session for the message below.
            lblWoNo.Text = newWono
            Dim dtWO As New DataTable
            dtWO = dlWo.GetWOSrNo(newWono)

            If dtWO.Rows.Count > 0 Then
                lblWoNo.Text = dtWO.Rows(0)("WO_SrNo").ToString
                Session("srWono") = dtWO.Rows(0)("WO_SrNo").ToString
            End If
            ' The outcome message depends on whether Session holds a serial number.
            If Session("srWono") Is Nothing Then
                ShowMessage("Work Order Not Saved Successfully!!!", "error")
            Else
                objLogger.WriteToFile("Save WO : All Operation done successfully of WO No: " & newWono.ToString() & " AND WO Srno : " & Session("srWono").ToString())
                ShowMessage("Work Order Saved Successfully!!! WO No.:" & Session("srWono").ToString(), "success")
            End If
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ShowMessage(ex.Message, "error")
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Opens the GST registration control for the current contractor. Fixed search type and
    ''' reference type values are set before ShowGST is called.
    ''' </summary>
    Protected Sub ShowGSTRegister(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnGstRegistration.Click
        Try
            GSTRegistration1.SearchRef_Id = hdContractor.Value
            GSTRegistration1.SearchType = 3
            GSTRegistration1.SearchRef_Type = 2

            GSTRegistration1.ShowGST()
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Clears and hides the task grid before opening the WBS tree. A later load then reflects
    ''' whatever node is picked.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnWBSFilter.Click
        Try
            gvWorkOrder.DataSource = Nothing
            gvWorkOrder.DataBind()

            divGrid.Visible = False
            pnlAdd.Visible = False

            ' The tree is built for the project in hdProjNo. An empty field becomes 0 through Val.
            WBSTreePopUp.InitiateWBSTree(Val(hdProjNo.Value))

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Only the label text changes when a node is chosen. BindGridView reads SelectedNodeTreeId
    ''' from the popup on the next load.
    ''' </summary>
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected
        Try
            lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Each load starts from the pager's initial page size and first page, binds the grid, and then
    ''' rebuilds the pager links. Afterwards the results panel is expanded and the filter panel
    ''' collapsed.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(sender As Object, e As EventArgs) Handles imgBtnLoadData.Click
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGridView()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            CollapsiblePanelExtender3.Collapsed = False
            ' Both the server-side Collapsed flag and ClientState are set so the client-side panel
            ' opens in the same state after the postback.
            CollapsiblePanelExtender3.ClientState = False

            CollapsiblePanelExtender1.Collapsed = True
            CollapsiblePanelExtender1.ClientState = True
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checking "new work order" disables the existing-order list and resets its selection to value
    ''' 0. Unchecking re-enables the list without restoring the earlier choice.
    ''' </summary>
    Protected Sub chkNewWorkOrder_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewWorkOrder.CheckedChanged
        Try
            If chkNewWorkOrder.Checked Then
                ddlWO.Enabled = False
                If Not ddlWO.SelectedValue Is Nothing Then
                    ddlWO.SelectedValue = 0
                End If
            Else
                ddlWO.Enabled = True
            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try

        ' This runs outside the Try block. It needs gvWorkOrder to have a header row, which exists
        ' once the grid has been bound.
        gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
    End Sub

    ''' <summary>
    ''' Validates the checked rows before SaveRecord runs. At least one row must be checked. Each
    ''' checked row needs a non-zero quantity, a real rate, and a payment schedule. The first
    ''' failing row stops the save with a message.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim SelectFlag As Boolean = False

            For Each row As GridViewRow In gvWorkOrder.Rows
                Dim chkSelect As CheckBox = DirectCast(row.FindControl("chkSelect"), CheckBox)
                If chkSelect.Checked = True Then
                    SelectFlag = True
                End If
            Next

            If SelectFlag = False Then
                ShowMessage("Please Select Record", "error")
                Exit Sub
            End If

            For Each row As GridViewRow In gvWorkOrder.Rows

                Dim chkSelect As CheckBox = DirectCast(row.FindControl("chkSelect"), CheckBox)
                If chkSelect.Checked = True Then

                    Dim ddlPaymentSchedule As DropDownList = DirectCast(row.FindControl("ddlPaymentSchedule"), DropDownList)
                    Dim txt_WOQty As TextBox = DirectCast(row.FindControl("txtWOQty"), TextBox)
                    Dim lblRate As LinkButton = DirectCast(row.FindControl("lblRate1"), LinkButton)
                    Dim hdfBudgetHeadId As HiddenField = DirectCast(row.FindControl("hdfBudgetHeadId"), HiddenField)
                    ' Val treats blank or non-numeric quantity text as 0, so such rows are
                    ' rejected here too.
                    If Val(txt_WOQty.Text) = 0 Then
                        ShowMessage("Please enter work order quantity", "error")
                        Exit Sub

                    End If
                    ' "Select Rate" is the placeholder that lblRate1_OnClick puts on the link. A
                    ' row whose rate was cleared and not re-picked cannot be saved.
                    If Val(lblRate.Text) = 0 Or lblRate.Text = "Select Rate" Then
                        ShowMessage("Invalid rate list", "error")
                        Exit Sub
                    End If

                    ' 0 is the "--Select--" item that gvWorkOrder_RowDataBound inserts at the top
                    ' of every payment schedule list.
                    If ddlPaymentSchedule.SelectedValue = 0 Then
                        ShowMessage("Please Select payment schedule", "error")
                        Exit Sub
                    End If



                    Dim lblTask_No As Label = DirectCast(row.FindControl("lblTask_No"), Label)

                    Dim txtSTOnPer As TextBox = DirectCast(row.FindControl("txtSTOnPer"), TextBox)

                    Dim txtVATOnPer As TextBox = DirectCast(row.FindControl("txtVATOnPer"), TextBox)
                    Dim txtVATPer As TextBox = DirectCast(row.FindControl("txtVATPer"), TextBox)
                    Dim txtServiceTaxPer As TextBox = DirectCast(row.FindControl("txtServiceTaxPer"), TextBox)

                    Dim servicetaxpercent As Double = 0
                    Dim VatOnpercent As Double = 0
                    Dim Vatpercent As Double = 0
                    Dim stOnpercent As Double = 0

                    If txtSTOnPer.Text.Trim = String.Empty Then
                        servicetaxpercent = 0
                    Else
                        servicetaxpercent = Val(txtSTOnPer.Text)
                    End If

                    If txtVATOnPer.Text.Trim = String.Empty Then
                        VatOnpercent = 0
                    Else
                        VatOnpercent = Val(txtVATOnPer.Text)
                    End If

                    If txtVATPer.Text.Trim = String.Empty Then
                        Vatpercent = 0
                    Else
                        Vatpercent = Val(txtVATPer.Text)
                    End If

                    If txtServiceTaxPer.Text.Trim = String.Empty Then
                        stOnpercent = 0
                    Else
                        stOnpercent = Val(txtServiceTaxPer.Text)
                    End If
                    Dim WoDetailAMount As Double
                    WoDetailAMount = Val(Val(txt_WOQty.Text) * Val(lblRate.Text))
                    WoDetailAMount = WoDetailAMount + WoDetailAMount * Val(Vatpercent) * Val(VatOnpercent) * 0.0001 + WoDetailAMount * Val(stOnpercent) * Val(servicetaxpercent) * 0.0001


                End If
            Next

            ' The buttons are re-enabled after SaveRecord whether it succeeded or showed an error,
            ' because SaveRecord reports failures through messages instead of exceptions.
            SaveRecord()
            btnAddNew.Enabled = True
            btnSave.Enabled = True

        Catch ex As Exception
            Dim msg As New StringBuilder
            ShowMessage(ex.Message, "error")
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub


    ''' <summary>
    ''' Fires when a row's rate-head dropdown changes. It clears that row's rate and opens the
    ''' contractor rate popup, filtered by the chosen head.
    ''' </summary>
    Protected Sub ddlRateList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtLabourRateHead As New DataTable
            Dim ddlRate As DropDownList = CType(sender, DropDownList)
            Dim grdrow As GridViewRow = CType(ddlRate.NamingContainer, GridViewRow)
            Dim lblLabour_No As Label = DirectCast(grdrow.FindControl("lblLabour_No"), Label)
            Dim lblRate1 As LinkButton = DirectCast(grdrow.FindControl("lblRate1"), LinkButton)

            lblRate1.Text = ""
            ViewState("gvRowIndex") = Nothing
            ' The row index links the popup back to this grid row. rbtnSelect_OnCheckedChanged
            ' reads it to decide which row receives the chosen rate.
            ViewState("gvRowIndex") = grdrow.RowIndex

            ' CInt on the selected value relies on the blank first item having value 0, as added
            ' in gvWorkOrder_RowDataBound.
            dtLabourRateHead = dlWo.GetContractorRateList(Val(hdLibNo.Value), Val(lblLabour_No.Text), CInt(ddlRate.SelectedValue), Val(hdContractor.Value))

            gvContractorRateList.DataSource = dtLabourRateHead
            gvContractorRateList.DataBind()

            gvContractorRateList.HeaderRow.TableSection = TableRowSection.TableHeader
            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
            ModalRatelistPopup.Show()

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Sends the user to the labour rate master page with the current category, labour and
    ''' contractor in the query string. That lets a missing rate be added there.
    ''' </summary>
    Protected Sub btnAddRate_Click(sender As Object, e As EventArgs) Handles btnAddRate.Click

        Response.Redirect("LabourRateMaster.aspx?LabourCat=" & hdLabourCategory.Value & "&LabourCatText=" & ddlLabourCategory.SelectedItem.Text & "&Labour=" & hdLabourList.Value & "&LabourText=" & ddlLabour.SelectedItem.ToString() & "&Contractor=" & Val(hdContractor.Value))

    End Sub

    ''' <summary>
    ''' Fills the previous-work-orders popup grid for one task and labour. The third filter is
    ''' hdLibNo, so it must be set before the row command that calls this method.
    ''' </summary>
    Private Sub GetWorkOrderListTaskWise(ByVal task_no As Integer, ByVal Labour_No As Integer)
        Try
            Dim dlworkrate As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtdetails As New DataTable

            dtdetails = dlworkrate.GetWorkOrderListTaskWise(task_no, Labour_No, Val(hdLibNo.Value))

            gvWorkOrderList.DataSource = dtdetails
            gvWorkOrderList.DataBind()

            gvWorkOrderList.HeaderRow.TableSection = TableRowSection.TableHeader
            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Copies values from the first row of the current grid page to every later row on that page.
    ''' The ddlApplyAll value chooses which setting is copied: retention, service tax, service tax
    ''' on, VAT, VAT on, or payment schedule, or all of them when 0. Rows on other pages are not
    ''' changed.
    ''' </summary>
    Protected Sub imgbtnApplyAll_Click(sender As Object, e As EventArgs) Handles imgbtnApplyAll.Click
        Try
            Dim value As Integer = 0
            Dim RetPer As String = ""
            Dim ServiceTaxPer As String = ""
            Dim STOnPer As String = ""
            Dim VATPer As String = ""
            Dim VATOnPer As String = ""
            Dim PaymentSchedule As String = ""

            For Each row As GridViewRow In gvWorkOrder.Rows

                Dim txtRetperNew As TextBox = DirectCast(row.FindControl("txtRetPer"), TextBox)
                Dim txtServiceTaxPerNew As TextBox = DirectCast(row.FindControl("txtServiceTaxPer"), TextBox)


                Dim txtSTOnPerNew As TextBox = DirectCast(row.FindControl("txtSTOnPer"), TextBox)
                Dim txtVATPerNew As TextBox = DirectCast(row.FindControl("txtVATPer"), TextBox)
                Dim txtVATOnPerNew As TextBox = DirectCast(row.FindControl("txtVATOnPer"), TextBox)
                Dim ddlPaymentScheduleNew As DropDownList = DirectCast(row.FindControl("ddlPaymentSchedule"), DropDownList)


                ' The first row only supplies the template values, and the flag makes every later
                ' row a target. For example, with ddlApplyAll at 1 and a first-row retention of 5,
                ' each later row's retention becomes 5.
                If value = 0 Then
                    value = 1

                    RetPer = txtRetperNew.Text
                    ServiceTaxPer = txtServiceTaxPerNew.Text

                    STOnPer = txtSTOnPerNew.Text
                    VATPer = txtVATPerNew.Text
                    VATOnPer = txtVATOnPerNew.Text
                    PaymentSchedule = ddlPaymentScheduleNew.SelectedValue.ToString


                Else
                    If ddlApplyAll.SelectedValue = 0 Then 'apply to all
                        txtRetperNew.Text = RetPer
                        txtServiceTaxPerNew.Text = ServiceTaxPer

                        txtSTOnPerNew.Text = STOnPer
                        txtVATPerNew.Text = VATPer
                        txtVATOnPerNew.Text = VATOnPer
                        ' The first row's selected schedule must also exist in each target row's
                        ' list. Every row's list is bound from the same template query.
                        ddlPaymentScheduleNew.SelectedValue = Convert.ToInt32(PaymentSchedule)

                    ElseIf ddlApplyAll.SelectedValue = 1 Then 'ret%
                        txtRetperNew.Text = RetPer
                    ElseIf ddlApplyAll.SelectedValue = 2 Then 'ServiceTaxPer
                        txtServiceTaxPerNew.Text = ServiceTaxPer

                    ElseIf ddlApplyAll.SelectedValue = 3 Then 'Service Tax On %
                        txtSTOnPerNew.Text = STOnPer

                    ElseIf ddlApplyAll.SelectedValue = 4 Then 'Vat %
                        txtVATPerNew.Text = VATPer
                    ElseIf ddlApplyAll.SelectedValue = 5 Then
                        txtVATOnPerNew.Text = VATOnPer
                    ElseIf ddlApplyAll.SelectedValue = 6 Then
                        ddlPaymentScheduleNew.SelectedValue = Convert.ToInt32(PaymentSchedule)

                    End If
                End If
            Next
            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid when the pager changes page. The edit index is cleared first so no row
    ''' comes back in edit mode.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvWorkOrder.EditIndex = -1
            BindGridView()
        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Handles the "WODetails" row command. It loads the earlier work orders for that row's task
    ''' and labour, then shows them in a modal. Other command names are ignored.
    ''' </summary>
    Protected Sub gvWorkOrder_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gvWorkOrder.RowCommand
        Try
            If e.CommandName = "WODetails" Then
                Dim gvr As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim lblTask_No As Label = DirectCast(gvr.FindControl("lblTask_No"), Label)
                Dim lblLabour_No As Label = DirectCast(gvr.FindControl("lblLabour_No"), Label)

                GetWorkOrderListTaskWise(Val(lblTask_No.Text), Val(lblLabour_No.Text))

                modelPopWorkOrderList.Show()
            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Prepares each task row as it is bound. It fills the payment schedule and rate-head lists and
    ''' shows the quantity already ordered. It also defaults the order quantity to what remains of
    ''' the estimate. Each data row makes three data-layer calls.
    ''' </summary>
    Protected Sub gvWorkOrder_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvWorkOrder.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then

                Dim ddlPaymentSchedule As DropDownList = DirectCast(e.Row.FindControl("ddlPaymentSchedule"), DropDownList)
                Dim ddlRate As DropDownList = DirectCast(e.Row.FindControl("ddlRateList"), DropDownList)
                Dim lblTotalAppr As Label = DirectCast(e.Row.FindControl("lblTotalApprovedQty"), Label)
                Dim dlWO As New DataAccessLayer.RaiseWorkOrderDL
                Dim dtLabourTaskQty As New DataTable
                Dim dtPaymentSchedule As New DataTable
                Dim dtLabourRateHead As New DataTable

                Dim lblTask_No As Label = DirectCast(e.Row.FindControl("lblTask_No"), Label)

                Dim lblLabour_No As Label = DirectCast(e.Row.FindControl("lblLabour_No"), Label)
                Dim lblEstQty As Label = DirectCast(e.Row.FindControl("lblEstQty"), Label)
                Dim txt_WOQty As TextBox = DirectCast(e.Row.FindControl("txtWOQty"), TextBox)

                ' The template list depends only on the session GUID. The same list is fetched
                ' again for every row.
                dtPaymentSchedule = dlWO.GetPaymentScheduleTemplateList(SessionManager.GUID)

                If dtPaymentSchedule.Rows.Count > 0 Then
                    ddlPaymentSchedule.DataSource = dtPaymentSchedule
                    ddlPaymentSchedule.DataTextField = dtPaymentSchedule.Columns("T_name").ToString()
                    ddlPaymentSchedule.DataValueField = dtPaymentSchedule.Columns("T_Id").ToString()
                    ddlPaymentSchedule.DataBind()
                    ' A "--Select--" item with value 0 is placed first and selected. btnSave_Click
                    ' rejects that value, so the user must pick a schedule for every saved row.
                    Dim li As New ListItem()
                    li.Value = 0
                    li.Text = "--Select--" 'Header Name for your dropdown
                    ddlPaymentSchedule.Items.Insert(0, li)
                    ddlPaymentSchedule.SelectedValue = 0

                End If
                ' The rate-head list gets a blank first item with value 0 only when the query
                ' returns rows. An empty result leaves the dropdown without items.
                dtLabourRateHead = dlWO.GetLRMHeader()

                If dtLabourRateHead.Rows.Count > 0 Then
                    ddlRate.DataSource = dtLabourRateHead
                    ddlRate.DataTextField = dtLabourRateHead.Columns("LRM_name").ToString()
                    ddlRate.DataValueField = dtLabourRateHead.Columns("LRM_Id").ToString()
                    ddlRate.DataBind()
                    Dim li As New ListItem()
                    li.Value = 0
                    li.Text = " " 'Header Name for your dropdown
                    ddlRate.Items.Insert(0, li)
                    ddlRate.SelectedValue = 0

                End If


                Dim dtTaskQty As New DataTable
                Dim TotalApprovedQty As Double = 0

                ' Earlier quantities come from WoQtyTechnical of the earlier work orders for this
                ' task and labour.
                dtTaskQty = dlWO.GetWorkOrderListTaskWise(Val(lblTask_No.Text), Val(lblLabour_No.Text), Val(hdLibNo.Value))

                If dtTaskQty.Rows.Count > 0 Then
                    For Each dr As DataRow In dtTaskQty.Rows
                        TotalApprovedQty = TotalApprovedQty + Val(dr("WoQtyTechnical"))
                    Next
                End If


                lblTotalAppr.Text = Val(TotalApprovedQty)

                ' For example, an estimate of 100 with 90 already ordered defaults the quantity
                ' box to 10. If more than the estimate has been ordered, the default is negative.
                txt_WOQty.Text = Val(lblEstQty.Text) - Val(lblTotalAppr.Text)


            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contractor rate popup for the row's labour without a rate-head filter. It clears
    ''' the row's rate and records the row index, as the rate-head dropdown handler does.
    ''' </summary>
    Protected Sub lnkRateList_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtLabourRateHead As New DataTable
            Dim lnkRate As LinkButton = CType(sender, LinkButton)
            Dim grdrow As GridViewRow = CType(lnkRate.NamingContainer, GridViewRow)
            Dim lblLabour_No As Label = DirectCast(grdrow.FindControl("lblLabour_No"), Label)
            Dim lblRate1 As LinkButton = DirectCast(grdrow.FindControl("lblRate1"), LinkButton)

            lblRate1.Text = ""
            ViewState("gvRowIndex") = Nothing
            ViewState("gvRowIndex") = grdrow.RowIndex

            dtLabourRateHead = dlWo.GetContractorRateList1(Val(hdLibNo.Value), lblLabour_No.Text, Val(hdContractor.Value))

            gvContractorRateList.DataSource = dtLabourRateHead
            gvContractorRateList.DataBind()

            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
            gvContractorRateList.HeaderRow.TableSection = TableRowSection.TableHeader
            ModalRatelistPopup.Show()

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Same popup as lnkRateList_Click, but it also resets the row's rate to the "Select Rate"
    ''' placeholder and clears the tax scheme, total tax and their hidden values. Until a new rate
    ''' is chosen, the row fails the rate check in btnSave_Click.
    ''' </summary>
    Protected Sub lblRate1_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtLabourRateHead As New DataTable
            Dim lblRate1 As LinkButton = CType(sender, LinkButton)

            Dim grdrow As GridViewRow = CType(lblRate1.NamingContainer, GridViewRow)

            Dim lblLabourNo As Label = DirectCast(grdrow.FindControl("lblLabour_No"), Label)
            Dim lblRate As LinkButton = DirectCast(grdrow.FindControl("lblRate1"), LinkButton)
            Dim lblTaxSchemeName As LinkButton = DirectCast(grdrow.FindControl("lnkTaxSchemeName"), LinkButton)
            Dim lblTotalTax As Label = DirectCast(grdrow.FindControl("lblTotalTax"), Label)
            Dim hdfSelectedTotalTax As HiddenField = DirectCast(grdrow.FindControl("hdfSelectedTotalTax"), HiddenField)
            Dim hdfSelectedTax_Scheme_Id As HiddenField = DirectCast(grdrow.FindControl("hdfSelectedTax_Scheme_Id"), HiddenField)

            lblRate.Text = "Select Rate"
            lblTaxSchemeName.Text = ""
            lblTotalTax.Text = ""
            hdfSelectedTotalTax.Value = "0"
            ' The hidden fields are reset to "0" rather than left blank, so anything reading them
            ' later still gets a numeric value.
            hdfSelectedTax_Scheme_Id.Value = "0"

            ViewState("gvRowIndex") = Nothing
            ViewState("gvRowIndex") = grdrow.RowIndex

            dtLabourRateHead = dlWo.GetContractorRateList1(Val(hdLibNo.Value), lblLabourNo.Text, Val(hdContractor.Value))

            gvContractorRateList.DataSource = dtLabourRateHead
            gvContractorRateList.DataBind()

            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
            gvContractorRateList.HeaderRow.TableSection = TableRowSection.TableHeader
            ModalRatelistPopup.Show()

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Runs when a rate is picked in the popup. It makes the picked row the only selected one, then
    ''' copies the rate, rate-detail ID, conversion factor, tax scheme and tax columns into the work
    ''' order row recorded in ViewState. It then recalculates that row's total tax for the current
    ''' quantity.
    ''' </summary>
    Protected Sub rbtnSelect_OnCheckedChanged(sender As Object, e As EventArgs)

        Try
            Dim dlWo As New DataAccessLayer.RaiseWorkOrderDL
            Dim dtLabourRateHead As New DataTable
            Dim rbtnSelect As RadioButton = CType(sender, RadioButton)
            Dim grdrow As GridViewRow = CType(rbtnSelect.NamingContainer, GridViewRow)
            Dim lblRate As Label = DirectCast(grdrow.FindControl("lblRate"), Label)
            Dim lblLRMDetail_Id As Label = DirectCast(grdrow.FindControl("lblRMDetail_Id"), Label)
            Dim lnkTaxSchemeName As LinkButton = DirectCast(grdrow.FindControl("lnkTaxSchemeName1"), LinkButton)
            Dim lblTotTax As Label = DirectCast(grdrow.FindControl("lblTotTax"), Label)
            Dim lblHead1 As Label = DirectCast(grdrow.FindControl("lblHead11"), Label)
            Dim lblHead2 As Label = DirectCast(grdrow.FindControl("lblHead21"), Label)
            Dim lblHead3 As Label = DirectCast(grdrow.FindControl("lblHead31"), Label)
            Dim lblHead4 As Label = DirectCast(grdrow.FindControl("lblHead41"), Label)
            Dim lblHead5 As Label = DirectCast(grdrow.FindControl("lblHead51"), Label)
            Dim lblHead6 As Label = DirectCast(grdrow.FindControl("lblHead61"), Label)
            Dim lblHead7 As Label = DirectCast(grdrow.FindControl("lblHead71"), Label)
            Dim lblHead8 As Label = DirectCast(grdrow.FindControl("lblHead81"), Label)

            Dim lblET As Label = DirectCast(grdrow.FindControl("lblET"), Label)
            Dim lblStax As Label = DirectCast(grdrow.FindControl("lblStax"), Label)
            Dim lblV125 As Label = DirectCast(grdrow.FindControl("lblV125"), Label)
            Dim lblV4 As Label = DirectCast(grdrow.FindControl("lblV4"), Label)
            Dim lblOCT3 As Label = DirectCast(grdrow.FindControl("lblOCT3"), Label)
            Dim lblSRTX As Label = DirectCast(grdrow.FindControl("lblSRTX"), Label)
            Dim lblWCT As Label = DirectCast(grdrow.FindControl("lblWCT"), Label)
            Dim lblOther As Label = DirectCast(grdrow.FindControl("lblOther"), Label)
            Dim lblConvFact As Label = DirectCast(grdrow.FindControl("lblConvFact"), Label)
            Dim hdfTax_Scheme_Id As HiddenField = DirectCast(grdrow.FindControl("hdfTax_Scheme_Id"), HiddenField)

            Dim g As GridViewRow
            ' Unchecks every other radio button in the rate grid so only one rate stays selected.
            For Each g In gvContractorRateList.Rows
                If Not g Is grdrow Then
                    Dim CheckBoxSelect As RadioButton = DirectCast(g.FindControl("rbtnSelect"), RadioButton)
                    CheckBoxSelect.Checked = False
                End If
            Next

            ' With no recorded row index, nothing is copied and the popup is simply shown again.
            If Not ViewState("gvRowIndex") Is Nothing Then
                For gridrowindex As Integer = 0 To gvWorkOrder.Rows.Count - 1
                    If gridrowindex = ViewState("gvRowIndex") Then
                        Dim gvr As GridViewRow = gvWorkOrder.Rows(gridrowindex)
                        Dim lblRate1 As LinkButton = DirectCast(gvr.FindControl("lblRate1"), LinkButton)

                        Dim lblLRMDetail_Id1 As Label = DirectCast(gvr.FindControl("lblLRMDetail_Id"), Label)
                        Dim lnkTaxSchemeName1 As LinkButton = DirectCast(gvr.FindControl("lnkTaxSchemeName"), LinkButton)
                        Dim lblTotalTaxAddnew As Label = DirectCast(gvr.FindControl("lblTotalTax"), Label)

                        Dim lblHead11 As Label = DirectCast(gvr.FindControl("lblHead1"), Label)
                        Dim lblHead21 As Label = DirectCast(gvr.FindControl("lblHead2"), Label)
                        Dim lblHead31 As Label = DirectCast(gvr.FindControl("lblHead3"), Label)
                        Dim lblHead41 As Label = DirectCast(gvr.FindControl("lblHead4"), Label)
                        Dim lblHead51 As Label = DirectCast(gvr.FindControl("lblHead5"), Label)
                        Dim lblHead61 As Label = DirectCast(gvr.FindControl("lblHead6"), Label)
                        Dim lblHead71 As Label = DirectCast(gvr.FindControl("lblHead7"), Label)
                        Dim lblHead81 As Label = DirectCast(gvr.FindControl("lblHead8"), Label)

                        Dim lblET1 As Label = DirectCast(gvr.FindControl("lblET1"), Label)
                        Dim lblSTax1 As Label = DirectCast(gvr.FindControl("lblSTax1"), Label)
                        Dim lblVat121 As Label = DirectCast(gvr.FindControl("lblVat121"), Label)
                        Dim lblV41 As Label = DirectCast(gvr.FindControl("lblV41"), Label)
                        Dim lblOct31 As Label = DirectCast(gvr.FindControl("lblOct31"), Label)
                        Dim lblSRTX1 As Label = DirectCast(gvr.FindControl("lblSRTX1"), Label)
                        Dim lblWCT1 As Label = DirectCast(gvr.FindControl("lblWCT1"), Label)
                        Dim lblT81 As Label = DirectCast(gvr.FindControl("lblT81"), Label)
                        Dim lblTotalTax1 As Label = DirectCast(gvr.FindControl("lblTotalTax1"), Label)


                        Dim lbl_Selected_Conversion_Factor As Label = DirectCast(gvr.FindControl("lblSelectedConversion_Factor"), Label)
                        Dim hdfSelectedTotalTax As HiddenField = DirectCast(gvr.FindControl("hdfSelectedTotalTax"), HiddenField)

                        Dim hdfSelectedTax_Scheme_Id As HiddenField = DirectCast(gvr.FindControl("hdfSelectedTax_Scheme_Id"), HiddenField)

                        Dim txt_WOQty As TextBox = DirectCast(gvr.FindControl("txtWOQty"), TextBox)

                        ' The popup's tax breakdown columns are copied one to one into the
                        ' matching labels of the work order row.
                        lblET1.Text = lblET.Text
                        lblSTax1.Text = lblStax.Text
                        lblVat121.Text = lblV125.Text
                        lblV41.Text = lblV4.Text
                        lblOct31.Text = lblOCT3.Text
                        lblSRTX1.Text = lblSRTX.Text
                        lblWCT1.Text = lblWCT.Text
                        lblT81.Text = lblOther.Text

                        ' Column headings are copied only when the popup row has text, so an empty
                        ' heading keeps the row's existing label.
                        If lblHead1.Text <> "" Then
                            lblHead11.Text = lblHead1.Text
                        End If

                        If lblHead2.Text <> "" Then
                            lblHead21.Text = lblHead2.Text
                        End If

                        If lblHead3.Text <> "" Then
                            lblHead31.Text = lblHead3.Text
                        End If

                        If lblHead4.Text <> "" Then
                            lblHead41.Text = lblHead4.Text
                        End If

                        If lblHead5.Text <> "" Then
                            lblHead51.Text = lblHead5.Text
                        End If

                        If lblHead6.Text <> "" Then
                            lblHead61.Text = lblHead6.Text
                        End If

                        If lblHead7.Text <> "" Then
                            lblHead71.Text = lblHead7.Text
                        End If

                        If lblHead8.Text <> "" Then
                            lblHead81.Text = lblHead8.Text
                        End If

                        lnkTaxSchemeName1.Text = lnkTaxSchemeName.Text

                        lblTotalTaxAddnew.Text = lblTotTax.Text
                        lblTotalTax1.Text = lblTotTax.Text

                        ' Val turns blank or non-numeric popup values into 0. A blank conversion
                        ' factor therefore becomes 0, and SaveRecord then keeps that row's
                        ' quantity at 0.
                        lblRate1.Text = Val(lblRate.Text)
                        lblLRMDetail_Id1.Text = Val(lblLRMDetail_Id.Text)
                        lbl_Selected_Conversion_Factor.Text = Val(lblConvFact.Text.Trim)
                        ' The hidden total is taken from the popup's total tax before the
                        ' recalculation below. Only the visible label shows the recalculated
                        ' figure.
                        hdfSelectedTotalTax.Value = lblTotalTaxAddnew.Text
                        hdfSelectedTax_Scheme_Id.Value = hdfTax_Scheme_Id.Value

                        Dim aver As Double = 0
                        Dim WOAMount1 As Double = 0

                        ' With a quantity entered, the tax is recalculated on rate × quantity
                        ' using the selected scheme. The eight returned components are summed and
                        ' shown to four decimals. For example, rate 100 and quantity 10 send 1000
                        ' to the calculation.
                        If Val(txt_WOQty.Text) <> 0 Then

                            aver = Val(lblRate.Text) * Val(txt_WOQty.Text)
                            Dim objDA As New DataAccessLayer.RateMasterDL()
                            Dim obj As Double()
                            obj = objDA.GetTaxCalculations(Convert.ToInt32(hdfTax_Scheme_Id.Value), aver)
                            ' The calculation result must have at least eight elements. All eight
                            ' are added into the row's total tax.
                            WOAMount1 = obj(0) + obj(1) + obj(2) + obj(3) + obj(4) + obj(5) + obj(6) + obj(7)
                            lblTotalTaxAddnew.Text = String.Format("{0:F4}", WOAMount1)

                        End If


                    End If
                Next


            End If

            ' Re-showing the modal keeps the popup open after the postback caused by selecting a
            ' radio button.
            ModalRatelistPopup.Show()
            gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader
            gvContractorRateList.HeaderRow.TableSection = TableRowSection.TableHeader


        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Rate rows whose tax heading text is "0" get placeholder headings T1 to T8 by position, so
    ''' every column label shows some text.
    ''' </summary>
    Protected Sub gvLabourRateList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvContractorRateList.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then

                Dim headinglabel11 As Label = DirectCast(e.Row.FindControl("lblHead11"), Label)
                Dim headinglabel21 As Label = DirectCast(e.Row.FindControl("lblHead21"), Label)
                Dim headinglabel31 As Label = DirectCast(e.Row.FindControl("lblHead31"), Label)
                Dim headinglabel41 As Label = DirectCast(e.Row.FindControl("lblHead41"), Label)
                Dim headinglabel51 As Label = DirectCast(e.Row.FindControl("lblHead51"), Label)
                Dim headinglabel61 As Label = DirectCast(e.Row.FindControl("lblHead61"), Label)
                Dim headinglabel71 As Label = DirectCast(e.Row.FindControl("lblHead71"), Label)
                Dim headinglabel81 As Label = DirectCast(e.Row.FindControl("lblHead81"), Label)
                If headinglabel11.Text.Trim = "0" Then
                    headinglabel11.Text = "T1"
                End If
                If headinglabel21.Text.Trim = "0" Then
                    headinglabel21.Text = "T2"
                End If
                If headinglabel31.Text.Trim = "0" Then
                    headinglabel31.Text = "T3"
                End If
                If headinglabel41.Text.Trim = "0" Then
                    headinglabel41.Text = "T4"
                End If
                If headinglabel51.Text.Trim = "0" Then
                    headinglabel51.Text = "T5"
                End If
                If headinglabel61.Text.Trim = "0" Then
                    headinglabel61.Text = "T6"
                End If
                If headinglabel71.Text.Trim = "0" Then
                    headinglabel71.Text = "T7"
                End If
                If headinglabel81.Text.Trim = "0" Then
                    headinglabel81.Text = "T8"
                End If
            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' The quantity shown for each earlier work order is the conversion factor times the stored
    ''' quantity. For example, factor 2.5 and quantity 4 display 10. This is the inverse of the
    ''' division SaveRecord applies when storing quantities.
    ''' </summary>
    Protected Sub gvWorkOrderList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvWorkOrderList.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then

                Dim lblConversion_factor As Label = DirectCast(e.Row.FindControl("lblConversion_factor"), Label)
                Dim lblQty As Label = DirectCast(e.Row.FindControl("lblQty"), Label)
                Dim lblComQty As Label = DirectCast(e.Row.FindControl("lblComQty"), Label)

                lblQty.Text = Val(lblConversion_factor.Text) * Val(lblComQty.Text)

            End If

        Catch ex As Exception
            Dim msg As New StringBuilder
            msg.Append("User=" & Session("username"))
            msg.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, msg.ToString())

        End Try
    End Sub
End Class
