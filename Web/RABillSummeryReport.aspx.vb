' Lists RA bills or saved RA bill summaries for a date range in a paged grid, saves checked bills
' under one summary id, and opens a printable report built from the same filters. Project,
' contractor and work-order choices come from search popups that share one modal search control,
' which sends each result back by SearchType. The choices cascade: a project enables the other
' filters, a contractor sets the work-order search key, a work order fills the executed-by and RA
' bill lists, and the date boxes feed the summary-id list. BindGrid, btnPrint and the date
' handlers all read the rdlst mode (0 or 1), and the event handlers pass caught exceptions to
' ExceptionHandler.
Imports System.Text
Imports System.Data.SqlClient
Imports DataAccessLayer
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls


Partial Class RABillSummeryReport
    Inherits PageBase
#Region "  Error handler  "
    ''' <summary>
    ''' Sends the exception, with the user name and any extra text, to Services.ErrorHandlingService
    ''' and shows the string it returns in lblErrorMessage. The context string is the page name
    ''' followed directly by the message, e.g. "RABillSummeryReport.aspxUser=...; Additional
    ''' Info=...". If building or logging the message throws, the inner handler writes a red heading
    ''' and that second exception straight into the response instead.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            '//In case exception raised log the details
            Dim msg As StringBuilder = New StringBuilder
            msg.Append("User=" & Session("username"))
            ' An empty extra-info string adds nothing, while a Nothing value throws here and falls
            ' to the inner Catch.
            If strAdditionalInfo.Length > 0 Then
                msg.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Me.lblErrorMessage.Visible = True
            Me.lblErrorMessage.InnerText = Services.ErrorHandlingService(ex, "RABillSummeryReport.aspx" & msg.ToString)
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString)
        End Try
    End Sub
#End Region

