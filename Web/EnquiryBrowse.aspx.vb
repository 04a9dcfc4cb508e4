' Drives an enquiry browse screen. The user sets a date range and filters held in hidden fields,
' and BindMainGrid fetches enquiries and their requisitions through EnquiryGenerationBL. It caches
' the full result per session GUID for an hour and binds one page into gvEnquiry, whose
' RowDataBound reads that cache to fill each nested requisition grid. A Float row command opens a
' modal listing contractors for the chosen enquiry and keeps that enquiry's id and number in
' hidden text boxes, so the modal's search, paging, save and Add Quote postbacks know which
' enquiry they act on. Two static page methods return hand-built JSON to client script, and
' handler errors are logged through ExceptionHandler instead of being rethrown.
Imports BusinessLogicLayer
Imports Microsoft.VisualBasic
Imports System.Web
Imports System
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Security
Imports System.Data


Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports Newtonsoft.Json

Partial Class EnquiryBrowse
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Startup script built up during the request. In this class only Page_PreRender appends to it,
    ''' adding SetChosen() and registering the whole string once under the key "ajax".
    ''' </summary>
    Dim strRegisterClientScript As String = ""
    ''' <summary>
    ''' Empty table and data set, used to clear a grid when a query returns no rows and to blank the
    ''' cached result before a new search.
    ''' </summary>
    Dim dtEmpty As New DataTable
    Dim dsEmpty As New DataSet

    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ' Registering in PreRender runs the script after every postback, so SetChosen runs again
        ' on the markup rendered by this request.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)

    End Sub
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ' On first load only, the range defaults to a 31-day window from 30 days ago
                ' through tomorrow; postbacks keep what the user typed. BindMainGrid parses these
                ' with Convert.ToDateTime under the current culture, so that culture must read the
                ' dd/MM/yyyy text written here.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-30), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy")
            End If
            ' Copies the session GUID into a hidden field on every request so the value reaches
            ' the browser; the same GUID keys the cache and is passed to the data-layer calls.
            hdGuid.Value = SessionManager.GUID
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a fixed screen label and the user name to the caller's context and hands the exception
    ''' to Services.ErrorHandlingService. If logging itself throws, the second error is written
    ''' straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strInfo As New System.Text.StringBuilder
            strInfo.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "Work Order Browse" & strInfo.ToString)
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a swal call with the configured ModuleName as title. The message is fitted into a
    ''' single-quoted JavaScript string by doubling backslashes and dropping line breaks and
    ''' apostrophes, so "Can't save" shows as "Cant save".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim _ModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim msghead As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", _ModuleName, Message, MessageType)
        Dim msgBuilder As New System.Text.StringBuilder
        msgBuilder.Append("<script language='javascript'>")
        msgBuilder.Append(msghead)
        msgBuilder.Append("</script>")
        ' Script tags are added by hand, so addScriptTags is False. The key is fixed, so
        ' ScriptManager keeps only the first message registered in a request.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", msgBuilder.ToString, False)
    End Sub


    Protected Sub imgbtnWBSFilter_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgbtnWBSFilter.Click
        Try
            ' Val turns a blank or non-numeric project number into 0 instead of throwing.
            WBSTreePopUp.InitiateWBSTree(Val(hdProjNo.Value))
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected
        Try
            ' Only the label changes here. BindMainGrid reads the selected node's tree id straight
            ' from the popup, so the filter takes effect on the next load.
            lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub




    ''' <summary>
    ''' Methodto GetEnquiryNos
    ''' </summary>
    ''' <param name="Libid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetEnquiryNo(Libid As Integer) As String
        ' Static page method called from client script, so it cannot reach page controls. The
        ' reply is built by hand around the serialized first table, for example
        ' {"Result":"Success","Data":[...]}. A failure still returns normally, with Result Error
        ' and the message, so callers must test Result.
        Try
            Dim obj As New BusinessLogicLayer.EnquiryGenerationBL()
            Dim dsData As New DataSet()
            dsData = obj.GetEnquiryNos(Libid)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dsData.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns Code 1 with the configured reporting base URL followed by the encrypted query text
    ''' when IsExeceedReportLimit is true. Otherwise it returns Code 0 with empty Data, and a
    ''' missing setting counts as false because Convert.ToBoolean of Nothing is False.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function printAll(URLstring As String) As String
        Try
            Dim myMsg As New URLMessage()
            Dim strEncrypt As String
            Dim strPrintURL As String
            Dim reportingURL As String
            If (Not ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing) And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then

                strEncrypt = myMsg.Encrypt(URLstring)
                ' A missing ReportingUrl makes ToString() throw, and the catch reports that as
                ' Result Error.
                reportingURL = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                strPrintURL = reportingURL & strEncrypt
                Return "{""Result"":""Success"",""Code"":""1"",""Data"":" & JsonConvert.SerializeObject(strPrintURL) & "}"
            Else
                Return "{""Result"":""Success"",""Code"":""0"",""Data"":""" & String.Empty & """}"

            End If



        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    Protected Sub BindMainGrid()
        Try
            ' Page index for Skip: the pager's current page minus its page-number-to-index offset.
            Dim intPageIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            GridViewPager.Visible = False
            ' The cached result is replaced with an empty set first, so a search that fails later
            ' leaves no rows from an earlier search under this session's key.
            HttpContext.Current.Cache.Insert("dsEnqDeatils1_" & SessionManager.GUID.ToString, dsEmpty, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)


            Dim strLabourid As String = ""
            Dim _EnquiryBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim dsDetails As New DataSet
            Dim strTreeId As String = ""



            ' The WBS tree id stays an empty string until a node has been picked in the popup.
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strTreeId = WBSTreePopUp.SelectedNodeTreeId
            End If
            ' A labour id of 0 or blank is sent as an empty string rather than "0".
            If Val(hdLabourid.Value) = 0 Then
                strLabourid = ""
            Else
                strLabourid = hdLabourid.Value
            End If
            ' Table 0 holds the enquiries and table 1 their requisitions keyed by Enquiry_Id, as
            ' gvEnquiry_RowDataBound reads them back. Hidden-field filters go through Val, so
            ' blanks arrive as 0.
            dsDetails = _EnquiryBL.GetEnquiryBrowse(Val(hdLibNo.Value), Val(hdProjNo.Value), Val(hdFilterContId.Value), Val(hdLabourCategory.Value), strLabourid, hdEnquiryNo.Value, strTreeId, Val(hdStatus.Value), Val(hdSearchFor.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text))
            Dim dsCount = 0
            If Not dsDetails.Tables(0) Is Nothing And dsDetails.Tables(0).Rows.Count > 0 Then
                dsCount = dsDetails.Tables(0).Rows.Count
            End If
            If dsDetails.Tables(0).Rows.Count > 0 Then
                ' Binds only the current page. With a page size of 10 and page index 2, it skips
                ' 20 rows and binds rows 21 to 30.
                Dim dtPageDetails As DataTable = dsDetails.Tables(0).AsEnumerable().Skip(intPageIndex * GridViewPager.PagerDataContainerSize).Take(GridViewPager.PagerDataContainerSize).CopyToDataTable
                ' The full result must be cached before DataBind, because gvEnquiry_RowDataBound
                ' reads table 1 from this cache for each row during binding. The entry expires an
                ' hour after insertion, however often it is read.
                HttpContext.Current.Cache.Insert("dsEnqDeatils1_" & SessionManager.GUID.ToString, dsDetails, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

                gvEnquiry.DataSource = dtPageDetails
                gvEnquiry.DataBind()
                gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader
                GridViewPager.PagerRecordCount = dsCount
                ' Decimal division keeps the fraction, so Ceiling counts a partial last page: 25
                ' records at 10 per page give 2.5, which becomes 3 pages.
                Dim PgCount As Double = Convert.ToDouble(Decimal.Divide(dsCount, GridViewPager.PagerDataContainerSize))
                GridViewPager.PagerMaxPageIndex = Math.Ceiling(PgCount)
                GridViewPager.Visible = True


            Else
                gvEnquiry.DataSource = dtEmpty
                gvEnquiry.DataBind()
            End If
            gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader


        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the search, then resets the pager to its first page and redraws it.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnLoadData.Click
        Try
            BindMainGrid()
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub


    ' =============  Main Enquiry Grid Section ============ '

    ''' <summary>
    ''' Method to bind the Pager 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            ' Leaves any row edit mode before rebinding the page the pager asked for.
            gvEnquiry.EditIndex = -1
            BindMainGrid()

            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Method to bind the Pager 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub GridViewPager1_BindDataContainer() Handles GridViewPager1.BindDataContainer
        ' Same flow as the main pager handler, but for the contractor grid in the float modal,
        ' rebinding it from the enquiry held in hdfilterEnquiryId.
        Try
            gvfloat.EditIndex = -1
            BindFloat()
            GridViewPager1.PagerCurrentPage = GridViewPager1.FirstPage
            GridViewPager1.PopulatePager(GridViewPager1.PagerCurrentPage)
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Method to bind corresponding quote to first grid 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub gvEnquiry_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvEnquiry.RowDataBound
        Try
            ' Only data rows carry an enquiry id, so header and footer rows are skipped.
            If (e.Row.RowType = DataControlRowType.DataRow) Then
                e.Row.CssClass = "Checkclass"
                Dim lblEnquiryId As Label = CType(e.Row.FindControl("lblEnquiryId"), Label)
                Dim gvEnquiryrequisition As GridView = DirectCast(e.Row.FindControl("gvEnquiryrequisition"), GridView)
                ' Reads the result BindMainGrid cached under this session GUID instead of querying
                ' again for each row.
                Dim dsDetails As DataSet = TryCast(HttpContext.Current.Cache("dsEnqDeatils1_" & SessionManager.GUID.ToString), DataSet)
                Dim Rows As Data.DataRow() = dsDetails.Tables(1).Select("Enquiry_Id =" & lblEnquiryId.Text)
                ' The Select check keeps CopyToDataTable, which throws on an empty sequence, from
                ' running. An enquiry with no requisitions leaves its nested grid unbound.
                If Rows.Length > 0 Then
                    Dim resultTable1 = dsDetails.Tables(1).AsEnumerable().Where(Function(r) r.Field(Of Int32)("Enquiry_Id") = Convert.ToInt32(lblEnquiryId.Text)).CopyToDataTable()
                    Dim dvRequisition As New DataTable
                    dvRequisition = resultTable1
                    gvEnquiryrequisition.DataSource = dvRequisition
                    gvEnquiryrequisition.DataBind()
                End If
            End If
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Method to assign quote floats
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub gvEnquiry_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvEnquiry.RowCommand
        Try
            ' Float opens the contractor modal for the clicked enquiry after refilling both filter
            ' dropdowns.
            If (e.CommandName = "Float") Then
                Dim obj As New BusinessLogicLayer.SearchBL
                Dim ds As New DataSet()
                ds = obj.GetContractorListUC("", SessionManager.GUID)
                ddlContractorname.Items.Clear()
                If ds.Tables(0).Rows.Count > 0 Then
                    ddlContractorname.DataSource = ds.Tables(0)
                    ddlContractorname.DataTextField = "Name"
                    ddlContractorname.DataValueField = "Id"
                    ddlContractorname.DataBind()
                End If
                ' The "--Select--" item with value 0 is inserted after DataBind so binding does
                ' not wipe it. floatbtnserach_Click passes that 0 on through Val.
                ddlContractorname.Items.Insert("0", New ListItem("--Select--", "0"))

                Dim _dt As New DataTable()
                _dt = obj.GetLabourCategoryList(Val(hdLibNo.Value))

                ddlLabourCat.Items.Clear()

                If _dt.Rows.Count > 0 Then


                    ddlLabourCat.DataSource = _dt
                    ddlLabourCat.DataTextField = "Category_Name"
                    ddlLabourCat.DataValueField = "Category_Code"

                    ddlLabourCat.DataBind()

                End If
                ddlLabourCat.Items.Insert("0", New ListItem("--Select--", "0"))

                ' The enquiry id and number come from labels in the clicked row, reached through
                ' the LinkButton's naming container. If the id label is not an integer,
                ' Convert.ToInt32 throws into the catch and the modal stays closed.
                Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim EnqID As Integer = Convert.ToInt32(DirectCast(row.FindControl("lblEnquiryId"), Label).Text.Trim())
                Dim EnqNo As String = DirectCast(row.FindControl("lblEnquiryNo"), Label).Text.Trim()
                ' Kept in hidden text boxes so later postbacks from the modal (search, paging,
                ' save, Add Quote) act on this enquiry.
                hdfilterEnquiryId.Text = EnqID.ToString
                hdfilterEnquiryNo.Text = EnqNo.ToString


                BindFloat()

                ' Each postback that should keep the modal open shows it explicitly, and
                ' popUpdivcss() then runs as a startup script.
                modelPopWorkOrderList.Show()
                ScriptManager.RegisterStartupScript(Me, Me.GetType(), "text", "popUpdivcss()", True)

            End If
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    Protected Sub gvfloat_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvfloat.RowCommand
        Try
            If (e.CommandName = "AddQuote") Then

                Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim Contractorid As String = Convert.ToInt32(DirectCast(row.FindControl("lblContractorNo"), Label).Text.Trim())

                ' Carries library, contractor, enquiry and the current date range to the quotation
                ' page in the query string. Passing False lets the rest of the page lifecycle
                ' finish instead of aborting the request thread.
                HttpContext.Current.Response.Redirect("~/Quotation.aspx?LibId=" & hdLibNo.Value & "&ContractorId=" & Contractorid & "&EnquiryId=" & hdfilterEnquiryId.Text & "&Menu=Enquiry&EnquiryNo=" & hdfilterEnquiryNo.Text & "&EnquiryFromDate=" & txtFromDate.Text.Trim() & "&EnquiryToDate=" & txtToDate.Text.Trim(), False)
            End If
        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads contractors for the enquiry in hdfilterEnquiryId, using the page-level labour category
    ''' and contractor filters. A contractor in table 0 that also appears in table 1 gets its
    ''' checkbox ticked and its Add Quotation link enabled; every other contractor is unticked with
    ''' the link disabled, so Add Quote works only for contractors present in table 1.
    ''' </summary>
    Protected Sub BindFloat()
        Try
            Dim intPageIndex As Integer = GridViewPager1.PagerCurrentPage - GridViewPager1.DataContainerPageIndexPageNumberDifference
            GridViewPager1.Visible = False
            Dim intEnquiryId As Integer = Val(hdfilterEnquiryId.Text)
            Dim _EnquiryBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim dsDetails As New DataSet
            dsDetails = _EnquiryBL.GetContractorBylabCont(Val(intEnquiryId), Val(hdLabourCategory.Value), Val(hdFilterContId.Value), 0, SessionManager.GUID)

            Dim dsCount = 0
            If Not dsDetails.Tables(0) Is Nothing And dsDetails.Tables(0).Rows.Count > 0 Then
                dsCount = dsDetails.Tables(0).Rows.Count
            End If


            If dsDetails.Tables(0).Rows.Count > 0 Then
                ' Unlike BindMainGrid, this binds all of table 0; the pager only receives the
                ' total count.
                gvfloat.DataSource = dsDetails.Tables(0)
                gvfloat.DataBind()
                gvfloat.HeaderRow.TableSection = TableRowSection.TableHeader
                GridViewPager1.PagerRecordCount = dsCount
                ' For example, 7 contractors at 5 per page give 1.4, which becomes 2 pages.
                Dim PgCount As Double = Convert.ToDouble(Decimal.Divide(dsCount, GridViewPager1.PagerDataContainerSize))
                GridViewPager1.PagerMaxPageIndex = Math.Ceiling(PgCount)
                GridViewPager1.Visible = True

                For Each rowItem As GridViewRow In gvfloat.Rows
                    Dim _chk As CheckBox = CType(rowItem.FindControl("chkListContractor"), CheckBox)
                    Dim _lnk As LinkButton = CType(rowItem.FindControl("lnkAddQuotation"), LinkButton)

                    Dim lblContractorNo As Label = CType(rowItem.FindControl("lblContractorNo"), Label)

                    ' The label text is placed into the filter expression, so it must be a plain
                    ' numeric id for Select to parse it.
                    Dim Rows As Data.DataRow() = dsDetails.Tables(1).Select("Contractor_Id =" & lblContractorNo.Text)
                    If Rows.Length > 0 Then
                        _chk.Checked = True
                        _lnk.Enabled = True
                    Else
                        _chk.Checked = False
                        _lnk.Enabled = False
                    End If
                Next

            Else
                gvfloat.DataSource = dtEmpty
                gvfloat.DataBind()
            End If

        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-queries contractors with the modal's own dropdowns instead of the page-level hidden
    ''' filters. Checkboxes are ticked from table 1 as in BindFloat, but each Add Quotation link
    ''' keeps whatever state the template gave it.
    ''' </summary>
    Protected Sub floatbtnserach_Click(sender As Object, e As EventArgs) Handles floatbtnserach.Click
        Try
            Dim intPageIndex As Integer = GridViewPager1.PagerCurrentPage - GridViewPager1.DataContainerPageIndexPageNumberDifference
            GridViewPager1.Visible = False
            Dim _EnquiryBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim dsDetails As New DataSet
            dsDetails = _EnquiryBL.GetContractorBylabCont(Val(hdfilterEnquiryId.Text), Val(ddlLabourCat.SelectedValue), Val(ddlContractorname.SelectedValue), 0, SessionManager.GUID)

            Dim dsCount = 0
            If Not dsDetails.Tables(0) Is Nothing And dsDetails.Tables(0).Rows.Count > 0 Then
                dsCount = dsDetails.Tables(0).Rows(0)(0)
            End If


            If dsDetails.Tables(0).Rows.Count > 0 Then
                gvfloat.DataSource = dsDetails.Tables(0)
                gvfloat.DataBind()
                gvfloat.HeaderRow.TableSection = TableRowSection.TableHeader
                GridViewPager1.PagerRecordCount = dsCount
                Dim PgCount As Double = Convert.ToDouble(Decimal.Divide(dsCount, GridViewPager1.PagerDataContainerSize))
                GridViewPager1.PagerMaxPageIndex = Math.Ceiling(PgCount)
                GridViewPager1.Visible = True

                For Each rowItem As GridViewRow In gvfloat.Rows
                    Dim _chk As CheckBox = CType(rowItem.FindControl("chkListContractor"), CheckBox)
                    Dim lblContractorNo As Label = CType(rowItem.FindControl("lblContractorNo"), Label)

                    Dim Rows As Data.DataRow() = dsDetails.Tables(1).Select("Contractor_Id =" & lblContractorNo.Text)
                    If Rows.Length > 0 Then
                        _chk.Checked = True
                    Else
                        _chk.Checked = False
                    End If
                Next

            Else
                gvfloat.DataSource = dtEmpty
                gvfloat.DataBind()
            End If
            ' Shown again, because otherwise the modal is closed after this search postback.
            modelPopWorkOrderList.Show()
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "text", "popUpdivcss()", True)

        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the ids of ticked rows with commas (ticks on ids 12, 15 and 40 give "12,15,40") and
    ''' submits them with today's date as dd/MM/yyyy, the user name and the session GUID. Only rows
    ''' in the currently bound grid are read.
    ''' </summary>
    Protected Sub btnSaveFloatHistory_Click(sender As Object, e As EventArgs) Handles btnSaveFloatHistory.Click
        Try


            Dim contractorids As String = ""

            ' Used as a flag: it is set to 1 on a ticked row and never counts past that.
            Dim itemSelected As Integer = 0
            Dim _EnquiryBL As New BusinessLogicLayer.EnquiryGenerationBL
            For Each rowItem As GridViewRow In gvfloat.Rows
                Dim _chk As CheckBox = CType(rowItem.FindControl("chkListContractor"), CheckBox)
                If _chk.Checked Then
                    Dim lblContractorNo As Label = CType(rowItem.FindControl("lblContractorNo"), Label)
                    If contractorids = "" Then
                        contractorids = lblContractorNo.Text
                    Else
                        contractorids = contractorids & "," & lblContractorNo.Text
                    End If
                    itemSelected = 1
                End If
            Next
            If itemSelected > 0 Then


                ' On success the modal is not shown again, so it closes after this postback.
                _EnquiryBL.SubmitEnquiryFloat(Val(hdfilterEnquiryId.Text), 0, Format(DateTime.Now.AddDays(0), "dd/MM/yyyy"), 0, 0, 0, Session("username"), SessionManager.GUID, contractorids)
                ShowMessage("Float done successfully", "success")
            Else
                ' With nothing ticked, nothing is saved and the modal is reopened so contractors
                ' can be picked.
                ShowMessage("Please Select Contractor", "error")
                modelPopWorkOrderList.Show()

            End If

        Catch ex As Exception
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
End Class
