' Lets users browse enquiries with their quotations and enter or edit one contractor's quotation:
' a header plus one line per enquiry item. The filter's library, contractor, enquiry and date
' range feed BindGrid. BindGrid fetches enquiries and quotations in one DataSet, caches it under
' the session GUID, pages its first table into gvEnquiry, and gvEnquiry_RowDataBound fills each
' row's nested quotation grid from the cached second table. Choosing AddQuotation, opening a
' quotation through LoadDrCrType, or arriving with EnquiryId or QuotationId in the query string
' fills gvQuote and the header fields shown in pnlFloatTo. gvQuote_RowDataBound fills each line's
' drop-downs from lists that TaxAndPaymentSchedule caches on first load, so that caching must come
' before gvQuote is bound. btnSaveQuotation_Click saves the header first, then saves each line
' against the returned quotation id.
Imports System
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.UI
Imports System.Data
Imports System.Configuration
Imports System.Web
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports System.Text
Imports System.Linq
Imports Newtonsoft.Json

Public Class Quotation
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents PageUpdateProgress As System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As Panel
    Protected WithEvents ddlFilterLibNo As DropDownList
    Protected WithEvents ddlEnquiryNo As DropDownList
    Protected WithEvents ddlFilterContractor As DropDownList
    Protected WithEvents txtFromDate As TextBox
    Protected WithEvents RegularExpressionValidator1 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As RegularExpressionValidator
    Protected WithEvents RegExDateCompare As CompareValidator
    Protected WithEvents txtToDate As TextBox
    Protected WithEvents RegularExpressionValidator2 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As RegularExpressionValidator
    Protected WithEvents imgBtnLoadData As Button
    Protected WithEvents imgBtnReset As Button
    Protected WithEvents pnlFilter As Panel
    Protected WithEvents CollapsiblePanelExtender3 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName As Label
    Protected WithEvents pnlAddHead As Panel
    Protected WithEvents GridViewPager As Pager
    Protected WithEvents gvEnquiry As GridView
    Protected WithEvents lblSetPosition As Label
    Protected WithEvents divGrid As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblenquiryNo As Label
    Protected WithEvents lblenquiryid1 As Label
    Protected WithEvents lblContractorQuot As Label
    Protected WithEvents lblLibQuot As Label
    Protected WithEvents lblQuotNo As Label
    Protected WithEvents lblQuotId As Label
    Protected WithEvents LinkButton1 As LinkButton
    Protected WithEvents txtDate As TextBox
    Protected WithEvents RegularExpressionValidator5 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator6 As RegularExpressionValidator
    Protected WithEvents txtValidtilldate As TextBox
    Protected WithEvents RegularExpressionValidator7 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator8 As RegularExpressionValidator
    Protected WithEvents txtQuotationNo As TextBox
    Protected WithEvents txtAdvance As TextBox
    Protected WithEvents txtRemarkDone As TextBox
    Protected WithEvents lblContractor As Label
    Protected WithEvents GridViewPager1 As Pager
    Protected WithEvents gvQuote As GridView
    Protected WithEvents btnSaveQuotation As Button
    Protected WithEvents pnlFloatTo As Panel
    Protected WithEvents hdLibNo As HiddenField
    Protected WithEvents hdProjNo As HiddenField
    Protected WithEvents hdFilterContId As HiddenField
    Protected WithEvents hdEnquiryNo As HiddenField
    Protected WithEvents UpdatePanel1 As UpdatePanel
    Protected WithEvents pnlAdd As Panel

    ''' <summary>
    ''' Script text built up during a request; Page_PreRender appends SetChosen(); and registers it
    ''' once. Being an instance field, it starts empty on each request.
    ''' </summary>
    Private strRegisterClientScript As String = ""
    ''' <summary>
    ''' Empty containers used to clear grids and, for dsEmpty, to replace the cached search result
    ''' before a new query runs.
    ''' </summary>
    Dim dtEmpty As New DataTable
    Dim dsEmpty As New DataSet
    ''' <summary>
    ''' Records which query-string path Page_Load took on first load: 0 for none, 1 for EnquiryId, 2
    ''' for QuotationId. A new page instance serves each request, so it is 0 again on every
    ''' postback.
    ''' </summary>
    Dim cnt As Integer = 0



    ''' <summary>
    ''' Runs on every full or partial render, so the client-side SetChosen call is re-issued after
    ''' each UpdatePanel refresh; addScriptTags True lets ScriptManager wrap the text in script
    ''' tags.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' The base Page_Load runs first; everything below happens on the first GET only, and postbacks
    ''' rely on view state and the cache.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                cnt = 0
                ' Default filter covers 30 days back through tomorrow; on 15/03 in a non-leap year
                ' this gives 13/02 to 16/03.
                Dim FD = DateTime.Now.AddDays(-30)
                Dim TD = DateTime.Now.AddDays(1)
                txtFromDate.Text = Strings.Format(FD, "dd/MM/yyyy")
                txtToDate.Text = Strings.Format(TD, "dd/MM/yyyy")
                ' A new quotation defaults to today's date, valid for 30 days.
                Dim dt = DateTime.Now.AddDays(0)
                Dim Vtill = DateTime.Now.AddDays(30)
                txtDate.Text = Strings.Format(dt, "dd/MM/yyyy")
                txtValidtilldate.Text = Strings.Format(Vtill, "dd/MM/yyyy")
                ' Must run before any gvQuote binding below, because gvQuote_RowDataBound reads
                ' the tax and payment lists from the cache this fills.
                TaxAndPaymentSchedule()
                ' EnquiryId path opens the entry form for one enquiry. The ids go into hidden
                ' fields so that later BindGrid calls filter by the same library, contractor and
                ' enquiry.
                If Not Request.QueryString("EnquiryId") Is Nothing Then
                    hdLibNo.Value = Request.QueryString("LibId")
                    hdFilterContId.Value = Request.QueryString("ContractorId")
                    hdEnquiryNo.Value = Request.QueryString("EnquiryId")
                    ' Dates are taken from the query string and must parse with Convert.ToDateTime
                    ' when BindGrid later runs.
                    txtFromDate.Text = Format(Request.QueryString("EnquiryFromDate"), "")
                    txtToDate.Text = Format(Request.QueryString("EnquiryToDate"), "")
                    ' Quotation id and number 0 mark the form as not yet saved;
                    ' btnSaveQuotation_Click sends lblQuotId to the header save and then
                    ' overwrites it with the returned id.
                    lblQuotNo.Text = CInt(0)
                    txtQuotationNo.Text = ""
                    txtAdvance.Text = "0.000"
                    txtRemarkDone.Text = ""
                    lblQuotId.Text = CInt(0)
                    Dim objENGBL1 As New BusinessLogicLayer.EnquiryGenerationBL
                    Dim Ds As New DataSet
                    ' Val yields 0 for empty or non-numeric text, so a missing id does not throw
                    ' here.
                    Dim enqIdV1 As Integer = Val(hdEnquiryNo.Value)
                    ' Query-string text is HTML-encoded before going into labels; the enquiry id
                    ' label gets the parsed integer instead.
                    lblContractorQuot.Text = HttpUtility.HtmlEncode(hdFilterContId.Value)
                    lblenquiryNo.Text = enqIdV1.ToString
                    lblenquiryid1.Text = HttpUtility.HtmlEncode(Request.QueryString("EnquiryNo"))
                    lblLibQuot.Text = HttpUtility.HtmlEncode(hdLibNo.Value)
                    ' Table 0 holds the enquiry lines to quote; setting TableSection makes the
                    ' header row render inside a thead element.
                    Ds = objENGBL1.GetQuotationDetails(enqIdV1, SessionManager.GUID)
                    gvQuote.DataSource = Ds.Tables(0)
                    gvQuote.DataBind()
                    gvQuote.HeaderRow.TableSection = TableRowSection.TableHeader
                    ' Tells Page_RenderComplete which path ran.
                    cnt = 1

                ElseIf Not Request.QueryString("QuotationId") Is Nothing Then

                    ' Implicit String-to-Integer conversion throws on non-numeric text, which
                    ' lands in the Catch below.
                    Dim QuotationId As Integer = Request.QueryString("QuotationId")
                    Dim QuotationDetailId As Integer = Request.QueryString("QuotationDetailId")
                    Dim objENGBL1 As New BusinessLogicLayer.EnquiryGenerationBL
                    Dim Ds As New DataSet

                    ' SetQuoteView returns the header in table 0 and its lines in table 1; only
                    ' the first header row is read, and nothing is shown when it is empty.
                    Ds = objENGBL1.SetQuoteView(QuotationId, SessionManager.GUID)
                    If (Ds.Tables(0).Rows.Count > 0) Then
                        lblenquiryid1.Text = Ds.Tables(0).Rows(0)("Enquiry_No").ToString()
                        lblenquiryNo.Text = Ds.Tables(0).Rows(0)("Enquiry_id").ToString()
                        lblContractorQuot.Text = Ds.Tables(0).Rows(0)("Contractor_Id").ToString()
                        lblLibQuot.Text = Ds.Tables(0).Rows(0)("Lib_no").ToString()
                        lblQuotNo.Text = Ds.Tables(0).Rows(0)("Quote_No").ToString()
                        lblQuotId.Text = Ds.Tables(0).Rows(0)("Quote_Id").ToString()
                        txtDate.Text = Strings.Format(Convert.ToDateTime(Ds.Tables(0).Rows(0)("Quote_Date")), "dd/MM/yyyy")
                        txtValidtilldate.Text = Strings.Format(Convert.ToDateTime(Ds.Tables(0).Rows(0)("Commencement_Date")), "dd/MM/yyyy")
                        txtQuotationNo.Text = Ds.Tables(0).Rows(0)("Quote_No").ToString()
                        txtAdvance.Text = Ds.Tables(0).Rows(0)("Advance_Per").ToString()
                        txtRemarkDone.Text = Ds.Tables(0).Rows(0)("Remark").ToString()
                        gvQuote.DataSource = Ds.Tables(1)
                        gvQuote.DataBind()

                        ' Every line gets the query string's QuotationDetailId as its reference id
                        ' and a detail id of 0. On save these become the last and ninth arguments
                        ' of SubmitQuotationDetail; for example, QuotationDetailId=7 saves every
                        ' line with reference 7 and detail id 0.
                        Dim i As Integer
                        For i = 0 To gvQuote.Rows.Count - 1
                            Dim lblExpGrand1, lblEnqDetId1 As Label
                            lblExpGrand1 = DirectCast(gvQuote.Rows(i).FindControl("lblRefID"), Label)
                            lblEnqDetId1 = DirectCast(gvQuote.Rows(i).FindControl("lblQuotationDetaiId"), Label)
                            lblExpGrand1.Text = CInt(QuotationDetailId)
                            lblEnqDetId1.Text = CInt(0)
                        Next
                        ' Makes Page_RenderComplete register BindTaxDetails for this render.
                        cnt = 2
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures are logged with the session's user and company, and the page still renders.
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Bound to PreRenderComplete despite its name. Only cnt 2, the QuotationId path, adds a
    ''' startup call to BindTaxDetails; cnt 1 adds nothing.
    ''' </summary>
    Protected Sub Page_RenderComplete(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRenderComplete
        If cnt = 1 Then
        End If
        If cnt = 2 Then
            ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "text", "BindTaxDetails()", True)

        End If
    End Sub
    ''' <summary>
    ''' Sends the exception to Services.ErrorHandlingService under the label Work Order Browse plus
    ''' the user and extra text. Callers already put the user in the extra text, so it appears
    ''' twice. If logging itself fails, the error text is written straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strSubject As New StringBuilder
            strSubject.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strSubject.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Work Order Browse" & strSubject.ToString)
        Catch exp As Exception
            ' General exception handling to handle any unforeseen situation
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exp.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Escapes backslashes and removes line breaks and single quotes so the text fits inside the
    ''' single-quoted JavaScript literals of the swal call; "Can't save" becomes "Cant save". The
    ''' script tags are added here, so registration passes False, under the key showMessage.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim moduleName As String = ConfigurationManager.AppSettings("ModuleName")
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim script As String = [String].Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", moduleName, Message, MessageType)
        Dim strScript As StringBuilder = New StringBuilder
        strScript.Append("<script language='javascript'>")
        strScript.Append(script)
        strScript.Append("<" + "/script>")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", strScript.ToString(), False)
    End Sub
    ''' <summary>
    ''' Caches the tax schemes and payment schedule templates per session GUID with an absolute
    ''' one-hour expiry. gvQuote_RowDataBound reads the same keys, so quotation lines bound more
    ''' than an hour after first load find no lists. On failure, the Catch logs and nothing is
    ''' cached.
    ''' </summary>
    Protected Sub TaxAndPaymentSchedule()
        Try
            Dim objRMDL As New DataAccessLayer.RateMasterDL
            Dim dtTaxDetails As New DataTable
            dtTaxDetails = objRMDL.GetTaxScheme(SessionManager.GUID)
            HttpContext.Current.Cache.Insert("dsTaxDetails1_" & SessionManager.GUID.ToString(), dtTaxDetails, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)

            Dim dsDetails As New DataTable

            Dim objRaiseWorkOrder As New DataAccessLayer.RaiseWorkOrderDL
            dsDetails = objRaiseWorkOrder.GetPaymentScheduleTemplateList(SessionManager.GUID)
            HttpContext.Current.Cache.Insert("dsPaymentScheduleDetails1_" & SessionManager.GUID.ToString(), dsDetails, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)

        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Pages on the server: the full result is fetched, and only one page of rows is bound to
    ''' gvEnquiry.
    ''' </summary>
    Protected Sub BindGrid()
        Try
            ' The pager's current page minus its offset gives the page index used to skip rows;
            ' index 2 with a container size of 10 skips 20 rows and shows rows 21 to 30.
            Dim currentPage As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            GridViewPager.Visible = False


            ' The previous search result is replaced with an empty DataSet before querying, so a
            ' failed query leaves no stale quotation rows in the cache.
            HttpContext.Current.Cache.Insert("dsEnquireyDetails1_" & SessionManager.GUID.ToString(), dsEmpty, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Dim EnqNo As String = ""
            Dim EnqId As String = ""
            Dim objENGBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim Ds As New DataSet
            ' Empty hidden fields become 0 through Val. The dd/MM/yyyy filter text must parse
            ' under the server's current culture.
            Ds = objENGBL.GetEnquiryAndQuotationDetails(Val(hdLibNo.Value), Val(hdFilterContId.Value), Val(hdEnquiryNo.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text), SessionManager.GUID)
            Dim tot As Integer = 0
            If Not (Ds.Tables(0) Is Nothing) And Ds.Tables(0).Rows.Count > 0 Then
                tot = Ds.Tables(0).Rows.Count
            End If
            If (Ds.Tables(0).Rows.Count > 0) Then
                ' The page index must fall within the rows, because CopyToDataTable throws on an
                ' empty sequence.
                Dim dtPaged As DataTable = Ds.Tables(0).AsEnumerable().Skip(currentPage * GridViewPager.PagerDataContainerSize).Take(GridViewPager.PagerDataContainerSize).CopyToDataTable()
                ' The whole DataSet is cached, not just the page, and before DataBind.
                ' gvEnquiry_RowDataBound fires during DataBind and looks up table 1 for each row.
                HttpContext.Current.Cache.Insert("dsEnquireyDetails1_" & SessionManager.GUID.ToString(), Ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                gvEnquiry.DataSource = dtPaged
                gvEnquiry.DataBind()
                gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader
                GridViewPager.PagerRecordCount = tot
                Dim totalPageCount As Double
                ' Decimal.Divide avoids integer division before rounding up; 23 rows at 10 per
                ' page gives 2.3, so 3 pages.
                totalPageCount = Convert.ToDouble(Decimal.Divide(tot, GridViewPager.PagerDataContainerSize))
                Dim PageCountDisplay As Integer = Math.Ceiling(totalPageCount)
                GridViewPager.PagerMaxPageIndex = Math.Ceiling(totalPageCount)
                GridViewPager.Visible = True

            Else
                gvEnquiry.DataSource = dtEmpty
                gvEnquiry.DataBind()
            End If
            gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Resetting to the first page before BindGrid makes a new search start at page one; the entry
    ''' panel is closed, and PopulatePager rebuilds the page links.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(sender As Object, e As EventArgs) Handles imgBtnLoadData.Click
        Try
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            pnlFloatTo.Visible = False
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Fills each enquiry row's nested gvQuotation from the DataSet that BindGrid cached just
    ''' before binding. Rows without an Enquiry_Id match in table 1 get an empty grid. Otherwise,
    ''' rows are picked from table 1 by Contractor_Id alone, and the Enquiry_Id test only decides
    ''' between that table and an empty one.
    ''' </summary>
    Protected Sub gvEnquiry_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvEnquiry.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                e.Row.CssClass = "Checkclass"
                Dim gv As GridView = DirectCast(e.Row.FindControl("gvQuotation"), GridView)
                Dim lblEnquiryId As Label = DirectCast(e.Row.FindControl("lblEnquiryId"), Label)
                Dim hdfContractorId As HiddenField = DirectCast(e.Row.FindControl("hdfContractorId"), HiddenField)
                Dim dsTemp As DataSet = TryCast(HttpContext.Current.Cache("dsEnquireyDetails1_" & SessionManager.GUID.ToString()), DataSet)
                ' The filter expression is built from the label text, so the label must hold a
                ' plain numeric id.
                Dim drr() As DataRow = dsTemp.Tables(1).Select("Enquiry_Id =" & lblEnquiryId.Text)
                If drr.Length > 0 Then
                    Dim dtr As New DataTable
                    ' The Integer column is compared with the hidden field's string value, which
                    ' VB converts at run time.
                    Dim query = From r In dsTemp.Tables(1)
                               Where r.Field(Of Integer)("Contractor_Id") = hdfContractorId.Value

                    ' When nothing matches, dtr stays a table with no columns and the nested grid
                    ' binds empty.
                    If query.Any = True Then
                        dtr = query.CopyToDataTable
                    End If
                    gv.DataSource = dtr
                    gv.DataBind()
                Else
                    gv.DataSource = dtEmpty
                    gv.DataBind()
                End If
            End If
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' AddQuotation resets the header to a new quotation and loads the chosen enquiry's lines into
    ''' gvQuote. The enquiry id and number are read from the clicked row, and the entry panel opens.
    ''' </summary>
    Protected Sub gvEnquiry_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvEnquiry.RowCommand
        Try
            If e.CommandName = "AddQuotation" Then


                lblQuotNo.Text = CInt(0)
                txtQuotationNo.Text = ""
                txtAdvance.Text = "0.000"
                txtRemarkDone.Text = ""
                lblQuotId.Text = CInt(0)
                Dim objENGBL1 As New BusinessLogicLayer.EnquiryGenerationBL
                Dim Ds As New DataSet
                ' The command source must be a LinkButton inside a gvEnquiry row, whose
                ' NamingContainer is that row.
                Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim enqIdV1 As Integer = Convert.ToInt32(DirectCast(row.FindControl("lblEnquiryId"), Label).Text.Trim())
                Dim enqNoV1 As String = DirectCast(row.FindControl("lblEnquiryNo"), Label).Text.Trim()

                ' The filter's contractor id is shown first and then replaced below by the clicked
                ' row's hdfContractorId, so the row's contractor is the one saved.
                lblContractorQuot.Text = HttpUtility.HtmlEncode(hdFilterContId.Value)
                lblenquiryNo.Text = enqIdV1.ToString
                lblenquiryid1.Text = enqNoV1.ToString
                lblLibQuot.Text = HttpUtility.HtmlEncode(hdLibNo.Value)
                Ds = objENGBL1.GetQuotationDetails(enqIdV1, SessionManager.GUID)
                gvQuote.DataSource = Ds.Tables(0)
                gvQuote.DataBind()
                gvQuote.HeaderRow.TableSection = TableRowSection.TableHeader

                pnlFloatTo.Visible = True
                lblContractor.Text = DirectCast(row.FindControl("lblContractorName"), Label).Text.Trim()
                lblContractorQuot.Text = DirectCast(row.FindControl("hdfContractorId"), HiddenField).Value


            End If
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' For each data row, fills the tax and payment drop-downs from the cached lists and then
    ''' selects the value carried in the row's hidden field. Both cache entries must exist, written
    ''' by TaxAndPaymentSchedule within the last hour.
    ''' </summary>
    Protected Sub gvQuote_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvQuote.RowDataBound
        Try

            '............Tax...........................
            Dim Tax As New DataTable
            Tax = TryCast(HttpContext.Current.Cache("dsTaxDetails1_" & SessionManager.GUID.ToString()), DataTable)

            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ddlTax As DropDownList = DirectCast(e.Row.FindControl("ddlTaxScheme"), DropDownList)
                Dim hdSelectedTax As HiddenField = DirectCast(e.Row.FindControl("hdSelectedTax"), HiddenField)
                If (Tax.Rows.Count > 0) Then
                    ddlTax.DataSource = Tax
                    ddlTax.DataTextField = Tax.Columns("Tax_Scheme_Name").ToString()
                    ddlTax.DataValueField = Tax.Columns("Tax_Scheme_Id").ToString()
                    ddlTax.DataBind()
                End If
                ' "--Select--" with value 0 is inserted at index 0 after binding. A line with no
                ' choice therefore shows it, and saving sends 0 through Val.
                ddlTax.Items.Insert("0", New ListItem("--Select--", "0"))
                ' The hidden value must match one of the items; otherwise setting SelectedValue
                ' throws, and the Catch logs it.
                ddlTax.SelectedValue = hdSelectedTax.Value
                ddlTax.ToolTip = ddlTax.SelectedItem.ToString()
            End If
            '..............PaymentSchedule..............
            Dim PaymentSchedule As New DataTable
            PaymentSchedule = TryCast(HttpContext.Current.Cache("dsPaymentScheduleDetails1_" & SessionManager.GUID.ToString()), DataTable)

            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ddlPaymentSchedule As DropDownList = DirectCast(e.Row.FindControl("ddlPaymentSchedule"), DropDownList)
                Dim hdSelectpayment As HiddenField = DirectCast(e.Row.FindControl("hdSelectpayment"), HiddenField)
                If (PaymentSchedule.Rows.Count > 0) Then
                    ddlPaymentSchedule.DataSource = PaymentSchedule
                    ddlPaymentSchedule.DataTextField = PaymentSchedule.Columns("T_name").ToString()

                    ddlPaymentSchedule.DataValueField = PaymentSchedule.Columns("T_Id").ToString()
                    ddlPaymentSchedule.DataBind()
                End If
                ddlPaymentSchedule.Items.Insert("0", New ListItem("--Select--", "0"))
                ddlPaymentSchedule.SelectedValue = hdSelectpayment.Value
                ddlPaymentSchedule.ToolTip = ddlPaymentSchedule.SelectedItem.ToString()
            End If
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Closes the quotation entry panel without saving.
    ''' </summary>
    Protected Sub LinkButton1_Click(sender As Object, e As EventArgs) Handles LinkButton1.Click
        pnlFloatTo.Visible = False
    End Sub
    ''' <summary>
    ''' Saves the header first and stores the returned id in lblQuotId, so a repeat save of the same
    ''' form sends that id back. Each gvQuote line is then saved against it, and the line's returned
    ''' detail id goes into its lblQuotationDetaiId label. There is no rollback: if a line throws,
    ''' the header and earlier lines stay saved, the remaining lines are skipped, and no success
    ''' message is shown.
    ''' </summary>
    Protected Sub btnSaveQuotation_Click(sender As Object, e As EventArgs) Handles btnSaveQuotation.Click
        Try

            Dim obj As New BusinessLogicLayer.EnquiryGenerationBL
            Dim QuotationId As Integer = 0
            ' Convert.ToDecimal throws on a blank advance percentage; the two dates must parse
            ' under the server culture.
            QuotationId = obj.SubmitQuotationHeader(Val(lblQuotId.Text), Val(lblContractorQuot.Text), txtQuotationNo.Text, Convert.ToDateTime(txtDate.Text), Convert.ToDateTime(txtValidtilldate.Text), Strings.Format(Date.Now.AddDays(30), "dd/MM/yyyy"), lblenquiryNo.Text, 0, Convert.ToDecimal(txtAdvance.Text), 0, lblLibQuot.Text, txtRemarkDone.Text, Session("username"), Session("CompName"), SessionManager.GUID)
            lblQuotId.Text = QuotationId
            For Each row As GridViewRow In gvQuote.Rows
                Dim lblEnqDetailId, lblRefID, lblLabourNo, lblUnitNo As Label
                lblEnqDetailId = DirectCast(row.FindControl("lblEnquiryDetail_id"), Label)
                lblRefID = DirectCast(row.FindControl("lblRefID"), Label)
                lblLabourNo = DirectCast(row.FindControl("lblLabourNo"), Label)
                lblUnitNo = DirectCast(row.FindControl("lblUnitNo"), Label)
                Dim txtQty, txtdisc, txtrate, txtretaintion, txtCredit, txtSpecification, txtRemark As TextBox
                Dim ddlPaymentSchedule, ddltaxScheme As DropDownList
                Dim lblDetailId As Label
                Dim hd As HiddenField
                txtQty = DirectCast(row.FindControl("txtQty"), TextBox)
                txtrate = DirectCast(row.FindControl("txtrate"), TextBox)
                txtdisc = DirectCast(row.FindControl("txtDisc"), TextBox)
                ddltaxScheme = (DirectCast(row.FindControl("ddlTaxScheme"), DropDownList))
                lblDetailId = DirectCast(row.FindControl("lblQuotationDetaiId"), Label)
                hd = DirectCast(row.FindControl("hdTotalTax"), HiddenField)
                txtretaintion = DirectCast(row.FindControl("txtretaintion"), TextBox)
                ddlPaymentSchedule = (DirectCast(row.FindControl("ddlPaymentSchedule"), DropDownList))
                txtSpecification = DirectCast(row.FindControl("txtSpecification"), TextBox)
                txtRemark = DirectCast(row.FindControl("txtRemark"), TextBox)
                txtCredit = DirectCast(row.FindControl("txtCredit"), TextBox)
                ' Assigning Nothing to an Integer gives 0.
                Dim QuotationDetailID As Integer = Nothing
                ' Quantity, rate, discount, total tax and retention go through Convert.ToDecimal,
                ' so blanks throw. Credit and the drop-down values go through Val, so blanks give
                ' 0.
                QuotationDetailID = obj.SubmitQuotationDetail(QuotationId, Val(lblEnqDetailId.Text), Val(lblLabourNo.Text), Val(lblUnitNo.Text), Convert.ToDecimal(txtQty.Text), Convert.ToDecimal(txtrate.Text), Convert.ToDecimal(txtdisc.Text), Val(ddltaxScheme.SelectedItem.Value), Val(lblDetailId.Text), Convert.ToDecimal(hd.Value), Convert.ToDecimal(txtretaintion.Text), Val(ddlPaymentSchedule.SelectedItem.Value), 0, txtSpecification.Text, txtRemark.Text, Val(txtCredit.Text), Session("username"), Session("CompName"), Val(lblRefID.Text))
                lblDetailId.Text = QuotationDetailID
            Next
            ' Shown only after every line has saved.
            ShowMessage("Record Successfully Saved", "success")
            ' cnt is 0 on every postback, so the enquiry list is rebound after a save. BindGrid
            ' uses the current page before the pager is reset to the first page.
            If cnt = 0 Then
                BindGrid()
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            End If
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens an existing quotation for editing from a LinkButton in a grid row that carries
    ''' lblQuotationid. It loads the header and lines as the QuotationId path of Page_Load does,
    ''' also fills the contractor name, and opens the panel. With no Try block here, failures go to
    ''' ASP.NET's normal error handling.
    ''' </summary>
    Protected Sub LoadDrCrType(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As LinkButton = TryCast(sender, LinkButton)
        Dim row As GridViewRow = DirectCast(btn.NamingContainer, GridViewRow)
        Dim lblQuotationid As Label = DirectCast(row.FindControl("lblQuotationid"), Label)
        ' Implicit conversion of the trimmed label text to Integer throws if it is not numeric.
        Dim id As Integer = lblQuotationid.Text.Trim()
        Dim objENGBL1 As New BusinessLogicLayer.EnquiryGenerationBL
        Dim Ds As New DataSet

        Ds = objENGBL1.SetQuoteView(id, SessionManager.GUID)
        If (Ds.Tables(0).Rows.Count > 0) Then
            lblenquiryid1.Text = Ds.Tables(0).Rows(0)("Enquiry_No").ToString()
            lblenquiryNo.Text = Ds.Tables(0).Rows(0)("Enquiry_id").ToString()
            lblContractorQuot.Text = Ds.Tables(0).Rows(0)("Contractor_Id").ToString()
            lblContractor.Text = Ds.Tables(0).Rows(0)("ContNm").ToString()
            lblLibQuot.Text = Ds.Tables(0).Rows(0)("Lib_no").ToString()
            lblQuotNo.Text = Ds.Tables(0).Rows(0)("Quote_No").ToString()
            lblQuotId.Text = Ds.Tables(0).Rows(0)("Quote_Id").ToString()
            txtDate.Text = Strings.Format(Convert.ToDateTime(Ds.Tables(0).Rows(0)("Quote_Date")), "dd/MM/yyyy")
            txtValidtilldate.Text = Strings.Format(Convert.ToDateTime(Ds.Tables(0).Rows(0)("Commencement_Date")), "dd/MM/yyyy")
            txtQuotationNo.Text = Ds.Tables(0).Rows(0)("Quote_No").ToString()
            txtAdvance.Text = Ds.Tables(0).Rows(0)("Advance_Per").ToString()
            txtRemarkDone.Text = Ds.Tables(0).Rows(0)("Remark").ToString()
            gvQuote.DataSource = Ds.Tables(1)
            gvQuote.DataBind()

            pnlFloatTo.Visible = True
            ' Registered here directly because cnt is 0 on this postback, so Page_RenderComplete
            ' would not add the call.
            ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "text", "BindTaxDetails()", True)
        End If

    End Sub
    ''' <summary>
    ''' Raised by the pager; clears any edit row, then rebinds, resets the pager to the first page
    ''' and redraws its links.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvEnquiry.EditIndex = -1
            BindGrid()
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strbuilder As New StringBuilder
            strbuilder.Append("User=" & Session("username"))
            strbuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbuilder.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Page method called from script, with no page instance, so it reads only the static
    ''' SessionManager.GUID. It returns a JSON envelope built as text, with Result Success and Data
    ''' holding table 0 serialized as an array of row objects, or Result Error with the message.
    ''' ScriptMethod wraps the returned string again, so the client must parse the string it
    ''' receives.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetContractorListEnqWISE(ByVal EnquiryId As Integer) As String
        Try
            Dim objENGBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim Ds As New DataSet
            Ds = objENGBL.GetContractorListEnqWISE(EnquiryId, SessionManager.GUID)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(Ds.Tables(0)) + "}"
        Catch ex As Exception

            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function
End Class