#Region "Bind Drop Downs"
    ''' <summary>
    ''' Refills ddlSummaryId with the Summ_id values that ReportsDL returns for the current from/to
    ''' date range. It is called on first load, after saving, and when either date changes in mode
    ''' 1.
    ''' </summary>
    Private Sub GetSummeryId()
        Dim dt As DataTable
        Try
            Dim p As New ReportsDL

            ' Both date boxes are parsed with the current culture and sent again as yyyy-MM-dd.
            ' Empty or unparsable text throws into the Catch, and the old list stays because Clear
            ' has not run yet.
            dt = p.GetSummeryId(Convert.ToDateTime(Me.txtSummaryFromDate.Text).ToString("yyyy-MM-dd"), Convert.ToDateTime(Me.txtToSummaryDate.Text).ToString("yyyy-MM-dd"))
            ' The list is cleared before the checks below, so a Nothing or empty result leaves it
            ' with no items at all, not even --Select--. Val of the resulting empty SelectedValue
            ' is 0, so later filters treat it as no summary chosen.
            Me.ddlSummaryId.Items.Clear()
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    Me.ddlSummaryId.DataSource = dt
                    Me.ddlSummaryId.DataTextField = "Summ_id"
                    Me.ddlSummaryId.DataValueField = "Summ_id"
                    Me.ddlSummaryId.DataBind()
                    Dim lst As New ListItem
                    ' The placeholder has value 0, which BindGrid and btnPrint turn into "no
                    ' filter" through Val.
                    lst.Value = 0
                    lst.Text = "--Select--"
                    Me.ddlSummaryId.Items.Insert(0, lst)
                End If

            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

#Region "Bind Grid"
    ''' <summary>
    ''' Builds positional parameters for ReportsDL.GetRABillSummery from the filters, fetches one
    ''' page of rows plus a total count, binds the grid and sizes the pager. The order of
    ''' parameterList must match what GetRABillSummery reads: from date, to date, contractor,
    ''' project, executed by, status, work order, RA bill, summary id, then the mode flag.
    ''' </summary>
    Private Sub BindGrid()
        Dim DtSchExe As DataTable
        Try
            Dim rp As ReportsDL = New ReportsDL()
            Dim parameterList As ArrayList
            parameterList = New ArrayList
            DtSchExe = New DataTable()
            Dim ToatlCount As Integer
            parameterList.Add(Convert.ToDateTime(Me.txtSummaryFromDate.Text).ToString("yyyy-MM-dd"))
            parameterList.Add(Convert.ToDateTime(Me.txtToSummaryDate.Text).ToString("yyyy-MM-dd"))
            ' Each optional filter follows the same rule: Val reads the selected value as a
            ' number, and anything not above zero (empty, placeholder, non-numeric, negative) is
            ' sent as 0.
            If Val(Me.SearchPopContractor.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.SearchPopContractor.SelectedValue))
            Else
                parameterList.Add(0)
            End If

            If Val(Me.SearchPopupProject.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.SearchPopupProject.SelectedValue))
            Else
                parameterList.Add(0)
            End If

            If Val(Me.ddlExecutedBy.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.ddlExecutedBy.SelectedValue))
            Else
                parameterList.Add(0)
            End If
            ' Status is passed just as Val returns it, with no check against zero, so the
            ' dropdown's own value reaches the query unchanged.
            parameterList.Add(Val(Me.ddlStatus.SelectedValue))
            If Val(Me.SearchPopWorkOrder.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.SearchPopWorkOrder.SelectedValue))
            Else
                parameterList.Add(0)
            End If
            If Val(Me.ddlRABillNo.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.ddlRABillNo.SelectedValue))
            Else
                parameterList.Add(0)
            End If

            If Val(Me.ddlSummaryId.SelectedValue) > 0 Then
                parameterList.Add(Val(Me.ddlSummaryId.SelectedValue))
            Else
                parameterList.Add(0)
            End If

            ' Mode flag: rdlst 0 sends 0. rdlst 1 sends 2 and disables imgbtnSave when a specific
            ' summary id is chosen; otherwise it sends 1 and enables imgbtnSave.
            If Me.rdlst.SelectedValue = 0 Then
                parameterList.Add(0)
            ElseIf Me.rdlst.SelectedValue = 1 Then
                If Val(Me.ddlSummaryId.SelectedValue) <> 0 Then
                    parameterList.Add(2)
                    Me.imgbtnSave.Enabled = False
                Else
                    parameterList.Add(1)
                    Me.imgbtnSave.Enabled = True
                End If
            End If

            ' The row offset for the data layer is the current page number minus the pager's
            ' page-index difference; e.g. page 3 with a difference of 1 gives 2.
            Dim StartRowIndex As Int32 = Me.GridViewPager.PagerCurrentPage - Me.GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim dsBind As New DataSet
            ' Tables(0) holds the rows for this page and Tables(1) a single count of all matching
            ' rows. A result with fewer than two tables throws on the next check and is handled by
            ' the Catch.
            dsBind = rp.GetRABillSummery(parameterList, StartRowIndex, Me.GridViewPager.PagerDataContainerSize)
            ' The pager starts hidden and is shown again only when the page has rows.
            GridViewPager.Visible = False
            ToatlCount = 0
            If Not dsBind.Tables(1) Is Nothing Then
                If dsBind.Tables(1).Rows.Count > 0 Then
                    ToatlCount = dsBind.Tables(1).Rows(0).Item(0)
                End If
            End If
            If dsBind.Tables(0).Rows.Count > 0 Then
                Me.GridViewPager.PagerRecordCount = ToatlCount
                Me.pnlSearch.Visible = True
                Me.gvRABillSummeryBrowse.DataSource = dsBind.Tables(0)
                Me.gvRABillSummeryBrowse.DataBind()

                ' The page count rounds up: 45 matching rows with a container size of 20 gives
                ' 2.25, so PagerMaxPageIndex becomes 3.
                Dim calc As Double = (CDec(ToatlCount) / Me.GridViewPager.PagerDataContainerSize)
                Dim k As Integer = Math.Ceiling(calc)
                Me.GridViewPager.PagerMaxPageIndex = Math.Ceiling(calc)
                GridViewPager.Visible = True
            Else
                ' With no rows, binding Nothing clears whatever the grid showed from a previous
                ' search.
                Me.gvRABillSummeryBrowse.DataSource = Nothing
                Me.gvRABillSummeryBrowse.DataBind()
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#End Region

#Region "Bind Drop downs"
    ''' <summary>
    ''' Fills the executed-by list from all contractors for the session GUID and the RA bill list
    ''' from the chosen work order, but only when both a project and a work order are selected.
    ''' </summary>
    Private Sub BindDropdowns()
        Try
            Dim Onj As New RABillDL()
            Dim rp As New ReportsDL()
            Dim contractdt As DataTable
            Dim WorkOrderDt As DataTable
            ' Both SelectedValue strings are compared with 0 through late-bound conversion. And
            ' does not short-circuit, so both values are converted every time.
            If Me.SearchPopupProject.SelectedValue > 0 And Me.SearchPopWorkOrder.SelectedValue > 0 Then
                '' bind Executved by dropdown
                contractdt = rp.GetAllContractors(SessionManager.GUID)
                If contractdt IsNot Nothing Then
                    If contractdt.Rows.Count > 0 Then
                        ' Unlike ddlRABillNo below, ddlExecutedBy is not cleared first, so a
                        ' Nothing or empty contractor result leaves its previous items in place.
                        Me.ddlExecutedBy.DataSource = contractdt
                        Me.ddlExecutedBy.DataTextField = "Contnm"
                        Me.ddlExecutedBy.DataValueField = "Contno"
                        Me.ddlExecutedBy.DataBind()
                        Dim lst As New ListItem
                        lst.Value = 0
                        lst.Text = "--Select--"
                        Me.ddlExecutedBy.Items.Insert(0, lst)
                    End If
                End If

                ' bind RABill serial no dropdown
                WorkOrderDt = Onj.GetRABills(Me.SearchPopWorkOrder.SelectedValue)
                Me.ddlRABillNo.Items.Clear()
                If WorkOrderDt IsNot Nothing Then
                    If WorkOrderDt.Rows.Count > 0 Then
                        Me.ddlRABillNo.DataSource = WorkOrderDt
                        ' Each item shows the bill's serial number but posts RA_BillNo, which
                        ' BindGrid and btnPrint use as the bill filter.
                        Me.ddlRABillNo.DataTextField = "RABill_SrNo"
                        Me.ddlRABillNo.DataValueField = "RA_BillNo"
                        Me.ddlRABillNo.DataBind()
                        Dim lst As New ListItem
                        lst.Value = 0
                        lst.Text = "--Select--"

                        Me.ddlRABillNo.Items.Insert(0, lst)
                    End If
                End If
            End If


        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

#Region "Gridview Pager "
    ''' <summary>
    ''' Raised by the pager when the page changes. Edit mode is cancelled before rebinding so that
    ''' no row index stays in edit on the newly bound page.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            Me.gvRABillSummeryBrowse.EditIndex = -1
            Me.BindGrid()

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

