' Code-behind for a contractor page that searches and pages a contractor list, opens one
' contractor for editing, links it to accounts per company, and registers suppliers against a
' contractor. GridSearch loads the full list through ContractorDL, filters it in memory by name
' and PAN, pages it with Services.FilterDataPageWise and binds gvContractorList and GridViewPager.
' The pager's BindDataContainer event re-runs either BindContractorList or GridSearch, depending
' on hdGridBindType. The EditRow command stores the chosen contractor in hidden fields and labels,
' which SaveContractorAcc and the library handler read on later postbacks. Most methods catch
' exceptions and pass them to ExceptionHandler with the session user and company name.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports DataAccessLayer
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class Contractor
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Saves one account link per ticked row of gvAccountLink by building a positional ArrayList
    ''' and calling AccountLinkInsert. Any non-empty text returned counts as that row's error: it is
    ''' shown on the row and added to dtErrorList. hdAccountId and lblAcountName must already hold
    ''' the contractor set by the EditRow command. Otherwise Convert.ToInt32 throws and the catch
    ''' ends the whole loop.
    ''' </summary>
    Private Sub SaveContractorAcc()
        Try
            Dim objContractorDL As New ContractorDL
            Dim aldetail As New ArrayList
            ' dtErrorList gets one row per failed insert, keyed by the company number shown on
            ' that row.
            dtErrorList.Columns.Add("Company_no")
            dtErrorList.Columns.Add("Error_Message")
            For Each row As GridViewRow In gvAccountLink.Rows
                Dim chkApply As CheckBox = CType(row.FindControl("chkApply"), CheckBox)
                Dim lblerror As Label = CType(row.FindControl("lblError"), Label)
                ' Every row's message is cleared, ticked or not, so no row keeps text from an
                ' earlier save.
                lblerror.Text = ""
                If chkApply.Checked = True Then
                    Dim ddlRowGroupName As DropDownList = CType(row.FindControl("ddlGroupName"), DropDownList)
                    Dim lblCompID As Label = CType(row.FindControl("lblCompanyID"), Label)
                    Dim lblAcountNo As Label = CType(row.FindControl("lblAccountNo"), Label)
                    Dim drpRetGroup As DropDownList = CType(row.FindControl("drpRetGroup"), DropDownList)
                    Dim drpTDSAccount As DropDownList = CType(row.FindControl("drpTDSAccount"), DropDownList)
                    Dim saveStatus As String

                    aldetail = New ArrayList
                    ' Val returns 0 for empty or non-numeric text instead of throwing, unlike the
                    ' Convert.ToInt32 calls below. Val("") gives 0, and Val("12a") gives 12.
                    aldetail.Add(Val(lblAcountNo.Text))
                    ' AccountLinkInsert reads this list by position, so the order of these Add
                    ' calls must not change. The literal 2, the empty string and the 0 are the
                    ' same for every row.
                    aldetail.Add(2)
                    aldetail.Add(Convert.ToInt32(hdAccountId.Value))
                    aldetail.Add(Convert.ToInt32(lblCompID.Text))
                    aldetail.Add(lblAcountName.Text.Trim)
                    ' A page-level fixed group with a value above 0 overrides each row's own group
                    ' dropdown. With 0 selected, the row's choice is used. For example, if
                    ' ddlFixedGroup is 5, every ticked row saves 5.
                    If ddlFixedGroup.SelectedItem.Value > 0 Then
                        aldetail.Add(ddlFixedGroup.SelectedItem.Value)
                    Else
                        aldetail.Add(ddlRowGroupName.SelectedItem.Value)
                    End If
                    aldetail.Add(Session("username"))
                    aldetail.Add("")
                    aldetail.Add(0)
                    aldetail.Add(drpRetGroup.SelectedValue)
                    aldetail.Add(drpTDSAccount.SelectedValue)

                    ' An empty or null result means success. Any other text is kept as the row's
                    ' error message and tooltip.
                    saveStatus = objContractorDL.AccountLinkInsert(aldetail)
                    lblerror.Text = saveStatus
                    lblerror.ToolTip = saveStatus

                    If String.IsNullOrEmpty(saveStatus) = False Then
                        Dim dr As DataRow
                        dr = dtErrorList.NewRow()
                        dr("Company_no") = lblCompID.Text
                        dr("Error_Message") = lblerror.Text
                        dtErrorList.Rows.Add(dr)
                    End If
                End If

            Next
            ' The header tick box is cleared only when the loop finishes without an exception.
            chkHeader.Checked = False
        Catch ex As Exception
            ' The log context carries the session user and company, so a failure can be traced to
            ' who triggered it.
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads the suppliers registered for the contractor selected in ddlCont. With ddlCont at 0, it
    ''' rebuilds chkSupplierids from the result, showing suppnm and keeping suppno. Otherwise it
    ''' keeps the existing items and only ticks the ones whose value appears as Supp_no in the
    ''' result. So the list must already be filled before a contractor is selected.
    ''' </summary>
    Private Sub ContGRidBind()
        Try
            Dim ds As DataSet = Nothing
            ds = objContractorDL.GetContRegisteredSuppliers(ddlCont.SelectedValue, SessionManager.GUID)
            Dim dt As DataTable
            dt = ds.Tables(0)
            If ddlCont.SelectedValue = 0 Then
                chkSupplierids.Items.Clear()
                chkSupplierids.DataSource = ds.Tables(0)
                chkSupplierids.DataTextField = "suppnm"
                chkSupplierids.DataValueField = "suppno"
                chkSupplierids.DataBind()
            ElseIf ds.Tables(0).Rows.Count > 0 Then
                Dim i As Integer = 0
                For Each item As ListItem In chkSupplierids.Items
                    ' item.Value is a string and Supp_no an Integer. VB converts them for the
                    ' comparison, so "14" matches 14.
                    Dim lstitem = From row As DataRow In dt.AsEnumerable
                                  Where item.Value = row.Field(Of Integer)("Supp_no")
                    ' A matching row ticks the item and no match unticks it, so after the loop the
                    ' ticks mirror the registered set.
                    If lstitem.Any Then
                        If Not IsDBNull(lstitem.First()("Supp_no")) Then
                            item.Selected = True
                        Else
                            item.Selected = False
                        End If
                    Else
                        item.Selected = False
                    End If

                    i = i + 1
                Next
            End If
        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Saves each ticked supplier for the contractor in ddlCont with status 1, the session user and
    ''' today's date with no time part. The success message is issued inside the loop, once per
    ''' ticked item. If nothing is ticked, nothing is saved and no message appears.
    ''' </summary>
    Protected Sub btnSaveRegCont_Click(sender As Object, e As EventArgs)
        Try
            For Each item As ListItem In chkSupplierids.Items
                If item.Selected Then
                    objContractorDL.InsertUpdateContRegisterdSuppliers(ddlCont.SelectedValue, item.Value, 1, Session("username"), Now.Date)
                    ShowMessage("Supplier Register Successfully", "success")
                End If
            Next
        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Fetches every contractor, then filters in memory in one of four branches: name and PAN, name
    ''' only, PAN only, or neither. It then pages the filtered rows and binds the grid. Each branch
    ''' ends the same way: bind the page and size the pager, or clear the grid and show "Records Not
    ''' Found".
    ''' </summary>
    Private Sub GridSearch()
        Try

            Dim objContractorDL As New ContractorDL
            Dim dtAccountList As New DataTable
            Dim dtAccountList1 As New DataTable
            dtAccountList = objContractorDL.GetContractorList(SessionManager.GUID)
            Dim ds As New DataSet
            Dim dt As New DataTable
            ' The pager starts hidden and is shown only after a non-empty page binds, so an empty
            ' search leaves it hidden.
            GridViewPager.Visible = False


            ' The pager's page number is turned into the start index the paging helper expects.
            ' With PagerCurrentPage 3 and a difference of 1, the index is 2.
            Dim pagerCurrentStartIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            '' PageNum is index ==> Starts from 0

            hdGridBindType.Value = 2
            ' hdGridBindType was just set to 2, so later page clicks re-run this search rather
            ' than the plain list. This branch needs both boxes filled.
            If Not String.IsNullOrEmpty(txtContractorName.Text.Trim()) AndAlso Not String.IsNullOrEmpty(txtContractorPANNo.Text.Trim()) Then
                If dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%'").Length > 0 AndAlso dtAccountList.Select("PANNo Like '%" & txtContractorPANNo.Text & "%'").Length > 0 Then
                    Try
                        dtAccountList1 = dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%' And PANNo Like '%" & txtContractorPANNo.Text & "%'").CopyToDataTable()
                    Catch ex As Exception
                        dtAccountList1 = New DataTable
                    End Try
                    ' The result's table 0 is read as the rows for this page, and the first cell
                    ' of table 1 as the total match count.
                    ds = Services.FilterDataPageWise(dtAccountList1, pagerCurrentStartIndex, GridViewPager.PagerDataContainerSize)
                    Dim totalCount As Integer = 0
                    If ds.Tables(1) IsNot Nothing AndAlso ds.Tables(1).Rows.Count > 0 Then
                        totalCount = ds.Tables(1).Rows(0).Item(0)
                    End If
                    If ds.Tables(0).Rows.Count > 0 Then
                        GridViewPager.PagerRecordCount = totalCount
                        dt = ds.Tables(0)
                        ' Sorting happens after paging, so only the rows within the current page
                        ' are ordered by name.
                        dt.DefaultView.Sort = "contnm ASC"
                        gvContractorList.DataSource = dt
                        gvContractorList.DataBind()
                        ' Puts the header row in a thead section of the rendered table.
                        gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
                        ' The page count is the total divided by the page size, rounded up. For
                        ' example, 45 matches with a page size of 20 gives 2.25, so
                        ' PagerMaxPageIndex becomes 3.
                        Dim totalpage As Double = (Convert.ToDecimal(totalCount) / Convert.ToDecimal(GridViewPager.PagerDataContainerSize))
                        ' this pagecount is for bind button count based on search result
                        Dim pageCountLabelRecords As Integer = Math.Ceiling(totalpage)
                        GridViewPager.PagerMaxPageIndex = Math.Ceiling(totalpage)
                        GridViewPager.Visible = True
                    Else
                        gvContractorList.DataSource = Nothing
                        gvContractorList.DataBind()
                        ShowMessage("Records Not Found", "error")
                    End If
                Else
                    gvContractorList.DataSource = Nothing
                    gvContractorList.DataBind()
                    ShowMessage("Records Not Found", "error")
                End If
            ElseIf Not String.IsNullOrEmpty(txtContractorName.Text.Trim()) Then
                ' Name-only search uses a substring match on contnm. The rest mirrors the combined
                ' branch.
                If dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%'").Length > 0 Then
                    Try
                        dtAccountList1 = dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%'").CopyToDataTable()
                    Catch ex As Exception
                        dtAccountList1 = New DataTable
                    End Try
                    ds = Services.FilterDataPageWise(dtAccountList1, pagerCurrentStartIndex, GridViewPager.PagerDataContainerSize)
                    Dim totalCount As Integer = 0
                    If ds.Tables(1) IsNot Nothing AndAlso ds.Tables(1).Rows.Count > 0 Then
                        totalCount = ds.Tables(1).Rows(0).Item(0)
                    End If
                    If ds.Tables(0).Rows.Count > 0 Then
                        GridViewPager.PagerRecordCount = totalCount
                        dt = ds.Tables(0)
                        dt.DefaultView.Sort = "contnm ASC"
                        gvContractorList.DataSource = dt
                        gvContractorList.DataBind()
                        gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
                        Dim totalpage As Double = (Convert.ToDecimal(totalCount) / Convert.ToDecimal(GridViewPager.PagerDataContainerSize))
                        ' this pagecount is for bind button count based on search result
                        Dim pageCountLabelRecords As Integer = Math.Ceiling(totalpage)
                        GridViewPager.PagerMaxPageIndex = Math.Ceiling(totalpage)
                        GridViewPager.Visible = True
                    Else
                        gvContractorList.DataSource = Nothing
                        gvContractorList.DataBind()
                        ShowMessage("Records Not Found", "error")
                    End If
                Else
                    gvContractorList.DataSource = Nothing
                    gvContractorList.DataBind()
                    ShowMessage("Records Not Found", "error")
                End If
            ElseIf Not String.IsNullOrEmpty(txtContractorPANNo.Text.Trim()) Then
                ' PAN-only search uses a substring match on PANNo. The rest mirrors the combined
                ' branch.
                If dtAccountList.Select("PANNo Like '%" & txtContractorPANNo.Text & "%'").Length > 0 Then
                    Try
                        dtAccountList1 = dtAccountList.Select("PANNo Like '%" & txtContractorPANNo.Text & "%'").CopyToDataTable()
                    Catch ex As Exception
                        dtAccountList1 = New DataTable
                    End Try
                    ds = Services.FilterDataPageWise(dtAccountList1, pagerCurrentStartIndex, GridViewPager.PagerDataContainerSize)
                    Dim totalCount As Integer = 0
                    If ds.Tables(1) IsNot Nothing AndAlso ds.Tables(1).Rows.Count > 0 Then
                        totalCount = ds.Tables(1).Rows(0).Item(0)
                    End If
                    If ds.Tables(0).Rows.Count > 0 Then
                        GridViewPager.PagerRecordCount = totalCount
                        dt = ds.Tables(0)
                        dt.DefaultView.Sort = "contnm ASC"
                        gvContractorList.DataSource = dt
                        gvContractorList.DataBind()
                        gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
                        Dim totalpage As Double = (Convert.ToDecimal(totalCount) / Convert.ToDecimal(GridViewPager.PagerDataContainerSize))
                        ' this pagecount is for bind button count based on search result
                        Dim pageCountLabelRecords As Integer = Math.Ceiling(totalpage)
                        GridViewPager.PagerMaxPageIndex = Math.Ceiling(totalpage)
                        GridViewPager.Visible = True
                    Else
                        gvContractorList.DataSource = Nothing
                        gvContractorList.DataBind()
                        ShowMessage("Records Not Found", "error")
                    End If
                Else
                    gvContractorList.DataSource = Nothing
                    gvContractorList.DataBind()
                    ShowMessage("Records Not Found", "error")
                End If
            ElseIf String.IsNullOrEmpty(txtContractorName.Text.Trim()) AndAlso String.IsNullOrEmpty(txtContractorPANNo.Text.Trim()) Then
                ' With both boxes empty, each pattern becomes '%%'. That Or filter matches
                ' practically the whole list, so an empty search shows all contractors page by
                ' page.
                If dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%'").Length > 0 Or dtAccountList.Select("PANNo Like '%" & txtContractorPANNo.Text & "%'").Length > 0 Then
                    Try
                        dtAccountList1 = dtAccountList.Select("contnm Like '%" & txtContractorName.Text & "%' Or PANNo Like '%" & txtContractorPANNo.Text & "%'").CopyToDataTable()
                    Catch ex As Exception
                        dtAccountList1 = New DataTable
                    End Try
                    ds = Services.FilterDataPageWise(dtAccountList1, pagerCurrentStartIndex, GridViewPager.PagerDataContainerSize)
                    Dim totalCount As Integer = 0
                    If ds.Tables(1) IsNot Nothing AndAlso ds.Tables(1).Rows.Count > 0 Then
                        totalCount = ds.Tables(1).Rows(0).Item(0)
                    End If
                    If ds.Tables(0).Rows.Count > 0 Then
                        GridViewPager.PagerRecordCount = totalCount
                        dt = ds.Tables(0)
                        dt.DefaultView.Sort = "contnm ASC"
                        gvContractorList.DataSource = dt
                        gvContractorList.DataBind()
                        gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
                        Dim totalpage As Double = (Convert.ToDecimal(totalCount) / Convert.ToDecimal(GridViewPager.PagerDataContainerSize))
                        ' this pagecount is for bind button count based on search result
                        Dim pageCountLabelRecords As Integer = Math.Ceiling(totalpage)
                        GridViewPager.PagerMaxPageIndex = Math.Ceiling(totalpage)
                        GridViewPager.Visible = True
                    Else
                        gvContractorList.DataSource = Nothing
                        gvContractorList.DataBind()
                        ShowMessage("Records Not Found", "error")
                    End If
                Else
                    gvContractorList.DataSource = Nothing
                    gvContractorList.DataBind()
                    ShowMessage("Records Not Found", "error")
                End If
            End If
        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Re-binds the grid for the page the pager moved to. EditIndex is reset first so no row stays
    ''' in edit mode. hdGridBindType chooses the source: 1 for the full list, 2 for the current
    ''' search. Any other value binds nothing.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        gvContractorList.EditIndex = -1
        If hdGridBindType.Value = 1 Then
            BindContractorList()
        ElseIf hdGridBindType.Value = 2 Then
            GridSearch()
        End If
    End Sub

    ''' <summary>
    ''' The EditRow command switches the page from the list to the edit form for the clicked
    ''' contractor. The id goes into hdContractorNo and hdAccountId, and the name into
    ''' lblAcountName. SaveContractorAcc and ddlLibrary_SelectedIndexChanged read these on later
    ''' postbacks. Other command names are ignored.
    ''' </summary>
    Protected Sub gvContractorList_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvContractorList.RowCommand
        Try
            If e.CommandName = "EditRow" Then
                Dim row As GridViewRow = CType(CType(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim ContractorID As Integer = Convert.ToInt32(CType(row.FindControl("lblContractorId"), Label).Text.Trim())
                Dim ContractorName As String = CType(row.FindControl("lblContractorName"), Label).Text.Trim()
                hdContractorNo.Value = ContractorID
                lblAcountName.Text = ContractorName
                hdAccountId.Value = ContractorID
                iTrash.Visible = True
                imgbtnDelete.Visible = True

                ' Categories are loaded for the library already held in hdLibNo, which
                ' ddlLibrary_SelectedIndexChanged sets.
                DisplayContractorDetails(ContractorID)
                GetContractorCategory(hdLibNo.Value, ContractorID)
                GetCompany()

                ' If lblContractorNo is empty or not numeric, Convert.ToInt64 throws. The catch
                ' then skips everything below, so the edit panel never appears.
                Dim ds As DataSet = objContractorDL.GetRemarkdetails(7, Convert.ToInt64(lblContractorNo.Text), SessionManager.GUID)

                If ds.Tables(0).Rows.Count > 0 Then

                    gvRemark.DataSource = ds.Tables(0)
                    gvRemark.DataBind()
                    gvRemark.HeaderRow.TableSection = TableRowSection.TableHeader
                Else
                    ' With no remarks, the grid is bound to emptyTable and the same header
                    ' handling is applied as in the populated branch.
                    gvRemark.DataSource = emptyTable
                    gvRemark.DataBind()
                    gvRemark.HeaderRow.TableSection = TableRowSection.TableHeader
                End If


                ' The edit panel and the list panel are toggled together, so only one is visible
                ' at a time.
                divAddContractor.Visible = True
                divContractorList.Visible = False

                ' Document upload and the GST and save buttons are enabled only for a contractor
                ' number above 0. The hidden field's text is compared as a number.
                If hdContractorNo.Value > 0 Then
                    DocUpload1.DocRefID = hdContractorNo.Value
                    DocUpload1.DocTypeID = hdDocTypeID.Value
                    DocUpload1.DocType = hDDocType.Value
                    DocUpload1.FillGrid()
                    iPercent.Visible = True
                    imgbtnGstRegistration.Visible = True
                    btnSaveAcc.Visible = True
                End If

            End If

        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' When a row's group dropdown changes to a value above 0, the fixed account group for it is
    ''' looked up. Its name and number are written into that same row's labels. Choosing 0, or
    ''' getting no row back from the lookup, leaves the labels unchanged.
    ''' </summary>
    Protected Sub ddlGroupName_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim ddlGroupName As DropDownList = CType(sender, DropDownList)
            Dim row As GridViewRow = CType(CType(ddlGroupName, DropDownList).NamingContainer, GridViewRow)
            Dim objContractorDL As New ContractorDL
            Dim dtFixedGroup As New DataTable
            Dim lblFixedGroup As Label = TryCast(row.FindControl("lblFixedGroup"), Label)
            Dim lblFixedGrID As Label = TryCast(row.FindControl("lblFixedGrID"), Label)
            ' This finds the same dropdown that raised the event, located again through its grid
            ' row.
            Dim ddlWithinSearchGroup As DropDownList = TryCast(row.FindControl("ddlGroupName"), DropDownList)
            If ddlWithinSearchGroup.SelectedValue > 0 Then
                dtFixedGroup = objContractorDL.GetFixedAccountGroupWise(ddlWithinSearchGroup.SelectedValue, SessionManager.GUID)
                If dtFixedGroup.Rows.Count > 0 Then
                    lblFixedGroup.Text = dtFixedGroup.Rows(0)("Group_Name").ToString
                    lblFixedGrID.Text = dtFixedGroup.Rows(0)("Group_No").ToString
                End If
            End If
        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A library value of 0 clears the category tick list. A positive value is stored in hdLibNo,
    ''' which the EditRow command reads later. It then loads that library's categories and the
    ''' current contractor's selections, using hdContractorNo from the last EditRow.
    ''' </summary>
    Protected Sub ddlLibrary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlLibrary.SelectedIndexChanged
        Try

            If ddlLibrary.SelectedItem.Value = 0 Then
                chkCategoryids.Items.Clear()
                ddlLibrary.SelectedValue = 0
            End If
            If ddlLibrary.SelectedValue > 0 Then
                hdLibNo.Value = Val(ddlLibrary.SelectedValue)
                GetCategoryList(ddlLibrary.SelectedValue)
                ' GetCategoryList runs first so the category list exists before
                ' GetContractorCategory loads the contractor's categories for it.
                GetContractorCategory(ddlLibrary.SelectedValue, hdContractorNo.Value)
            End If
        Catch ex As Exception
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            strb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strb.ToString())
        End Try
    End Sub
End Class
