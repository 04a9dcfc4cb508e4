' Lets a user filter labour enquiry data by project, labour category, WBS node and two date
' windows, show it page by page in a grid with nested requisition and requirement grids, and save
' the checked rows as an enquiry. BindGrid gets a three-table DataSet from EnquiryGenerationBL and
' caches all of it per session GUID for one hour. It then binds one page of table 0, and
' gvEnquiry_RowDataBound reads tables 1 and 2 back from that cache to fill each row's nested
' grids. Saving writes a header first, then one detail per qualifying row plus its links, all
' keyed by ids the business layer returns. Every handler sends failures to ExceptionHandler with
' user and company context.
Imports BusinessLogicLayer
Imports System.Data
Imports System.Web.Services
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Web
Imports System.Web.HttpContext

Partial Class EnquiryGeneration
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Starts empty on each request; Page_PreRender appends SetChosen() last and registers the
    ''' whole string once, so anything added earlier in the request runs before it.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
    ''' <summary>
    ''' Bound to gvEnquiry when a load returns no rows, which clears any rows shown before.
    ''' </summary>
    Dim dtEmpty As New DataTable()
    ''' <summary>
    ''' Cached at the start of BindGrid so that a previous load's result is replaced before the new
    ''' query runs.
    ''' </summary>
    Dim dsEmpty As New DataSet()

    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ' Registered through ScriptManager so the script also runs after partial postbacks; True
        ' makes ScriptManager wrap it in script tags.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ' First visit only: the requirement window runs from 30 days before today to 30
                ' days after, in the dd/MM/yyyy form that BindGrid later parses.
                txtFromDateRequirement.Text = Format(DateTime.Now.AddDays(-30), "dd/MM/yyyy")
                txtToDateRequirement.Text = Format(DateTime.Now.AddDays(30), "dd/MM/yyyy")
                ' Formatting a string with an empty format returns it unchanged, so the
                ' requisition window starts at this fixed early date and ends tomorrow.
                txtFromDateRequisition.Text = Format("01/01/1900", "")
                txtToDateRequisition.Text = Format((DateTime.Now.AddDays(1)), "dd/MM/yyyy")
                txtEnqDAte.Text = Format((DateTime.Now.AddDays(0)), "dd/MM/yyyy")
                ' The due date defaults to six days ahead and the expiry date to ten days ahead of
                ' the enquiry date, which is today.
                txtDueDate.Text = Format((DateTime.Now.AddDays(6)), "dd/MM/yyyy")
                txtExpiryDate.Text = Format((DateTime.Now.AddDays(10)), "dd/MM/yyyy")

            End If

        Catch ex As Exception

            Dim strStackTrace As New System.Text.StringBuilder

            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))

            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Puts the user name in front of the caller's extra info, which is added only when it is
    ''' non-empty, and passes the result to Services.ErrorHandlingService.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strStackTrace As New System.Text.StringBuilder

            strStackTrace.Append("User=" & Session("username"))

            If strAdditionalInfo.Length > 0 Then
                strStackTrace.Append("; Additional Info=" & strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "Work Order Browse" & strStackTrace.ToString())
        Catch inEx As Exception
            ' If logging itself fails, the inner exception is written straight into the response
            ' as a red heading plus its full text.
            Me.Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & inEx.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Shows a swal popup titled with the ModuleName app setting after the page loads.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' The message goes inside single-quoted JavaScript literals, so backslashes are doubled
        ' and line breaks and quotes are removed. For example, "It's done" + CRLF becomes "Its
        ' done".
        Message = Message.Replace("\", "\\").Replace(System.Environment.NewLine, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces are literal braces in String.Format, giving an object literal with title,
        ' text and type.
        Dim message1 As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim strScript As New System.Text.StringBuilder

        strScript.Append("<script language='javascript'>")
        strScript.Append(message1)
        strScript.Append("</script>")
        ' False because the script tags are added above; the fixed key "showMessage" means
        ' ScriptManager keeps only the first message registered under it in a request.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", strScript.ToString, False)
    End Sub
    ''' <summary>
    ''' Runs the enquiry query with the current filters, caches the full result for
    ''' gvEnquiry_RowDataBound, binds one page of table 0 and sizes the pager.
    ''' </summary>
    Protected Sub BindGrid()
        Dim datasetResult As DataSet
        Dim intTotalRecordCount As Integer
        Dim block As EnquiryGenerationBL
        Dim intCurrentPageIndex As Integer
        Dim strWBSNode As String
        Try
            ' Converts the pager's page number to the zero-based index used by Skip. For example,
            ' if the difference is 1 and page 3 is current, the index is 2.
            intCurrentPageIndex = Me.GridViewPager.PagerCurrentPage - Me.GridViewPager.DataContainerPageIndexPageNumberDifference

            GridViewPager.Visible = False
            ' The pager stays hidden and the cached result is replaced by the empty set until a
            ' new result is in hand; the key is per session GUID with a fixed one-hour expiry.
            System.Web.HttpContext.Current.Cache.Insert("dsEnqDeatils_" & SessionManager.GUID.ToString(), dsEmpty, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

            strWBSNode = ""
            block = New EnquiryGenerationBL
            datasetResult = New DataSet()

            ' An empty string is passed as the WBS filter when no tree node is selected.
            If Not (IsNothing(WBSTreePopUp.SelectedNodeTreeId)) Then
                strWBSNode = WBSTreePopUp.SelectedNodeTreeId
            End If
            ' Val turns missing or non-numeric hidden values into 0, and Convert.ToDateTime parses
            ' the textbox text with the current culture; a parse failure ends up in the Catch
            ' below.
            datasetResult = block.GetLabourEnquiryDetails(Val(hdProjNo.Value), Val(hdLabourCategory.Value), strWBSNode, Convert.ToDateTime(txtFromDateRequirement.Text), Convert.ToDateTime(txtToDateRequirement.Text), Convert.ToDateTime(txtFromDateRequisition.Text), Convert.ToDateTime(txtToDateRequisition.Text), SessionManager.GUID)

            intTotalRecordCount = 0
            If Not (datasetResult.Tables(0) Is Nothing) And datasetResult.Tables(0).Rows.Count > 0 Then

                intTotalRecordCount = datasetResult.Tables(0).Rows.Count

            End If

            If datasetResult.Tables(0).Rows.Count > 0 Then
                Dim dtPagingData As DataTable
                ' Takes one page of table 0. For example, index 2 with a container size of 10
                ' skips 20 rows and keeps rows 21 to 30.
                dtPagingData = datasetResult.Tables(0).AsEnumerable().Skip(intCurrentPageIndex * GridViewPager.PagerDataContainerSize).Take(GridViewPager.PagerDataContainerSize).CopyToDataTable()

                ' Must come before DataBind: binding raises RowDataBound for each row, and that
                ' handler reads tables 1 and 2 from this cache entry.
                System.Web.HttpContext.Current.Cache.Insert("dsEnqDeatils_" & SessionManager.GUID.ToString(), datasetResult, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

                gvEnquiry.DataSource = dtPagingData
                gvEnquiry.DataBind()
                ' Renders the header row inside a thead element.
                gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader
                Me.GridViewPager.PagerRecordCount = intTotalRecordCount
                ' Divides as Decimal and rounds up, so 25 records at 10 per page give 2.5, which
                ' becomes 3 pages.
                Dim totrec As Double = Convert.ToDouble(CType(intTotalRecordCount, Decimal) / CType(Me.GridViewPager.PagerDataContainerSize, Decimal))
                Dim maxpage As Integer = CInt(Math.Ceiling(totrec))
                Me.GridViewPager.PagerMaxPageIndex = Math.Ceiling(totrec)
                Me.GridViewPager.Visible = True
            Else

                gvEnquiry.DataSource = dtEmpty
                gvEnquiry.DataBind()
            End If
            gvEnquiry.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder

            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))

            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Loads the WBS tree popup for the project in hdProjNo; the node chosen there becomes
    ''' BindGrid's WBS filter.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnWBSFilter.Click
        Try
            Me.WBSTreePopUp.InitiateWBSTree(Val(hdProjNo.Value))
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder
            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected
        Try
            ' Only the label text changes here; the selected node id is read when the grid is next
            ' loaded.
            Me.lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder
            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' A new load always starts at the first page; PopulatePager then rebuilds the pager controls
    ''' around it, using the record count set by BindGrid.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBtnLoadData.Click
        Try
            GridViewPager.PagerCurrentPage = Me.GridViewPager.FirstPage
            Me.BindGrid()
            GridViewPager.PopulatePager(Me.GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder

            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))

            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' For each data row, fills the nested requisition grid from table 1 and the requirement grid
    ''' from table 2, using the rows whose Labour_no matches the row's labour id.
    ''' </summary>
    Protected Sub gvEnquiry_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvEnquiry.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then

                e.Row.CssClass = "Checkclass"

                Dim gvRequisition As GridView = CType(e.Row.FindControl("gvEnquiryrequisition"), GridView)
                Dim gvRequirement As GridView = CType(e.Row.FindControl("gvEnquiryrequirement"), GridView)
                Dim lblLabourid As Label = CType(e.Row.FindControl("lblLabourId"), Label)
                ' Reads the full result cached by BindGrid. If the entry has expired, this is
                ' Nothing, the next line throws, and the exception goes to ExceptionHandler.
                Dim resultdataset As DataSet = TryCast(HttpContext.Current.Cache("dsEnqDeatils_" & SessionManager.GUID.ToString()), DataSet)
                ' The label text is placed unquoted in the filter expression, so it is treated as
                ' a number. These Select calls only check whether matches exist.
                Dim ResultRequisitionDataRows() As DataRow = resultdataset.Tables(1).Select("Labour_no =" & lblLabourid.Text)
                Dim ResultRequirementDataRows() As DataRow = resultdataset.Tables(2).Select("Labour_no =" & lblLabourid.Text)

                If ResultRequisitionDataRows.Length > 0 Then
                    'creating a datatable from the query result
                    Dim resultRequisitionDatarow As DataTable = (From row In resultdataset.Tables(1) Where row.Field(Of Int32)("Labour_no") = Convert.ToInt32(lblLabourid.Text)).CopyToDataTable() 'Save the result into a table
                    Dim dtRequisitionResult As New DataTable()
                    dtRequisitionResult = resultRequisitionDatarow
                    gvRequisition.DataSource = dtRequisitionResult
                    gvRequisition.DataBind()
                End If

                If ResultRequirementDataRows.Length > 0 Then
                    'creating a datatable from the query result
                    Dim resultRequirementDatarow As DataTable = (From row In resultdataset.Tables(2) Where row.Field(Of Int32)("Labour_no") = Convert.ToInt32(lblLabourid.Text)).CopyToDataTable() 'Save the result into a table
                    Dim dtRequirementResult As New DataTable()
                    dtRequirementResult = resultRequirementDatarow
                    gvRequirement.DataSource = dtRequirementResult
                    gvRequirement.DataBind()
                End If


            End If
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder
            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Saves the enquiry header, then a detail and its links for each grid row that is checked and
    ''' has a positive total quantity.
    ''' </summary>
    Protected Sub btnSaveEnquiry_Click(sender As Object, e As EventArgs) Handles btnSaveEnquiry.Click
        Dim RetVal1 As Integer
        Dim block As EnquiryGenerationBL
        Dim RetVal As Integer
        Try
            block = New EnquiryGenerationBL()
            RetVal1 = Nothing
            ' The id in lblEnquiryId (0 through Val when empty) is sent, and the returned id is
            ' written back, so the details below are keyed to it.
            RetVal1 = block.SubmitEnquiryHeader(Val(lblEnquiryId.Text), Val(hdLibNo.Value), Val(hdProjNo.Value), txtEnquiryNo.Text, Convert.ToDateTime(txtEnqDAte.Text), Convert.ToDateTime(txtExpiryDate.Text), Convert.ToDateTime(txtDueDate.Text), 0, txtRemarkDone.Text)
            lblEnquiryId.Text = RetVal1
            For Each row As GridViewRow In gvEnquiry.Rows
                Dim btn = DirectCast(row.FindControl("chkSelect"), CheckBox)
                Dim btnquantity = DirectCast(row.FindControl("lblTot"), Label)
                ' Rows that are unchecked, or whose total label is empty or zero, are skipped
                ' entirely.
                If btn.Checked And Val(btnquantity.Text) > 0 Then
                    Dim lblLabourid As Label = CType(row.FindControl("lblLabourId"), Label)
                    Dim lblSpecification As Label = CType(row.FindControl("lblSpecification"), Label)
                    Dim lbldetailId As Label = CType(row.FindControl("EnquiryDetail_Id"), Label)
                    Dim txtextraqty As TextBox = CType(row.FindControl("txtextraqty"), TextBox)
                    Dim Hdtotalqty As HiddenField = CType(row.FindControl("hdTotalId"), HiddenField)
                    RetVal = Nothing
                    ' The decimal total is rounded to an integer by Convert.ToInt32, which rounds
                    ' halves to even: 2.5 gives 2 and 3.5 gives 4.
                    RetVal = block.SubmitEnquiryDetails(Val(lbldetailId.Text), Val(lblEnquiryId.Text), Val(lblLabourid.Text), Convert.ToInt32(Convert.ToDecimal(Hdtotalqty.Value)), lblSpecification.Text)
                    lbldetailId.Text = RetVal
                    ' Link type 0 with zero reference ids carries the extra quantity typed for
                    ' this detail.
                    block.SubmitEnquiryDetailLinks(RetVal, 0, 0, Convert.ToDouble(txtextraqty.Text))

                    Dim gvrequisition As GridView = CType(row.FindControl("gvEnquiryrequisition"), GridView)
                    Dim gvrequirement As GridView = CType(row.FindControl("gvEnquiryrequirement"), GridView)
                    For Each requirementrow As GridViewRow In gvrequirement.Rows
                        Dim Hdrequirementqty As HiddenField = CType(requirementrow.FindControl("hdRequirementQty"), HiddenField)
                        Dim lbltaskno As Label = CType(requirementrow.FindControl("lblTaskNoRequirement"), Label)
                        ' Link type 1 ties the detail to each requirement row's task number and
                        ' quantity.
                        block.SubmitEnquiryDetailLinks(RetVal, 1, Val(lbltaskno.Text), Convert.ToDouble(Hdrequirementqty.Value))
                    Next
                    For Each requisitionrow As GridViewRow In gvrequisition.Rows
                        Dim hdRequisitionqty As HiddenField = CType(requisitionrow.FindControl("hdRequisitionQty"), HiddenField)

                        Dim lblRequisitionId As Label = CType(requisitionrow.FindControl("lblRequisitionId"), Label)
                        ' Link type 2 ties the detail to each requisition row's id and quantity.
                        block.SubmitEnquiryDetailLinks(RetVal, 2, Val(lblRequisitionId.Text), Convert.ToDouble(hdRequisitionqty.Value))
                    Next
                End If
            Next

            ' Reached only if every call above succeeded; any exception skips the message and
            ' leaves the button enabled.
            ShowMessage("Record Successfully Saved", "success")
            btnSaveEnquiry.Enabled = False
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder

            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))

            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the pager when the page changes; it leaves edit mode and reruns the full query
    ''' through BindGrid rather than reading the cached result.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvEnquiry.EditIndex = -1
            Me.BindGrid()
        Catch ex As Exception
            Dim strStackTrace As New System.Text.StringBuilder
            strStackTrace.Append("User=" & Session("username"))
            strStackTrace.Append("; Comp=" & Session("CompName"))
            Me.ExceptionHandler(ex, strStackTrace.ToString())
        End Try
    End Sub
End Class