#Region "Model Popup"
    ''' <summary>
    ''' All three search popups share SearchModalPop1. This method copies the calling control's
    ''' SearchType and context key into it before the initial grid bind, so the modal searches with
    ''' that control's settings and SearchModalPop1_ItemSelected can later tell which control opened
    ''' it.
    ''' </summary>
    Private Sub ShowModalPopup(ByVal SearchPopupControl As UserControls_SearchPopup, ByVal Strname As String)
        SearchModalPop1.SearchType = SearchPopupControl.SearchType
        SearchModalPop1.InputKey = SearchPopupControl.AutoExtenderContextKey
        SearchModalPop1.InitialGridBind(Strname)
    End Sub
    '' Modal Popup code
    Protected Sub SearchModalPop1_ItemSelected() Handles SearchModalPop1.ItemSelected
        Try
            ' Sends the picked item back by SearchType, matching the types Page_Load assigns: 1 to
            ' the project control, 3 to the contractor control and 27 to the work-order control.
            ' VB Case blocks do not fall through, so every other listed value does nothing.
            Select Case SearchModalPop1.SearchType
                Case 1
                    SearchModalPop1.SetSearchControls(SearchPopupProject)
                Case 2
                Case 3
                    SearchModalPop1.SetSearchControls(SearchPopContractor)
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
                Case 9
                Case 10
                Case 11
                Case 12
                Case 13
                Case 14
                Case 15
                Case 16
                Case 17
                Case 18
                Case 19
                Case 20
                Case 21
                Case 22
                Case 23
                Case 24
                Case 25
                Case 26
                Case 27
                    SearchModalPop1.SetSearchControls(SearchPopWorkOrder)
                Case 28
                Case 29
                Case 30
                Case 31
                Case 32
                Case 33
                Case 34

                Case 35


            End Select
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try

    End Sub
