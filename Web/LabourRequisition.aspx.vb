' Code-behind for a labour requisition page that filters a project's requisition lines by date
' range, labour category, labour and WBS task, and shows them as an outer grid with a detail grid
' nested in each row. The load and pager events rebuild the outer grid through Bindgrid, which
' then fills every nested grid through the RowDataBound handler. Later postbacks read the rendered
' grid controls back. Generate saves checked detail rows through InsertUpdateLabourRequisition.
' Print and Excel copy every row into a report staging table keyed by user, company and session
' GUID, then hand the client a report URL or a JSON list of exported files.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Collections.Generic
Imports System.Data
Imports System.Collections
Imports BusinessLogicLayer
Imports BusinessLogicLayer.AttachmentBL
Imports DataAccessLayer
Imports System.Web
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Web.Services
Imports Newtonsoft.Json

Partial Class LabourRequisition
    Inherits PageBase
    ''' <summary>
    ''' Declared but never assigned here, so it stays Nothing; binding it clears a nested grid when
    ''' its query returns no rows.
    ''' </summary>
    Dim dtempty As DataTable
    Dim oblSearchBl As New BusinessLogicLayer.SearchBL
    ''' <summary>
    ''' Script text that Page_PreRender extends with SetChosen() and registers as a startup script
    ''' on each request.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' PreRender runs after every click handler, so SetChosen() is emitted on full and partial
    ''' postbacks. The "ajax" key is also used by imgBtnExcel_Click, and ScriptManager keeps only
    ''' the first script registered under a given type and key.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' The base Page_Load runs first. Only the first request sets default dates, so postbacks keep
    ''' the range the user typed.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        MyBase.Page_Load(sender, e)
        Try
            Dim scr As New ScriptManager
            scr = ScriptManager.GetCurrent(Page)

            If (Page.IsPostBack = False) Then
                Dim strLabourId, strLabourCatText As String
                If Not Request.QueryString("LabourCat") Is Nothing Then
                    strLabourId = Request.QueryString("LabourCat")
                    strLabourCatText = Request.QueryString("LabourCatText")

                End If
                ' The range runs from 30 days back to tomorrow, written as dd/MM/yyyy. Later
                ' Convert.ToDateTime calls parse this text with the thread culture, so that
                ' culture must read this format.
                txtFromDate.Text = Format(Date.Now.AddDays(-30), "dd/MM/yyyy")
                txtToDate.Text = Format(Date.Now.AddDays(+1), "dd/MM/yyyy")
            End If
            ' Runs on every request, so the hidden fields always give client script the current
            ' session GUID and this page's document type.
            hdGUID.Value = SessionManager.GUID
            hdDocTypeID.Value = CommonUtility.DocumentTypes.LabourRequisition

        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds "User=..." plus "; Additional Info=..." and sends it to the shared error service
    ''' under the "Labour Requisition" prefix. Callers already pass user and company, so the user
    ''' name appears twice in the logged text. If logging itself throws, the exception text is
    ''' written straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try

            Dim strMessage As New StringBuilder
            strMessage.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strMessage.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Labour Requisition" & strMessage.ToString)
        Catch exp As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exp.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Shows a swal popup titled with the ModuleName app setting. MessageType goes into the popup's
    ''' type field, for example "success" or "error".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)

        Dim strModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside single-quoted JavaScript. Backslashes are doubled, line
        ' breaks are dropped and apostrophes are removed, so "Can't save" is shown as "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim msg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", strModuleName, Message, MessageType)

        Dim sb As New StringBuilder()

        sb.Append("<script language='javascript'>")
        sb.Append(msg)
        sb.Append("</script>")
        ' ScriptManager ignores a second registration with the same type and key, so one postback
        ' shows only the first message registered under "showMessage".
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", sb.ToString(), False)
    End Sub
    ''' <summary>
    ''' Fills the outer grid for the current pager page and sets the pager's record count and page
    ''' count. The WBS node selected in the tree popup, if any, becomes the task filter passed to
    ''' the data layer.
    ''' </summary>
    Public Sub Bindgrid()
        Try
            Dim strAccTaskNo As String = ""
            Dim dtresult As New DataTable
            Dim dtrequisitionDetail As New DataTable
            Dim rqd As New DataAccessLayer.LabourRequisitionDL
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strAccTaskNo = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim Labourcat As Integer = Val(hdLabourCategory.Value)
            ' The pager's page number is shifted by the pager's own page-index difference before
            ' it goes to the data layer, together with the page size.
            Dim PagerCurrentPage As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            divGrid.Visible = True

            ' Group-by 0 gives one outer row per labour (columns 1 and 4–6 shown). Any other
            ' choice gives one row per task (columns 2 and 3 shown). The detail flag and task
            ' arguments are 0 here, so this call returns header rows.
            If rbGroupby.SelectedValue = 0 Then
                dtresult = rqd.GetRequisitionAllDetails(Val(hdProjNo.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text),
                                                        Val(hdLabourCategory.Value), Val(hdLabourList.Value), strAccTaskNo, rbGroupby.SelectedValue, 0, 0, PagerCurrentPage, GridViewPager.PagerDataContainerSize)
                ' Empty columns are added for fields that only the other grouping returns, so
                ' binding expressions in the row template that name them still find a column.
                dtresult.Columns.Add("TaskNm")
                dtresult.Columns.Add("Taskno")
                dtresult.Columns.Add("start_date")
                gvLabourresulthead.DataSource = dtresult
                gvLabourresulthead.DataBind()
                ' Moves the header row into a thead section, which client-side table scripts rely
                ' on.
                gvLabourresulthead.HeaderRow.TableSection = TableRowSection.TableHeader
                gvLabourresulthead.Columns(1).Visible = True
                gvLabourresulthead.Columns(2).Visible = False
                gvLabourresulthead.Columns(3).Visible = False
                gvLabourresulthead.Columns(4).Visible = True
                gvLabourresulthead.Columns(5).Visible = True
                gvLabourresulthead.Columns(6).Visible = True
            Else
                dtresult = rqd.GetRequisitionAllDetails(Val(hdProjNo.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text),
                                                        Val(hdLabourCategory.Value), Val(hdLabourList.Value), strAccTaskNo, rbGroupby.SelectedValue, 0, 0, PagerCurrentPage, GridViewPager.PagerDataContainerSize)
                ' Same as the labour branch: placeholder columns are added for fields returned
                ' only when grouping by labour.
                dtresult.Columns.Add("Labour_Name")
                dtresult.Columns.Add("Labour_No")
                dtresult.Columns.Add("Lead_Time")
                dtresult.Columns.Add("qty")
                dtresult.Columns.Add("Unit_Name")
                gvLabourresulthead.DataSource = dtresult
                gvLabourresulthead.DataBind()
                gvLabourresulthead.HeaderRow.TableSection = TableRowSection.TableHeader
                gvLabourresulthead.Columns(1).Visible = False
                gvLabourresulthead.Columns(2).Visible = True
                gvLabourresulthead.Columns(3).Visible = True
                gvLabourresulthead.Columns(4).Visible = False
                gvLabourresulthead.Columns(5).Visible = False
                gvLabourresulthead.Columns(6).Visible = False
            End If
            ' Mono's GridView fills Rows only after DataBind, so RowDataBound saw no rows: bind the inner grids now.
            gvLabourresulthead_RowDataBound(gvLabourresulthead, Nothing)
            Dim intRecordCount As Integer = 0
            If (Not dtresult Is Nothing AndAlso dtresult.Rows.Count > 0) Then
                ' The data layer's DataSet carries the total row count in its second table. The
                ' grid table is its first table, so this count covers all pages, not just the rows
                ' shown.
                intRecordCount = dtresult.DataSet.Tables(1).Rows(0)("RecordCount")
            End If
            GridViewPager.PagerRecordCount = intRecordCount
            ' Decimal division then rounding up gives the last page. For example, 45 records with
            ' a page size of 20 gives 2.25, which becomes 3 pages.
            Dim d As Double = Convert.ToDouble(Decimal.Divide(CType(intRecordCount, Decimal), CType(GridViewPager.PagerDataContainerSize, Decimal)))

            Dim intMaxPageIndex As Integer = Math.Ceiling(d)
            GridViewPager.PagerMaxPageIndex = CType(Math.Ceiling(d), Integer)
            GridViewPager.Visible = True

        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the page size to the pager's initial size and the page to the first page before
    ''' binding, so the first page is shown at the default size.
    ''' </summary>
    Private Sub InitialGridBind()
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage

            Bindgrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears and hides the results before the WBS tree opens, so the grid is never shown for a
    ''' task filter different from the one being chosen.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles imgbtnWBSFilter.Click
        Try
            gvLabourresulthead.DataSource = Nothing
            gvLabourresulthead.DataBind()
            divGrid.Visible = False
            WBSTreePopUp.InitiateWBSTree(Val(hdProjNo.Value))
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only the label changes here. The selected node's tree id is read later by Bindgrid, the
    ''' detail load and the report actions as the task filter.
    ''' </summary>
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected
        Try
            lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Searching always restarts at the first page. The pager is repopulated after binding because
    ''' Bindgrid has just set the new page count.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(sender As Object, e As EventArgs) Handles imgBtnLoadData.Click
        Try
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            Bindgrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            ' Collapses the filter panel and expands the results panel.
            CollapsiblePanelExtender3.ClientState = False
            CollapsiblePanelExtender1.ClientState = True
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Redirecting to the same URL throws away all posted state, so the next request is a first
    ''' visit and the default dates come back.
    ''' </summary>
    Protected Sub imgBtnReset_Click(sender As Object, e As EventArgs) Handles imgBtnReset.Click
        Response.Redirect(System.Web.HttpContext.Current.Request.Url.ToString(), True)
    End Sub

    ''' <summary>
    ''' Ignores e and walks every outer row, running one detail query per row with the detail flag
    ''' set to 1. Because of this, a single call after DataBind fills every nested grid.
    ''' </summary>
    Protected Sub gvLabourresulthead_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvLabourresulthead.RowDataBound
        Try
            Dim strAccTaskNo As String = ""
            Dim rqd As New DataAccessLayer.LabourRequisitionDL
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strAccTaskNo = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim Labourcat As Integer = Val(hdLabourCategory.Value)

            ' Grouping by labour filters detail rows by the row's hidden labour number. Grouping
            ' by task passes labour 0 and the row's hidden task number.
            If rbGroupby.SelectedValue = 0 Then
                For Each gvr As GridViewRow In gvLabourresulthead.Rows
                    Dim dtrequisitionDetail As New DataTable
                    Dim lblLabourNo = DirectCast(gvr.FindControl("hdlabourno"), HiddenField)
                    Dim gvRequisitionDetails As GridView = DirectCast(gvr.FindControl("gvLabourresultdetail"), GridView)
                    ' The category from the hidden field and the WBS task filter are applied here
                    ' too, so details match the header query's filters.
                    dtrequisitionDetail = rqd.GetRequisitionAllDetails(Val(hdProjNo.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text),
                                                        Labourcat, lblLabourNo.Value, strAccTaskNo, rbGroupby.SelectedValue, 1, 0, 0, 0)
                    gvRequisitionDetails.Columns(2).Visible = False
                    gvRequisitionDetails.Columns(3).Visible = True
                    gvRequisitionDetails.Columns(4).Visible = True
                    gvRequisitionDetails.Columns(5).Visible = True
                    gvRequisitionDetails.Columns(6).Visible = True
                    gvRequisitionDetails.Columns(7).Visible = True
                    gvRequisitionDetails.Columns(8).Visible = True
                    gvRequisitionDetails.Columns(9).Visible = True
                    gvRequisitionDetails.Columns(10).Visible = True
                    gvRequisitionDetails.Columns(11).Visible = True

                    If dtrequisitionDetail.Rows.Count > 0 Then
                        gvRequisitionDetails.DataSource = dtrequisitionDetail
                        gvRequisitionDetails.DataBind()
                    Else
                        ' An empty result binds Nothing, which clears rows left over from an
                        ' earlier binding.
                        gvRequisitionDetails.DataSource = dtempty
                        gvRequisitionDetails.DataBind()
                    End If
                Next
            Else
                ' Column 2 is shown and column 3 hidden, the opposite of the labour grouping,
                ' because in this mode the outer row already gives the task.
                For Each gvr As GridViewRow In gvLabourresulthead.Rows
                    Dim dtresultdetail As New DataTable
                    Dim lblTaskNo = DirectCast(gvr.FindControl("hdtaskno"), HiddenField)
                    Dim gvresultdata As GridView = DirectCast(gvr.FindControl("gvLabourresultdetail"), GridView)
                    dtresultdetail = rqd.GetRequisitionAllDetails(Val(hdProjNo.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text),
                                                        Val(hdLabourCategory.Value), 0, strAccTaskNo, rbGroupby.SelectedValue, 1, lblTaskNo.Value, 0, 0)
                    dtresultdetail.Columns.Add("TaskNm")
                    gvresultdata.Columns(2).Visible = True
                    gvresultdata.Columns(3).Visible = False
                    gvresultdata.Columns(4).Visible = True
                    gvresultdata.Columns(5).Visible = True
                    gvresultdata.Columns(6).Visible = True
                    gvresultdata.Columns(7).Visible = True
                    gvresultdata.Columns(8).Visible = True
                    gvresultdata.Columns(9).Visible = True
                    gvresultdata.Columns(10).Visible = True
                    gvresultdata.Columns(11).Visible = True
                    If dtresultdetail.Rows.Count > 0 Then
                        gvresultdata.DataSource = dtresultdetail
                        gvresultdata.DataBind()
                        ' A thead section is set only when rows were bound.
                        gvresultdata.HeaderRow.TableSection = TableRowSection.TableHeader
                    Else
                        gvresultdata.DataSource = dtempty
                        gvresultdata.DataBind()
                    End If
                Next
            End If
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the pager when the user changes page. Leaving edit mode first makes the rebind
    ''' draw every row read-only.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvLabourresulthead.EditIndex = -1
            Bindgrid()
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when a quantity in a nested grid changes. It normalises that box to four decimals and
    ''' recomputes the outer row's total from every quantity box in the same nested grid.
    ''' </summary>
    Protected Sub lblqtyDetail_TextChanged(sender As Object, e As EventArgs)
        Try
            Dim qty As Double = 0
            Dim txtfield As TextBox = DirectCast(sender, TextBox)
            If String.IsNullOrEmpty(txtfield.Text.Trim()) Then
                txtfield.Text = "0"
            End If
            ' For example, "2.5" becomes "2.5000".
            txtfield.Text = String.Format("{0:0.0000}", Convert.ToDouble(txtfield.Text))
            Dim InnerGridRow As GridViewRow = DirectCast(txtfield.NamingContainer, GridViewRow)
            ' The row's parent is the grid's inner table, and that table's parent is the nested
            ' GridView itself.
            Dim Grid As GridView = TryCast(InnerGridRow.Parent.Parent, GridView)
            ' For example, boxes holding 1.5 and 2.25 produce a total label of "3.7500".
            For Each gvr As GridViewRow In Grid.Rows
                Dim txt As TextBox = DirectCast(gvr.FindControl("lblqtyDetail"), TextBox)
                qty = qty + Convert.ToDouble(txt.Text)
            Next

            ' The nested grid's naming container is the outer row that holds the total label and
            ' the expand/collapse controls.
            Dim gvrlblTaskNo As GridViewRow = DirectCast(Grid.NamingContainer, GridViewRow)
            Dim lblqty As Label = DirectCast(gvrlblTaskNo.FindControl("lblqty"), Label)
            Dim imgexpcol As ImageButton = TryCast(gvrlblTaskNo.FindControl("imgbtnExpandCollapse1"), ImageButton)
            Dim pnllot As Panel = TryCast(gvrlblTaskNo.FindControl("pnllot"), Panel)
            ' Sets the minus icon and display:block so the edited group stays expanded when the
            ' postback renders.
            imgexpcol.ImageUrl = "Images/minusnew.gif"
            pnllot.Attributes.Add("style", "display:block")
            lblqty.Text = String.Format("{0:0.0000}", qty)
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves every checked detail row with a quantity above zero. The requisition date is today and
    ''' the second date is 15 days later.
    ''' </summary>
    Protected Sub imggenerateReq_Click(sender As Object, e As EventArgs) Handles imggenerateReq.Click
        Try
            Dim rqd As New DataAccessLayer.LabourRequisitionDL
            ' Assigning Nothing to an Integer gives 0.
            Dim ioreqno As Integer = Nothing
            For Each gvr As GridViewRow In gvLabourresulthead.Rows
                Dim gvrdetail As GridView = DirectCast(gvr.FindControl("gvLabourresultdetail"), GridView)
                Dim gvrpnllot As Panel = DirectCast(gvr.FindControl("pnllot"), Panel)
                For Each dgr As GridViewRow In gvrdetail.Rows
                    Dim chkDetailSelect = DirectCast(dgr.FindControl("chkselect"), CheckBox)
                    If chkDetailSelect.Checked = True Then
                        Dim hdLabourNoDetail = DirectCast(dgr.FindControl("hdlabournoDetail"), HiddenField)
                        Dim lblReqNoDetail = DirectCast(dgr.FindControl("lblReqNoDetail"), Label)
                        Dim hdTaskNoDetail = DirectCast(dgr.FindControl("hdtasknoDetail"), HiddenField)
                        Dim lblqtyDetail = DirectCast(dgr.FindControl("lblqtyDetail"), TextBox)
                        Dim txtSpecification = DirectCast(dgr.FindControl("txtSpecification"), HtmlTextArea)
                        Dim txtRemark = DirectCast(dgr.FindControl("txtRemark"), HtmlTextArea)

                        ' A blank requisition number is passed as 0. The returned number is
                        ' written back into the label, so a later click on the same row passes
                        ' that number instead.
                        If lblReqNoDetail.Text = "" Then
                            ioreqno = 0
                        Else
                            ioreqno = Convert.ToInt32(lblReqNoDetail.Text)
                        End If

                        ' Stores 0 for a row with no task, so Convert.ToInt32 below does not fail
                        ' on an empty value.
                        If hdTaskNoDetail.Value = "" Then
                            hdTaskNoDetail.Value = 0
                        End If
                        ' Rows with zero or negative quantity are not saved, and their requisition
                        ' number label is cleared.
                        If (Convert.ToDecimal(lblqtyDetail.Text) > 0) Then
                            lblReqNoDetail.Text = rqd.InsertUpdateLabourRequisition(ioreqno, Val(hdProjNo.Value), Convert.ToInt32(hdTaskNoDetail.Value), Convert.ToInt32(hdLabourNoDetail.Value), Now().Date, DateTime.Now.AddDays(+15), Convert.ToDecimal(lblqtyDetail.Text), txtSpecification.Value, txtRemark.Value, CommonUtility.RequisitionStatus.InsertComplete)
                            ShowMessage("Requisition generated Successfully!!! ", "success")
                        Else
                            lblReqNoDetail.Text = ""
                        End If
                        ' The row is unchecked whether or not it was saved, so pressing generate
                        ' again only handles newly checked rows.
                        chkDetailSelect.Checked = False
                    End If
                Next
            Next
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the visible grid into the report staging table, then opens a report filtered to this
    ''' project, the date range, the user and the session GUID.
    ''' </summary>
    Protected Sub imgBtnPrint_Click(sender As Object, e As EventArgs) Handles imgBtnPrint.Click
        Try
            Dim strAccTaskNo As String = ""
            Dim dtTempdetail As New DataTable
            Dim dtTempresult As New DataTable
            Dim rqd As New DataAccessLayer.LabourRequisitionDL
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strAccTaskNo = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim lblID As Integer = Val(hdLabourCategory.Value)
            Dim strDateFilter As String = "", strProjectFilter As String = "", strCategoryFilter As String = ""
            Dim objRpt As New DataAccessLayer.ReportsDL
            Dim dtRpt As New DataTable
            ' Without a project it only shows an error popup and stages nothing.
            If Val(hdProjNo.Value) = 0 Then
                ShowMessage("Please select Project", "error")
                Exit Sub
            End If
            ' Deletes earlier staged rows for this user, company and session before inserting, so
            ' the report shows only the current grid.
            rqd.SP_Web_Rpt_Procurenment_Delete(Session("username"), Session("CompName"), SessionManager.GUID)
            For Each gvr As GridViewRow In gvLabourresulthead.Rows
                Dim hdLabourNo = DirectCast(gvr.FindControl("hdlabourno"), HiddenField)
                Dim hdTaskNo = DirectCast(gvr.FindControl("hdtaskno"), HiddenField)
                Dim lblstartdate = DirectCast(gvr.FindControl("lblstartdate"), Label)
                Dim lblleadtime = DirectCast(gvr.FindControl("lblleadtime"), Label)
                Dim lblqty = DirectCast(gvr.FindControl("lblqty"), Label)
                Dim lblunit = DirectCast(gvr.FindControl("lblunit"), Label)
                Dim gvrdetail As GridView = DirectCast(gvr.FindControl("gvLabourresultdetail"), GridView)
                ' A header row with no start date is staged as 01/01/1900 and a blank quantity as
                ' 0, so the conversions below do not fail.
                If (lblstartdate.Text = "") Then
                    lblstartdate.Text = "01/01/1900"
                End If
                If (String.IsNullOrEmpty(lblqty.Text.Trim())) Then
                    lblqty.Text = "0"
                End If
                ' Header rows are staged with empty specification and remark. Detail rows below
                ' carry the text typed in their text areas.
                rqd.SP_Rpt_Procurenment_Insert(Val(hdLabourNo.Value), Val(hdTaskNo.Value), Convert.ToDateTime(lblstartdate.Text), Val(lblleadtime.Text),
                                               Convert.ToDouble(lblqty.Text), lblunit.Text, 0, "", "", 0, Session("username"), Session("CompName"), SessionManager.GUID)
                For Each dgr As GridViewRow In gvrdetail.Rows
                    Dim hdLabourNoDetail = DirectCast(dgr.FindControl("hdlabournoDetail"), HiddenField)
                    Dim hdTaskNoDetail = DirectCast(dgr.FindControl("hdtasknoDetail"), HiddenField)
                    Dim lblstartdateDetail = DirectCast(dgr.FindControl("lblstartdateDetail"), Label)
                    Dim lblleadtimeDetail = DirectCast(dgr.FindControl("lblleadtimeDetail"), Label)
                    Dim lblqtyDetail = DirectCast(dgr.FindControl("lblqtyDetail"), TextBox)
                    Dim lblunitDetail = DirectCast(dgr.FindControl("lblunitDetail"), Label)
                    Dim txtSpecification = DirectCast(dgr.FindControl("txtSpecification"), HtmlTextArea)
                    Dim txtRemark = DirectCast(dgr.FindControl("txtRemark"), HtmlTextArea)
                    Dim lblReqNoDetail = DirectCast(dgr.FindControl("lblReqNoDetail"), Label)
                    Dim ioreqnoDetail As Integer
                    If lblReqNoDetail.Text = "" Then
                        ioreqnoDetail = 0
                    Else
                        ioreqnoDetail = Convert.ToInt32(lblReqNoDetail.Text)
                    End If
                    ' Detail rows are converted without blank checks, so each detail start date
                    ' and quantity must hold a value Convert can parse.
                    rqd.SP_Rpt_Procurenment_Insert(Val(hdLabourNoDetail.Value), Val(hdTaskNoDetail.Value), Convert.ToDateTime(lblstartdateDetail.Text), Val(lblleadtimeDetail.Text),
                                               Convert.ToDouble(lblqtyDetail.Text), lblunitDetail.Text, 0, txtSpecification.Value, txtRemark.Value, 0, Session("username"), Session("CompName"), SessionManager.GUID)

                Next
            Next

            ' The project label forms the first line of the report title, followed by the
            ' requisition date range.
            If Val(hdProjNo.Value) > 0 Then
                strProjectFilter = "Project: " & hdProjName.Value
            End If
            strProjectFilter += ", "
            strProjectFilter += System.Environment.NewLine

            strDateFilter = strProjectFilter + "Requisition Date Between '" + txtFromDate.Text + "' And '" & txtToDate.Text & "'"
            Dim reportName As String = "LabourRequisition"

            Dim url As New URLMessage
            ' When the IsExeceedReportLimit setting is missing, Convert.ToBoolean of Nothing gives
            ' False, so the direct viewer page in the Else branch is used.
            If (Not System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing = True And Convert.ToBoolean(System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit")) = True) Then
                ' The formula keeps staged rows whose start date minus lead time falls within the
                ' From and To dates. Each date is rebuilt as date(year, month, day) from the
                ' parsed text.
                strCategoryFilter = "{Project.Projno}  EQ " & Val(hdProjNo.Value) &
                                " AND ({Rpt_Procurenment.Start_dt}- {Rpt_Procurenment.Lead_Time}) in date(" & Convert.ToDateTime(txtFromDate.Text).Year & "," & Convert.ToDateTime(txtFromDate.Text).Month & " ," & Convert.ToDateTime(txtFromDate.Text).Day & ") to date(" & Convert.ToDateTime(txtToDate.Text).Year & "," & Convert.ToDateTime(txtToDate.Text).Month & " ," & Convert.ToDateTime(txtToDate.Text).Day & ")"



                strCategoryFilter = strCategoryFilter + " AND {Rpt_Procurenment.user_name}  EQ '" & Convert.ToString(Session("username")) & "'"

                strCategoryFilter = strCategoryFilter + " AND {Rpt_Procurenment.GUID}  EQ " & Val(SessionManager.GUID)
                ' All report parameters, including the selection formula and title, go into one
                ' encrypted string that is appended to the ReportingUrl setting.
                Dim strEncrypt = url.Encrypt("FileName=" + reportName + "&FromDate=" + txtFromDate.Text + "&ToDate=" + txtToDate.Text + "&GUID=" & Val(SessionManager.GUID) & "&SelectionFormulas=" + strCategoryFilter + "&ReportTitle=" & strDateFilter + "")
                Dim reportingUrl As String
                Dim finalUrl As String
                reportingUrl = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                finalUrl = reportingUrl + strEncrypt
                System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "alert", "PrintAll('" & HttpUtility.JavaScriptStringEncode(finalUrl) & "')", True)
            Else
                ' This branch uses "=" where the other uses "EQ", and it sends each parameter
                ' URL-encoded in plain text to ViewLabourReqReports.aspx.
                strCategoryFilter = "{Project.Projno} = " & Val(hdProjNo.Value)
                strCategoryFilter = strCategoryFilter & "AND ({Rpt_Procurenment.Start_dt}- {Rpt_Procurenment.Lead_Time}) in date(" & Convert.ToDateTime(txtFromDate.Text).Year & "," & Convert.ToDateTime(txtFromDate.Text).Month & " ," & Convert.ToDateTime(txtFromDate.Text).Day & ") to date(" & Convert.ToDateTime(txtToDate.Text).Year & "," & Convert.ToDateTime(txtToDate.Text).Month & " ," & Convert.ToDateTime(txtToDate.Text).Day & ")"

                strCategoryFilter = strCategoryFilter + " AND {Rpt_Procurenment.user_name} = '" & Convert.ToString(Session("username")) & "'"

                strCategoryFilter = strCategoryFilter + " AND {Rpt_Procurenment.GUID} = " & Val(SessionManager.GUID)
                Dim strPhysicalFile As String = "ViewLabourReqReports.aspx?FileName=" & reportName & "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & "&ToDate=" & Server.UrlEncode(txtToDate.Text) & "&SelectionFormulas=" & Server.UrlEncode(strCategoryFilter.ToString()) & " "

                ' The URL is JavaScript-string-encoded because it sits inside a single-quoted
                ' PrintAll(...) call.
                System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "alert", "PrintAll('" & HttpUtility.JavaScriptStringEncode(strPhysicalFile) & "')", True)
            End If
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stages the grid as Print does, then builds one or more spreadsheet files from the data
    ''' layer's paged export. The outcome is sent to client script ExportExcelCodeBehind as JSON.
    ''' </summary>
    Protected Sub imgBtnExcel_Click(sender As Object, e As EventArgs) Handles imgBtnExcel.Click
        Dim SearchResultJSON As ExportExcelResponse = New ExportExcelResponse
        Try
            Dim strAccTaskNo As String = ""
            Dim dtTempdetail As New DataTable
            Dim dtTempresult As New DataTable
            Dim rqd As New DataAccessLayer.LabourRequisitionDL
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strAccTaskNo = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim lblID As Integer = Val(hdLabourCategory.Value)
            Dim strDateFilter As String = "", strProjectFilter As String = "", strCategoryFilter As String = ""
            Dim objRpt As New DataAccessLayer.ReportsDL
            Dim dtRpt As New DataTable
            ' Leaving here skips the JSON registration at the end, so the client gets only the
            ' error popup.
            If Val(hdProjNo.Value) = 0 Then
                ShowMessage("Please select Project", "error")
                Exit Sub
            End If
            rqd.SP_Web_Rpt_Procurenment_Delete(Session("username"), Session("CompName"), SessionManager.GUID)
            For Each gvr As GridViewRow In gvLabourresulthead.Rows
                Dim hdLabourNo = DirectCast(gvr.FindControl("hdlabourno"), HiddenField)
                Dim hdTaskNo = DirectCast(gvr.FindControl("hdtaskno"), HiddenField)
                Dim lblstartdate = DirectCast(gvr.FindControl("lblstartdate"), Label)
                Dim lblleadtime = DirectCast(gvr.FindControl("lblleadtime"), Label)
                Dim lblqty = DirectCast(gvr.FindControl("lblqty"), Label)
                Dim lblunit = DirectCast(gvr.FindControl("lblunit"), Label)
                Dim gvrdetail As GridView = DirectCast(gvr.FindControl("gvLabourresultdetail"), GridView)
                If (lblstartdate.Text = "") Then
                    lblstartdate.Text = "01/01/1900"
                End If
                If (String.IsNullOrEmpty(lblqty.Text.Trim())) Then
                    lblqty.Text = "0"
                End If
                rqd.SP_Rpt_Procurenment_Insert(Val(hdLabourNo.Value), Val(hdTaskNo.Value), Convert.ToDateTime(lblstartdate.Text), Val(lblleadtime.Text),
                                               Convert.ToDouble(lblqty.Text), lblunit.Text, 0, "", "", 0, Session("username"), Session("CompName"), SessionManager.GUID)
                For Each dgr As GridViewRow In gvrdetail.Rows
                    Dim hdLabourNoDetail = DirectCast(dgr.FindControl("hdlabournoDetail"), HiddenField)
                    Dim hdTaskNoDetail = DirectCast(dgr.FindControl("hdtasknoDetail"), HiddenField)
                    Dim lblstartdateDetail = DirectCast(dgr.FindControl("lblstartdateDetail"), Label)
                    Dim lblleadtimeDetail = DirectCast(dgr.FindControl("lblleadtimeDetail"), Label)
                    Dim lblqtyDetail = DirectCast(dgr.FindControl("lblqtyDetail"), TextBox)
                    Dim lblunitDetail = DirectCast(dgr.FindControl("lblunitDetail"), Label)
                    Dim txtSpecification = DirectCast(dgr.FindControl("txtSpecification"), HtmlTextArea)
                    Dim txtRemark = DirectCast(dgr.FindControl("txtRemark"), HtmlTextArea)
                    Dim lblReqNoDetail = DirectCast(dgr.FindControl("lblReqNoDetail"), Label)
                    Dim ioreqnoDetail As Integer
                    If lblReqNoDetail.Text = "" Then
                        ioreqnoDetail = 0
                    Else
                        ioreqnoDetail = Convert.ToInt32(lblReqNoDetail.Text)
                    End If
                    rqd.SP_Rpt_Procurenment_Insert(Val(hdLabourNoDetail.Value), Val(hdTaskNoDetail.Value), Convert.ToDateTime(lblstartdateDetail.Text), Val(lblleadtimeDetail.Text),
                                               Convert.ToDouble(lblqtyDetail.Text), lblunitDetail.Text, 0, txtSpecification.Value, txtRemark.Value, 0, Session("username"), Session("CompName"), SessionManager.GUID)

                Next
            Next

            If Val(hdProjNo.Value) > 0 Then
                strProjectFilter = "Project: " & hdProjName.Value
            End If
            strProjectFilter += ", "
            strProjectFilter += System.Environment.NewLine

            strDateFilter = strProjectFilter + "Requisition Date Between '" + txtFromDate.Text + "' And '" & txtToDate.Text & "'"

            Dim mstrResultList As New List(Of ExportExcelFileList)
            Dim CustomExpMsg As String = ""
            Dim ISExcelCreated As Boolean = False
            Dim currentCount As Integer = 1
            ' The first call fetches page 1. Table 0 holds Total_Pages, ReportFileName and
            ' LogoFilePath, and table 2 holds the data rows used to decide whether anything
            ' exists.
            Dim dsData = rqd.ExpRpt_LabourRequisition(Val(hdProjNo.Value), Session("username"), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text), SessionManager.GUID, currentCount)
            If (Not dsData.Tables(2) Is Nothing AndAlso dsData.Tables(2).Rows.Count > 0) Then

                ' Total_Pages is read as text and converted implicitly to Integer.
                Dim TotalPage As Integer = dsData.Tables(0).Rows(0).Item("Total_Pages").ToString()
                Dim exportExcel As ExportExcelFileList = New ExportExcelFileList()
                Dim genericListType As ArrayList = New ArrayList()
                ' Clock ticks make the file names unique for this export. A five-digit page suffix
                ' follows, for example "_00003" for page 3.
                Dim entryCheckID As String = System.DateTime.Now.Ticks.ToString()
                If TotalPage = 1 Then
                    ' CreateExcelDocument's result is read by position: item 0 is the success
                    ' flag, item 1 the file name and item 2 the error message.
                    genericListType = CustomSpreadsheetService.CreateExcelDocument(dsData, dsData.Tables(0).Rows(0)("ReportFileName").ToString() + entryCheckID + "_" + currentCount.ToString("D5"), dsData.Tables(0).Rows(0)("LogoFilePath").ToString())
                    If genericListType(0) = True Then
                        ISExcelCreated = True
                        exportExcel.FileNmae = "Temp/" & genericListType(1)
                        mstrResultList.Add(exportExcel)
                    Else
                        ISExcelCreated = False
                        CustomExpMsg = genericListType(2)
                    End If

                Else
                    ' With several pages, every page is fetched again starting with page 1, giving
                    ' one file per page.
                    For currentCount = 0 To TotalPage - 1
                        exportExcel = New ExportExcelFileList()
                        dsData = rqd.ExpRpt_LabourRequisition(Val(hdProjNo.Value), Session("username"), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text), SessionManager.GUID, currentCount + 1)
                        ' A page whose data table comes back empty is skipped without changing the
                        ' success flag.
                        If (Not dsData.Tables(2) Is Nothing AndAlso dsData.Tables(2).Rows.Count > 0) Then
                            genericListType = CustomSpreadsheetService.CreateExcelDocument(dsData, dsData.Tables(0).Rows(0)("ReportFileName").ToString() + entryCheckID + "_" + (currentCount + 1).ToString("D5"), dsData.Tables(0).Rows(0)("LogoFilePath").ToString())
                            If genericListType(0) = True Then
                                ISExcelCreated = True
                                exportExcel.FileNmae = "Temp/" & genericListType(1)
                                mstrResultList.Add(exportExcel)
                            Else
                                ISExcelCreated = False
                                CustomExpMsg = genericListType(2)
                                ' The first failure stops the loop. Files already made stay in the
                                ' list, but IsSuccess reports False with that failure's message.
                                Exit For
                            End If

                        End If
                    Next
                End If


                If ISExcelCreated = True Then
                    SearchResultJSON.IsSuccess = True
                    SearchResultJSON.ExportExcelFileList = mstrResultList
                Else
                    SearchResultJSON.IsSuccess = False
                    SearchResultJSON.ClientMessage = CustomExpMsg
                End If
            Else
                SearchResultJSON.ClientMessage = "No Record"
                SearchResultJSON.IsSuccess = False
            End If
        Catch ex As Exception

            SearchResultJSON.IsSuccess = False
            SearchResultJSON.ClientMessage = ex.Message.ToString()
        End Try
        ' Registered outside the Try, so the client gets a JSON result after success, after a
        ' failure or after an exception, whose message is passed through.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", "ExportExcelCodeBehind(" & JsonConvert.SerializeObject(SearchResultJSON) & ")", True)

    End Sub

    ''' <summary>
    ''' Handles the select-all box in a nested grid's header. It copies its state to every row's
    ''' chkselect box in that grid and keeps the group expanded.
    ''' </summary>
    Protected Sub chkSelectAll_CheckedChanged(sender As Object, e As EventArgs)
        Try
            Dim chkHeader As CheckBox = CType(sender, CheckBox)
            Dim gvr As GridViewRow = DirectCast(chkHeader.NamingContainer, GridViewRow)
            ' The sender's row is the nested grid's header row, and that row's naming container is
            ' the nested GridView.
            Dim innerGrid As GridView = DirectCast(gvr.NamingContainer, GridView)
            Dim gvLabourresultdetail As CheckBox = DirectCast(gvr.FindControl("chkSelectAll"), CheckBox)
            ' The row's parent is the grid's inner table, and that table's parent is the same
            ' nested GridView. Its naming container below is the outer row.
            Dim Grid As GridView = TryCast(gvr.Parent.Parent, GridView)
            ' The box found here is the sender itself, so its checked state decides whether every
            ' row is checked or unchecked.
            If gvLabourresultdetail.Checked Then
                For i As Integer = 0 To innerGrid.Rows.Count - 1
                    Dim gvLabourresultdetailchk As CheckBox = DirectCast(innerGrid.Rows(i).FindControl("chkselect"), CheckBox)
                    gvLabourresultdetailchk.Checked = True
                Next
            End If
            If Not gvLabourresultdetail.Checked Then
                For i As Integer = 0 To innerGrid.Rows.Count - 1
                    Dim gvLabourresultdetailchk As CheckBox = DirectCast(innerGrid.Rows(i).FindControl("chkselect"), CheckBox)
                    gvLabourresultdetailchk.Checked = False
                Next
            End If
            Dim gvrlblTaskNo As GridViewRow = DirectCast(Grid.NamingContainer, GridViewRow)
            Dim imgexpcol As ImageButton = TryCast(gvrlblTaskNo.FindControl("imgbtnExpandCollapse1"), ImageButton)
            Dim pnllot As Panel = TryCast(gvrlblTaskNo.FindControl("pnllot"), Panel)
            imgexpcol.ImageUrl = "Images/minusnew.gif"
            pnllot.Attributes.Add("style", "display:block")
        Catch ex As Exception
            Dim strBuilder As New StringBuilder
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Serialized with JsonConvert for ExportExcelCodeBehind. ClientMessage is set only when
    ''' IsSuccess is False.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess() As Boolean
        Public Property ClientMessage() As String
        Public Property ExportExcelFileList() As List(Of ExportExcelFileList)
    End Class

    ''' <summary>
    ''' One exported file, as a path under Temp/ that the client uses to fetch it.
    ''' </summary>
    Public Class ExportExcelFileList

        Public Property FileNmae() As String

    End Class
End Class
