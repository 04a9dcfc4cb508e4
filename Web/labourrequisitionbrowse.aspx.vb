' Lets a user filter labour requisitions by project, date type and range, labour and view options.
' It lists them in a server-paged grid, approves or cancels the ticked rows, and prints or exports
' the filtered set to Excel. BindGrid is the single path that fills the grid; the Load Data
' button, the pager's rebind event and InitialGridBind all reach it. The project and labour
' choices arrive from the browser in hidden fields rather than from the drop-downs, so BindGrid
' and both report handlers read hdProjNo and hdLabourList. Print and Excel export first store
' report rows through SP_RptLabourRequisition_Insert, keyed by session GUID, user name and
' computer name, and then read those rows back under the same keys. User feedback is sent as
' client-side swal alerts, and errors go to ExceptionHandler.
Imports System
Imports System.Data
Imports System.Text
Imports System.Web
Imports System.Web.Mail
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DataAccessLayer
Imports Newtonsoft.Json

''' <summary>
''' Page code-behind; every handler works on per-request state: the controls, their view state, the
''' session and the hidden fields.
''' </summary>
Public Class LabourRequisitionBrowse
    Inherits PageBase

    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents rbReq As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents ddlProject As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabourCategory As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabour As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFromDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegExDateCompare As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents txtToDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator2 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents chkSelectAll As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkViewBy As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents imgBtnLoadData As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnReset As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pnlFilter As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender3 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents imgBtnPrint As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnExcel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgcancelReq As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgapproveReq As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewPager As Global.Pager
    Protected WithEvents gvrequisitiondet As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' These hidden fields carry browser-side selections to the server. hdProjNo, hdLabourList,
    ''' hdProjName and hdLabourName are read here, and hdGUID and hdDocTypeID are written on every
    ''' load.
    ''' </summary>
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProjNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProject As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractor As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourCategory As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourList As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdGUID As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdDocTypeID As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProjName As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourName As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpPaymentSchedule As Global.System.Web.UI.UpdatePanel
    Protected WithEvents FileAttachment1 As Global.UserControls_FileAttachment

    ''' <summary>
    ''' A new data-access object is created with each page instance, so each request gets its own.
    ''' The grid, approve, cancel and report handlers all call it.
    ''' </summary>
    Dim objlabourreq As New LabourRequisitionDL

    Dim oblSearchBl As New BusinessLogicLayer.SearchBL

    ''' <summary>
    ''' Collects script text during the request, which PreRender emits once. Anything appended
    ''' before PreRender runs ahead of SetChosen on the client.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

    ''' <summary>
    ''' CType on a reference type throws InvalidCastException if the context profile is not a
    ''' DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Same cast pattern for the application instance; a different type would throw rather than
    ''' return Nothing.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' Runs after every event handler, so the SetChosen call is registered on the first load and on
    ''' every postback. The Excel handler registers a script with this same type and key, "ajax",
    ''' during its event. The script manager keeps only the first script registered for a type and
    ''' key pair, so on that postback the export script is kept.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' The base page load runs first. Then the default date range is set only on the first GET, so
    ''' postbacks keep whatever dates the user typed.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)

        Try
            If Not IsPostBack Then
                Dim strLabourCatID As String
                Dim strLabourCatText As String
                If Not Request.QueryString("LabourCat") Is Nothing Then
                    strLabourCatID = Request.QueryString("LabourCat")
                    strLabourCatText = Request.QueryString("LabourCatText")

                End If

                ' Produces a window from 30 days before to 30 days after the server's current
                ' date. In a .NET custom format, "/" is the current culture's date separator, so
                ' the text matches the pattern only where that separator is a slash. These strings
                ' are passed as text to the data layer and into report titles.
                txtFromDate.Text = Format(Date.Now.AddDays(-30), "dd/MM/yyyy")
                txtToDate.Text = Format(Date.Now.AddDays(30), "dd/MM/yyyy")

            End If
            ' Refreshed on every request, including postbacks, so client code always sees the
            ' current session GUID.
            hdGUID.Value = SessionManager.GUID
            hdDocTypeID.Value = 86

        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sends the exception to the shared error service, labelled with the page name. The detail
    ''' text is appended with no separator between the label and "User=". Every caller in this page
    ''' passes a non-empty detail string. If the error service itself throws, the raw exception text
    ''' is written into the response as a red heading block.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, strAdditionalInfo As String)
        Try
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                sbEventDetails.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Labour Requisition Browse" & sbEventDetails.ToString())
        Catch exc As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The message is placed inside a single-quoted JavaScript string. For that reason backslashes
    ''' are doubled, line breaks are removed and single quotes are dropped. For example, "It's done"
    ''' plus a newline becomes "Its done". The ModuleName setting is inserted as the title without
    ''' this treatment.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = System.Configuration.ConfigurationManager.AppSettings.Get("ModuleName")
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim script As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(script)
        sb.Append("</script>")
        ' The key "showMessage" is fixed, so only the first message registered in a request
        ' reaches the browser; later calls in the same request are ignored.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "showMessage", sb.ToString(), False)
    End Sub

    ''' <summary>
    ''' Fills the grid with one page of results for the current filters. It then sets the pager's
    ''' record count and page count from a total the data layer returns beside the page rows.
    ''' Precondition: a project must be chosen in hdProjNo, otherwise only an alert is shown and the
    ''' grid is left as it was.
    ''' </summary>
    Sub BindGrid()
        Try
            Dim TotalCount As Integer
            Dim myInteger As Double
            Dim labreqdt As DataTable

            ' Column 1 is the one the approve and cancel handlers reveal when a row gets an error
            ' message, so every fresh bind hides it again.
            gvrequisitiondet.Columns(1).Visible = False

            labreqdt = New DataTable
            ' Val returns 0 for an empty or non-numeric string, so a missing project selection
            ' also stops here.
            If Val(hdProjNo.Value) = 0 Then
                ShowMessage("Please select Project", "error")
                Exit Sub
            End If
            Dim strViewBy As String = ""
            ' Each selected value is prepended, so the list comes out in reverse order. For
            ' example, ticking items with values A and C gives "A," then "C,A,", which the trim
            ' turns into "C,A". With nothing ticked the result is an empty string.
            For Each itm As ListItem In chkViewBy.Items
                If itm.Selected = True Then
                    strViewBy = Convert.ToString(itm.Value) & "," & strViewBy
                End If
            Next
            strViewBy = strViewBy.TrimEnd(",")
            ' Converts the pager's page number to the index the data layer expects. If the
            ' difference is 1, pager page 3 is requested as 2.
            Dim PagerCurrentPage As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' Passes the date-type choice, the two date texts, the selected labour, the session
            ' GUID and the page size. The return value is only the rows of the requested page.
            labreqdt = objlabourreq.GetLabourRequisitionBrowse(Val(hdProjNo.Value), strViewBy, rbReq.SelectedValue, txtFromDate.Text, txtToDate.Text, Val(hdLabourList.Value), 0, SessionManager.GUID, PagerCurrentPage, GridViewPager.PagerDataContainerSize)
            If labreqdt.Rows.Count > 0 Then
                gvrequisitiondet.DataSource = labreqdt
                gvrequisitiondet.DataBind()
                ' Puts the header row in a thead section. This is done only when rows exist,
                ' because a GridView bound to no rows has no HeaderRow to set.
                gvrequisitiondet.HeaderRow.TableSection = TableRowSection.TableHeader
                imgapproveReq.Visible = True
                imgcancelReq.Visible = True
                imgBtnPrint.Visible = True
                imgBtnExcel.Visible = True
                divGrid.Visible = True
            Else
                ' With no rows the grid is cleared, and the approve, cancel, print and export
                ' buttons are hidden so none of them act on an empty list. The grid container
                ' stays visible in both branches.
                gvrequisitiondet.DataSource = Nothing
                gvrequisitiondet.DataBind()
                imgapproveReq.Visible = False
                imgcancelReq.Visible = False
                imgBtnPrint.Visible = False
                imgBtnExcel.Visible = False
                divGrid.Visible = True
            End If

            TotalCount = 0
            If Not labreqdt Is Nothing Then
                If labreqdt.Rows.Count > 0 Then
                    ' The overall total comes from the first row of the second table in the
                    ' DataTable's parent DataSet, not from this page's row count. The data layer
                    ' must return the page table inside a DataSet whose second table has a
                    ' RecordCount column. With no rows the total stays 0.
                    TotalCount = labreqdt.DataSet.Tables(1).Rows(0)("RecordCount")
                End If
            End If

            Me.GridViewPager.PagerRecordCount = TotalCount
            ' Example: 45 records with a page size of 20 give 2.25, and the ceiling makes 3 pages.
            ' A page size of 0 would make the Decimal division throw, and the catch below would
            ' log it.
            myInteger = CDec(TotalCount) / Me.GridViewPager.PagerDataContainerSize
            Dim totalPageCount As Integer = Math.Ceiling(myInteger)
            GridViewPager.PagerMaxPageIndex = Math.Ceiling(myInteger)
            GridViewPager.Visible = True
            ' ClientState is a string, so these become "False" and "True"; the toolkit's
            ' collapsible extender reads that value as its collapsed flag.
            CollapsiblePanelExtender3.ClientState = False
            CollapsiblePanelExtender1.ClientState = True

        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Redirects to the same URL. The next request is a fresh GET: IsPostBack is false, the default
    ''' dates are restored and all posted control state is discarded.
    ''' </summary>
    Protected Sub imgBtnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnReset.Click

        Response.Redirect(HttpContext.Current.Request.Url.ToString(), True)

    End Sub

    ''' <summary>
    ''' Approves every ticked row that is neither approved nor deleted, and updates that row's
    ''' labels in place without rebinding the grid. Each row's outcome is shown in its error column.
    ''' The rights check runs first: if the process lookup returns no rows for this user and
    ''' project, nothing is touched.
    ''' </summary>
    Protected Sub imgapproveReq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgapproveReq.Click

        Try
            Dim requisitionno As Integer
            Dim dtAuth As New DataTable
            Dim strApprovedNo As String

            dtAuth = Services.GetProcessListByUserId(HttpContext.Current.Session("UserId"), 14, Val(hdProjNo.Value), 127)
            If dtAuth.Rows.Count = 0 Then
                ShowMessage("You do not have rights to Approve Labour Requisition.", "error")
                Exit Sub
            End If

            ' Counts every ticked row, whether or not it is approved. The closing message
            ' therefore only tells "nothing ticked" apart from "something ticked".
            requisitionno = 0
            gvrequisitiondet.Columns(1).Visible = False
            Dim req As DataTable = New DataTable

            For Each dr As GridViewRow In gvrequisitiondet.Rows
                Dim chk As CheckBox = CType(dr.FindControl("chkSelect"), CheckBox)
                Dim lblError As Label = CType(dr.FindControl("lblError"), Label)

                If chk.Checked = True Then
                    requisitionno += 1
                    Dim lblRequisitionid As Label = CType(dr.FindControl("lblRequisitionid"), Label)
                    Dim lblreqstatus As Label = CType(dr.FindControl("lblreqstatus"), Label)
                    Dim lblqty As Label = CType(dr.FindControl("lblqty"), Label)
                    Dim lblapproveddate As Label = CType(dr.FindControl("lblapproveddate"), Label)
                    Dim lblarrby As Label = CType(dr.FindControl("lblarrby"), Label)
                    Dim hdreqstatusid As HiddenField = CType(dr.FindControl("hdreqstatusid"), HiddenField)
                    ' Status 1 and 2 are treated as approved and deleted, per the messages. An
                    ' empty or non-numeric status value throws out of the loop to the outer catch,
                    ' and later rows are left unprocessed.
                    If Convert.ToInt32(hdreqstatusid.Value) = 1 Then
                        lblError.Text = "Cannot approve this requisition. It is already approved."
                        lblError.ToolTip = lblError.Text
                        gvrequisitiondet.Columns(1).Visible = True
                    ElseIf Convert.ToInt32(hdreqstatusid.Value) = 2 Then
                        lblError.Text = "Cannot approve this requisition. It is marked as deleted."
                        lblError.ToolTip = lblError.Text
                        gvrequisitiondet.Columns(1).Visible = True
                    Else
                        ' The inner Try keeps one row's data-layer or quantity-parse failure from
                        ' stopping the rest. That row's exception message is shown in its error
                        ' column and the loop moves on.
                        Try
                            ' Approves with today's date at midnight, the quantity parsed from the
                            ' row, the session user name and 1. The returned value is compared
                            ' with the numbers 1 and 0. Any other value leaves the row unchanged
                            ' and shows no error.
                            strApprovedNo = objlabourreq.LabourRequisitionApprove(Val(lblRequisitionid.Text), Now.Date, Convert.ToDecimal(lblqty.Text), Session("username"), 1)
                            If strApprovedNo = 1 Then
                                ' Updating the hidden status to 1 means a second approve of the
                                ' same row, before any rebind, is refused as already approved.
                                hdreqstatusid.Value = strApprovedNo
                                lblreqstatus.Text = "Approved"
                                lblapproveddate.Text = Now.Date
                                lblarrby.Text = Session("username")
                                ' The event alert goes out only when event 77 is enabled. It
                                ' carries the project, the requisition id and the acting user id.
                                If Services.CheckVaildEvent(77) Then
                                    Dim req1 As New AlertService.Service1
                                    req1.SendEventAlerts(77, Val(hdProjNo.Value), Val(lblRequisitionid.Text), Session("UserId"))
                                End If
                            ElseIf strApprovedNo = 0 Then
                                lblError.Text = "Error While Approving Labour Requisition"
                                lblError.ToolTip = lblError.Text
                                gvrequisitiondet.Columns(1).Visible = True
                                Continue For
                            End If
                        Catch ex As Exception
                            lblError.Text = ex.Message.ToString.Trim
                            lblError.ToolTip = lblError.Text
                            gvrequisitiondet.Columns(1).Visible = True
                            Continue For
                        End Try
                    End If
                End If
            Next

            If requisitionno = 0 Then
                ShowMessage("Cannot Approve requisition.Please select record for Approve requisition.", "error")
            Else
                ShowMessage("Status updation process have completed.", "success")
            End If

        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Cancels every ticked row that is neither approved nor deleted, and marks it in place as
    ''' cancelled. Each row's error label is cleared before it is checked, so only messages from
    ''' this run remain visible.
    ''' </summary>
    Protected Sub imgcancelReq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgcancelReq.Click
        Try
            Dim requisitionno As Integer

            requisitionno = 0
            gvrequisitiondet.Columns(1).Visible = False
            Dim req As DataTable = New DataTable

            For Each dr As GridViewRow In gvrequisitiondet.Rows
                Dim chk As CheckBox = CType(dr.FindControl("chkSelect"), CheckBox)
                Dim lblError As Label = CType(dr.FindControl("lblError"), Label)
                lblError.Text = ""
                lblError.ToolTip = lblError.Text

                If chk.Checked = True Then
                    requisitionno += 1
                    Dim lblRequisitionid As Label = CType(dr.FindControl("lblRequisitionid"), Label)
                    Dim lblreqstatus As Label = CType(dr.FindControl("lblreqstatus"), Label)
                    Dim hdreqstatusid As HiddenField = CType(dr.FindControl("hdreqstatusid"), HiddenField)
                    If Convert.ToInt32(hdreqstatusid.Value) = 1 Then
                        lblError.Text = "Cannot Cancel requisition. It is already approved."
                        lblError.ToolTip = lblError.Text
                        gvrequisitiondet.Columns(1).Visible = True
                    ElseIf Convert.ToInt32(hdreqstatusid.Value) = 2 Then
                        lblError.Text = "Cannot Cancel this requisition. It is marked as deleted."
                        lblError.ToolTip = lblError.Text
                        gvrequisitiondet.Columns(1).Visible = True
                    Else
                        ' The delete call's result is not read. An exception from it leaves the
                        ' loop through the outer catch, so later rows are skipped and no summary
                        ' message is shown.
                        objlabourreq.LabourRequisitionDelete(Val(lblRequisitionid.Text))
                        ' Setting status 2 makes a repeat approve or cancel of this row, before
                        ' any rebind, report it as deleted.
                        hdreqstatusid.Value = 2
                        lblreqstatus.Text = "Cancelled"
                    End If
                End If
            Next
            If requisitionno = 0 Then
                ShowMessage("Cannot cancel requisition.Please select record for cancel requisition.", "error")
            Else
                ShowMessage("Status updation process have completed.", "success")
            End If
        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new search from the first page. PopulatePager is called after BindGrid has set the
    ''' pager's record and page counts.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnLoadData.Click
        Try
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            Me.BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current filter set. It first stores the matching rows in the report table under
    ''' this session's GUID, user name and computer name. It then asks the client function PrintAll
    ''' to open a report URL that selects exactly those rows. The project check must pass first, or
    ''' nothing is stored.
    ''' </summary>
    Protected Sub imgBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnPrint.Click
        Try
            Dim SelectionFormulas As String = String.Empty
            Dim ReportTitle As String = String.Empty
            Dim objRpt As New DataAccessLayer.ReportsDL
            Dim RedirectPath As String
            Dim RawUrl As String
            Dim sEncrypt As String
            Dim Reportdt As New DataTable

            If Val(hdProjNo.Value) = 0 Then
                ShowMessage("Please Select Project", "error")
                Exit Sub
            End If
            Dim strViewBy As String = ""
            For Each itm As ListItem In chkViewBy.Items
                If itm.Selected = True Then
                    strViewBy = Convert.ToString(itm.Value) & "," & strViewBy
                End If
            Next
            strViewBy = strViewBy.TrimEnd(",")
            ' Here the date-type choice goes through Val, so a blank selection is stored as 0.
            objlabourreq.SP_RptLabourRequisition_Insert(Val(hdProjNo.Value), strViewBy, Val(rbReq.SelectedValue), txtFromDate.Text, txtToDate.Text, Val(hdLabourList.Value), 0, SessionManager.GUID, Session("username"), Session("CompName"))


            ' Builds the title piece by piece, with ", " and a line break between parts. Example:
            ' project "Tower A", requisition dates and a chosen labour give "Project: Tower A",
            ' then "Requisition Date Between 'from' And 'to'", then "Labour: Mason". A date-type
            ' value other than 0 or 1 adds no date line.
            If Val(hdProjNo.Value) > 0 Then
                ReportTitle = "Project: " & hdProjName.Value
            End If

            If Val(rbReq.SelectedValue) = 0 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Requisition Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
            End If
            If Val(rbReq.SelectedValue) = 1 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Requirement Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
            End If

            If Val(hdLabourList.Value) > 0 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Labour: " & hdLabourName.Value
            End If

            Dim strFilename As String = "LabourRequisition"
            Dim URLMessage As New URLMessage
            ' A missing setting gives Nothing, and Convert.ToBoolean treats a null string as
            ' False, so the second branch is used. A value that is not a boolean string throws
            ' FormatException, which the catch logs.
            If Not System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing And Convert.ToBoolean(System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then


                ' A selection formula in report field syntax that matches the rows stored above,
                ' written with EQ operators for this path.
                SelectionFormulas = "{Rpt_LabourRequisition.GUID} " _
                                    & " EQ " & SessionManager.GUID & " and {Rpt_LabourRequisition.UserName}  " _
                                    & " EQ " & "'" & Session("username") & "' and {Rpt_LabourRequisition.HostName}  " _
                                    & " EQ " & "'" & Session("CompName") & "'"

                With URLMessage
                    ' File name, GUID, formula and title travel together in one encrypted query
                    ' string appended to the ReportingUrl setting.
                    sEncrypt = .Encrypt("FileName=LabourRequisitionBrowse&GUID=" & Val(SessionManager.GUID) _
                                  & "&SelectionFormulas=" & SelectionFormulas & "&ReportTitle=" & ReportTitle & "")
                    RedirectPath = System.Configuration.ConfigurationManager.AppSettings("ReportingUrl").ToString()
                    RawUrl = RedirectPath & sEncrypt

                    ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "alert", "PrintAll('" & RawUrl & "')", True)
                End With
            Else


                ' In this path the formula uses "=" and is URL-encoded into a local viewer page,
                ' and no report title is sent.
                SelectionFormulas = "{Rpt_LabourRequisition.GUID} =" & SessionManager.GUID & " and {Rpt_LabourRequisition.UserName} = '" & Session("username") & "' and {Rpt_LabourRequisition.HostName} = '" & Session("CompName") & "'"

                RedirectPath = "ViewLabourReqReports.aspx?FileName=LabourRequisitionBrowse&SelectionFormulas=" & Server.UrlEncode(SelectionFormulas.ToString()) & ""

                ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "alert", "PrintAll('" & RedirectPath & "')", True)

            End If

        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Exports the current filter set to one or more spreadsheet files, one per report page the
    ''' data layer reports. A JSON result listing the file paths or an error message is then handed
    ''' to the client function ExportExcelCodeBehind. The final script registration sits outside the
    ''' Try, so it also runs after an exception. The early Exit Sub for a missing project skips it,
    ''' and only the alert is shown.
    ''' </summary>
    Protected Sub imgBtnExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnExcel.Click
        Dim objExportExcelResponse As New ExportExcelResponse()
        Try
            Dim strFilename As String = String.Empty
            Dim ReportTitle As String = String.Empty
            Dim SelectionFormulas As String = String.Empty
            Dim SelectionFormulasView As String = String.Empty
            Dim SelectionFormulasCrystal As String = String.Empty
            Dim objRpt As New DataAccessLayer.ReportsDL

            Dim ExportExcelFile As ExportExcelFileList
            Dim ListExportExcelFile As List(Of ExportExcelFileList)
            Dim strClientMessage As String
            Dim IsSuccess As Boolean
            Dim objDatasetFinalinvoice As DataSet
            Dim Reportdt As New DataTable

            If Val(hdProjNo.Value) = 0 Then
                ShowMessage("Please Select Project", "error")
                Exit Sub
            End If

            Dim strViewBy As String = ""
            For Each itm As ListItem In chkViewBy.Items
                If itm.Selected = True Then
                    strViewBy = Convert.ToString(itm.Value) & "," & strViewBy
                End If
            Next
            strViewBy = strViewBy.TrimEnd(",")

            objlabourreq.SP_RptLabourRequisition_Insert(Val(hdProjNo.Value), strViewBy, Val(rbReq.SelectedValue), txtFromDate.Text, txtToDate.Text, Val(hdLabourList.Value), 0, SessionManager.GUID, Session("username"), Session("CompName"))
            ' Three plain-text filter descriptions are built for the export: project, date range
            ' and labour. Each is passed in its own argument.
            If Val(hdProjNo.Value) > 0 Then
                ReportTitle = "Project: " & hdProjName.Value
                SelectionFormulas = "Project: " & hdProjName.Value
            End If

            If Val(rbReq.SelectedValue) = 0 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Requisition Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
                SelectionFormulasCrystal = "Requisition Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
            End If
            If Val(rbReq.SelectedValue) = 1 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Requirement Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
                SelectionFormulasCrystal = "Requirement Date Between '" & txtFromDate.Text & "' And '" & txtToDate.Text & "'"
            End If

            If Val(hdLabourList.Value) > 0 Then
                ReportTitle = ReportTitle & ", "
                ReportTitle = ReportTitle & System.Environment.NewLine
                ReportTitle = ReportTitle & "Labour: " & hdLabourName.Value
                SelectionFormulasView = "Labour: " & hdLabourName.Value
            End If


            ListExportExcelFile = New List(Of ExportExcelFileList)
            strClientMessage = ""
            IsSuccess = False
            Dim currpage As Integer = 1
            ' Fetches report page 1. Table 0 must hold Total_Pages, ReportFileName and
            ' LogoFilePath in its first row, and table 2 holds the data rows; an empty table 2
            ' means "No Record".
            objDatasetFinalinvoice = objlabourreq.ExpRpt_LabourRequisitionBrowse(SessionManager.GUID, Session("username"), Session("CompName"), SelectionFormulas, SelectionFormulasCrystal, SelectionFormulasView, currpage)
            If Not objDatasetFinalinvoice.Tables(2) Is Nothing AndAlso objDatasetFinalinvoice.Tables(2).Rows.Count > 0 Then
                Dim TotalPages As Integer = CInt(objDatasetFinalinvoice.Tables(0).Rows(0)("Total_Pages").ToString)

                ExportExcelFile = New ExportExcelFileList
                Dim obj As New ArrayList
                ' A tick-count stamp shared by every file of this export. With the page suffix it
                ' gives names such as name + stamp + "_00003" for page 3.
                Dim GUID As String = DateTime.Now.Ticks.ToString()
                If TotalPages = 1 Then
                    ' CreateExcelDocument returns a list read as a success flag, a file name and
                    ' an error message, at indexes 0, 1 and 2.
                    obj = CustomSpreadsheetService.CreateExcelDocument(objDatasetFinalinvoice, objDatasetFinalinvoice.Tables(0).Rows(0)("ReportFileName").ToString + GUID + "_" + currpage.ToString("D5"), objDatasetFinalinvoice.Tables(0).Rows(0)("LogoFilePath").ToString)
                    If obj(0) = True Then
                        IsSuccess = True
                        ExportExcelFile.FileNmae = "Temp/" & obj(1)
                        ListExportExcelFile.Add(ExportExcelFile)
                    Else
                        IsSuccess = False
                        strClientMessage = obj(2)
                    End If
                Else
                    ' For several pages every page is fetched again, page 1 included, and written
                    ' to its own file. Pages whose data table is empty are skipped without
                    ' changing the outcome. If Total_Pages is 0, this loop does not run and the
                    ' result is a failure with an empty message.
                    For currpage = 0 To TotalPages - 1
                        ExportExcelFile = New ExportExcelFileList
                        objDatasetFinalinvoice = objlabourreq.ExpRpt_LabourRequisitionBrowse(SessionManager.GUID, Session("username"), Session("CompName"), SelectionFormulas, SelectionFormulasCrystal, SelectionFormulasView, currpage + 1)
                        If Not objDatasetFinalinvoice.Tables(2) Is Nothing AndAlso objDatasetFinalinvoice.Tables(2).Rows.Count > 0 Then
                            obj = CustomSpreadsheetService.CreateExcelDocument(objDatasetFinalinvoice, objDatasetFinalinvoice.Tables(0).Rows(0)("ReportFileName").ToString + GUID + "_" + (currpage + 1).ToString("D5"), objDatasetFinalinvoice.Tables(0).Rows(0)("LogoFilePath").ToString)
                            If obj(0) = True Then
                                IsSuccess = True
                                ExportExcelFile.FileNmae = "Temp/" & obj(1)
                                ListExportExcelFile.Add(ExportExcelFile)
                            Else
                                IsSuccess = False
                                strClientMessage = obj(2)
                                ' The first failed file ends the loop. Files already written stay
                                ' in the list, but the failure flag means the client receives only
                                ' the message.
                                Exit For
                            End If
                        End If
                    Next
                End If
                If IsSuccess Then
                    objExportExcelResponse.IsSuccess = True
                    objExportExcelResponse.ExportExcelFileList = ListExportExcelFile
                Else
                    objExportExcelResponse.IsSuccess = False
                    objExportExcelResponse.ClientMessage = strClientMessage
                End If
            Else
                objExportExcelResponse.ClientMessage = "No Record"
                objExportExcelResponse.IsSuccess = False
            End If


        Catch ex As Exception
            objExportExcelResponse.IsSuccess = False
            objExportExcelResponse.ClientMessage = ex.Message.ToString()
        End Try
        ' The JSON property names come from ExportExcelResponse and ExportExcelFileList, so
        ' renaming those properties changes what the client script receives.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "ajax", "ExportExcelCodeBehind(" & JsonConvert.SerializeObject(objExportExcelResponse) & ")", True)

    End Sub
    ''' <summary>
    ''' Raised by the pager when the user changes page. Editing is cancelled, and the grid is
    ''' rebuilt from the pager's current page and size.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvrequisitiondet.EditIndex = -1
            Me.BindGrid()
        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Restores the pager's initial page size and first page before binding, then builds the pager
    ''' links from the fresh counts.
    ''' </summary>
    Private Sub InitialGridBind()
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            Me.BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim sbEventDetails As New StringBuilder
            sbEventDetails.Append("User=" & Session("username"))
            sbEventDetails.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbEventDetails.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Result object serialized to JSON for the client. IsSuccess decides whether ClientMessage or
    ''' the file list is meaningful.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
    End Class
    ''' <summary>
    ''' One exported file's relative path under Temp/; the property name FileNmae is kept as spelled
    ''' because it becomes the JSON key.
    ''' </summary>
    Public Class ExportExcelFileList
        Public Property FileNmae As String
    End Class

End Class