#End Region

#Region "Search popup event handlers"
    ''' <summary>
    ''' Choosing a project clears the message and opens up the dependent filters: the contractor and
    ''' work-order popups get control state 1, and both dependent dropdowns are enabled.
    ''' </summary>
    Protected Sub SearchPopupProject_SearchText_SearchSelected() Handles SearchPopupProject.SearchText_SearchSelected
        Try
            Me.lblMessage.Visible = False
            Me.lblMessage.InnerText = String.Empty


            Me.SearchPopContractor.SetControlState(1)
            Me.SearchPopWorkOrder.SetControlState(1)
            Me.ddlExecutedBy.Enabled = True
            Me.ddlRABillNo.Enabled = True
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
    Protected Sub SearchPopupProject_ShowModelPopup(ByVal StrName As String) Handles SearchPopupProject.ShowModelPopup
        Try
            Me.ShowModalPopup(SearchPopupProject, StrName)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a work order fills ddlExecutedBy and ddlRABillNo through BindDropdowns, which needs
    ''' both a project and a work order.
    ''' </summary>
    Protected Sub SearchPopWorkOrder_SearchText_SearchSelected() Handles SearchPopWorkOrder.SearchText_SearchSelected
        Try
            Me.lblMessage.Visible = False
            Me.lblMessage.InnerText = String.Empty

            Me.ddlRABillNo.Enabled = True
            Me.BindDropdowns()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
    Protected Sub SearchPopWorkOrder_ShowModelPopup(ByVal StrName As String) Handles SearchPopWorkOrder.ShowModelPopup
        Try
            Me.ShowModalPopup(SearchPopWorkOrder, StrName)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
    Protected Sub SearchPopContractor_SearchText_SearchSelected() Handles SearchPopContractor.SearchText_SearchSelected
        Try
            Me.lblMessage.Visible = False
            Me.lblMessage.InnerText = String.Empty


            Me.SearchPopWorkOrder.SetControlState(1)
            ' Gives the work-order popup a context key built from the chosen project and
            ' contractor as "project|0|contractor". For example, project 12 and contractor 5 give
            ' "12|0|5", and an unset side becomes 0.
            SearchPopWorkOrder.AutoExtenderContextKey = Val(Me.SearchPopupProject.SelectedValue) & "|" & 0 & "|" & Val(Me.SearchPopContractor.SelectedValue)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
    Protected Sub SearchPopContractor_ShowModelPopup(ByVal StrName As String) Handles SearchPopContractor.ShowModelPopup
        Try
            Me.ShowModalPopup(SearchPopContractor, StrName)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#End Region

#Region "Page Load"

    ''' <summary>
    ''' The base Page_Load runs first, outside the Try. On the first request this handler sets the
    ''' pager size, assigns each popup's SearchType (used to send modal results back), disables the
    ''' dependent dropdowns, hides the results panel, sets the date range from 30 days ago through
    ''' tomorrow and loads the summary ids for that range.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try

            If Not IsPostBack Then
                Me.GridViewPager.PagerDataContainerSize = Me.GridViewPager.PagerInitialDataContainerSize
                ' This runs before any project or work order can be chosen, so its selection check
                ' decides whether anything is filled here.
                Me.BindDropdowns()
                Me.SearchPopupProject.SearchType = 1 '' Project Control
                Me.SearchPopupProject.SetControlState(1)

                Me.SearchPopContractor.SearchType = 3


                Me.SearchPopWorkOrder.SearchType = 27

                Me.ddlRABillNo.Enabled = False
                Me.ddlExecutedBy.Enabled = False
                Me.pnlSearch.Visible = False
                ' Dates are written in the server's culture format, and GetSummeryId and BindGrid
                ' parse them back with Convert.ToDateTime.
                txtSummaryFromDate.Text = Now.Date.AddDays(-30)
                txtToSummaryDate.Text = Now.Date.AddDays(1)
                Me.GetSummeryId()

            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Mode 0 hides the summary-id and remarks items, and any other mode shows them.
    ''' </summary>
    Protected Sub rdlst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdlst.SelectedIndexChanged
        Try
            If Me.rdlst.SelectedValue = 0 Then
                Me.SummId.Visible = False
                Me.liRemark.Visible = False
            Else
                Me.SummId.Visible = True
                Me.liRemark.Visible = True
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#Region "Search "
    ''' <summary>
    ''' Starts a new search at the first page with the initial page size. BindGrid runs before
    ''' PopulatePager so that the record count and max page index come from this search.
    ''' </summary>
    Protected Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            ' BindGrid hides the pager again if the search finds no rows, so this line only sets
            ' the starting state.
            Me.GridViewPager.Visible = True
            Me.GridViewPager.PagerDataContainerSize = Me.GridViewPager.PagerInitialDataContainerSize
            Me.GridViewPager.PagerCurrentPage = Me.GridViewPager.FirstPage
            BindGrid()
            Me.GridViewPager.PopulatePager(Me.GridViewPager.PagerCurrentPage)
            Me.pnlSearch.Visible = True
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' In summary mode (rdlst 1), a changed date range reloads the summary ids for the new range;
    ''' in mode 0 the list is left as it is.
    ''' </summary>
    Protected Sub txtSummaryFromDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSummaryFromDate.TextChanged
        Try
            If Me.rdlst.SelectedValue = 1 Then
                GetSummeryId()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    Protected Sub txtToSummaryDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToSummaryDate.TextChanged
        Try
            If Me.rdlst.SelectedValue = 1 Then
                GetSummeryId()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#Region "New"

    ''' <summary>
    ''' Saves every checked grid row under one summary id, taken once from GetMaxSummId, so all
    ''' bills saved in one click share that id. Each row passes its hidden bill number, its
    ''' displayed bill date reformatted as yyyy-MM-dd, the session user and company, the remarks
    ''' text and 0. Afterwards the summary-id list is reloaded.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Me.lblErrorMessage.Visible = False
            Me.lblErrorMessage.InnerText = String.Empty

            Me.lblMessage.Visible = False
            Me.lblMessage.InnerText = String.Empty
            Dim RABillSummery As New ReportsDL
            Dim Summmaid As Integer
            Summmaid = RABillSummery.GetMaxSummId()
            Dim chkSelect As CheckBox
            Dim HiddenBillno As HiddenField
            Dim lblBilldate As Label
            Dim Billno As Integer
            ' Only rows bound on the current grid page exist here, so checks on other pages are
            ' not saved. A row missing one of the three named controls yields Nothing, which
            ' throws on use and stops the loop.
            For Each row As GridViewRow In Me.gvRABillSummeryBrowse.Rows
                chkSelect = DirectCast(row.FindControl("chkselect"), CheckBox)
                HiddenBillno = DirectCast(row.FindControl("hdBillNo"), HiddenField)
                lblBilldate = DirectCast(row.FindControl("lblBillDate"), Label)
                If chkSelect.Checked Then
                    RABillSummery.SaveRABillSummery(Summmaid, Val(HiddenBillno.Value), Convert.ToDateTime(lblBilldate.Text).ToString("yyyy-MM-dd"), Session("username"), Session("CompName"), Me.txtRemarks.Text, 0)
                End If
                lblMessage.Visible = True
                lblMessage.InnerText = "Record Saved Successfully!"
            Next
            GetSummeryId()

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#End Region

#Region "Row Bound"
    ''' <summary>
    ''' For data rows only, copies the bill number from the hidden field into the link's text;
    ''' header and footer rows do not hold these controls.
    ''' </summary>
    Protected Sub gvRABillSummeryBrowse_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvRABillSummeryBrowse.RowDataBound
        If (e.Row.RowType = DataControlRowType.DataRow) Then
            Try
                Dim lblbillno As LinkButton = DirectCast(e.Row.FindControl("lnkBillNo"), LinkButton)
                Dim hdnbillno As HiddenField = DirectCast(e.Row.FindControl("hdBillNo"), HiddenField)
                lblbillno.Text = hdnbillno.Value

            Catch ex As Exception
                Dim strAdditionalInfo As New StringBuilder
                strAdditionalInfo.Append("User=" & Session("username"))
                strAdditionalInfo.Append("; Comp=" & Session("CompName"))
                Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
            End Try
        End If
    End Sub
#End Region

#Region "Print"
    ''' <summary>
    ''' Builds a report selection formula from the filters and opens ViewContractorReport.aspx with
    ''' it in a new window. A project must be chosen first; otherwise only "Select Project" is
    ''' shown.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim sql As String = ""
            ' The date boxes are converted implicitly to Date, so bad text throws into the Catch
            ' before any label is changed.
            Dim StartFromDate As Date = Me.txtSummaryFromDate.Text
            Dim ToDate As Date = Me.txtToSummaryDate.Text

            Me.lblErrorMessage.Visible = False
            Me.lblErrorMessage.InnerText = String.Empty

            Me.lblMessage.Visible = False
            Me.lblMessage.InnerText = String.Empty
            If Me.SearchPopupProject.SelectedValue = 0 Then
                Me.lblErrorMessage.Visible = True
                Me.lblErrorMessage.InnerText = "Select Project"
            Else
                ' Mode 0 filters bills by bill date, and mode 1 filters by summary date and, when
                ' a summary id is chosen, by that one summary; both keep only status-0 rows. Each
                ' date is split into Year, Month and Day so the formula gets Date(y,m,d) whatever
                ' culture format the text boxes hold.
                If Me.rdlst.SelectedValue = 0 Then
                    sql = (" {ra_Bills.Date} >= Date(" & Year(CDate(Me.txtSummaryFromDate.Text)) & "," & Month(CDate(Me.txtSummaryFromDate.Text)) & "," & Day(CDate(Me.txtSummaryFromDate.Text)) & ") and {ra_Bills.Date} <= Date(" & Year(CDate(Me.txtToSummaryDate.Text)) & "," & Month(CDate(Me.txtToSummaryDate.Text)) & "," & Day(CDate(Me.txtToSummaryDate.Text)) & ") ")
                    sql = sql + " and {ra_Bills.Status} = 0 "
                ElseIf Me.rdlst.SelectedValue = 1 Then
                    sql = (" {ra_Bill_Summary.Summ_Date} >= Date(" & Year(CDate(Me.txtSummaryFromDate.Text)) & "," & Month(CDate(Me.txtSummaryFromDate.Text)) & "," & Day(CDate(Me.txtSummaryFromDate.Text)) & ") and {ra_Bill_Summary.Summ_Date} <= Date(" & Year(CDate(Me.txtToSummaryDate.Text)) & "," & Month(CDate(Me.txtToSummaryDate.Text)) & "," & Day(CDate(Me.txtToSummaryDate.Text)) & ") ")
                    If Val(Me.ddlSummaryId.SelectedValue) <> 0 Then
                        sql = sql + " and {ra_Bill_Summary.Status} = 0 and {ra_Bill_Summary.Summ_id} = " & Val(Me.ddlSummaryId.SelectedValue) & " "
                    Else
                        sql = sql + " and {ra_Bill_Summary.Status} = 0 "
                    End If
                    sql = sql + " and {ra_Bills.Status} = 0 "
                End If
                ' Optional filters are appended as extra clauses with numbers from Val, so only
                ' numeric text reaches the formula; e.g. contractor 5 adds " and
                ' {ra_Bills.Cont_No} =5". The project is always non-zero here because of the check
                ' above.
                If Val(Me.SearchPopContractor.SelectedValue) <> 0 Then
                    sql = sql & " and {ra_Bills.Cont_No} =" & Val(Me.SearchPopContractor.SelectedValue)
                End If
                If Val(Me.SearchPopupProject.SelectedValue) <> 0 Then
                    sql = sql & " and {Project.ProjNo} =" & Val(Me.SearchPopupProject.SelectedValue) & " "
                End If
                If Val(Me.ddlExecutedBy.SelectedValue) > 0 Then
                    sql = sql & " AND {RA_Bills.Executed_by} = " & Val(Me.ddlExecutedBy.SelectedValue) & ""
                End If

                ' Status 1 requires Is_Approved = 1 and status 2 requires Is_Approved = 0; any
                ' other value adds no approval clause.
                If Me.ddlStatus.SelectedValue = 1 Then
                    sql = sql & " AND {RA_bills.Is_Approved} = 1"
                ElseIf Me.ddlStatus.SelectedValue = 2 Then
                    sql = sql & " AND {RA_bills.Is_Approved} = 0"
                End If

                If Val(Me.SearchPopWorkOrder.SelectedValue) <> 0 Then
                    sql = sql & " AND {RA_bills.Wo_no} = " & Val(Me.SearchPopWorkOrder.SelectedValue) & " "
                End If
                If Val(Me.ddlRABillNo.SelectedValue) <> 0 Then
                    sql = sql & " AND {ra_Bills.ra_Billno} = " & Val(Me.ddlRABillNo.SelectedValue)
                End If
                ' Mode 0 opens the RABillSummery report and any other mode opens
                ' RABillSummerySheet. The formula is URL-encoded, and the script is registered
                ' under key "r", so only one such script is emitted per response.
                If Me.rdlst.SelectedValue = 0 Then
                    Dim strScript As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=RABillSummery&FromDate=" & StartFromDate & "&ToDate=" & ToDate & "&SelectionFormulas=" & Server.UrlEncode(sql.ToString()) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strScript)
                Else
                    Dim strScript As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=RABillSummerySheet&FromDate=" & StartFromDate & "&ToDate=" & ToDate & "&SelectionFormulas=" & Server.UrlEncode(sql.ToString()) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strScript)
                End If
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())

        End Try

    End Sub
#End Region

#Region "Reset"
    ''' <summary>
    ''' Returns the form to its defaults: clears each popup's txtsearch box, selects the 0
    ''' placeholder in each dropdown, sets the range to the last 30 days ending today, empties the
    ''' grid, hides the results panel and switches to mode 0.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            Dim pname As TextBox = CType(SearchPopupProject.FindControl("txtsearch"), TextBox)
            pname.Text = String.Empty
            Dim wname As TextBox = CType(Me.SearchPopWorkOrder.FindControl("txtsearch"), TextBox)
            wname.Text = String.Empty
            Dim Contractorname As TextBox = CType(Me.SearchPopContractor.FindControl("txtsearch"), TextBox)
            Contractorname.Text = String.Empty

            ' Each reset to 0 needs an item with value 0 in that list. A list that has items but
            ' no such value throws, and the remaining resets are skipped.
            Me.ddlRABillNo.SelectedValue = 0
            Me.ddlExecutedBy.SelectedValue = 0
            Me.ddlStatus.SelectedValue = 0
            Me.ddlSummaryId.SelectedValue = 0
            Me.txtRemarks.Text = String.Empty
            Me.txtSummaryFromDate.Text = Now.Date.AddDays(-30)
            Me.txtToSummaryDate.Text = Now.Date
            Me.gvRABillSummeryBrowse.DataSource = Nothing
            Me.gvRABillSummeryBrowse.DataBind()
            Me.pnlSearch.Visible = False
            Me.rdlst.SelectedValue = 0
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

End Class
