' Implements a modal search popup that looks up one of many kinds of lists, chosen by SearchType
' and filtered by the typed text and by InputKey, and lets the user pick one row. BindGridview
' calls GetSearchResult for the full result, cuts out one page with Common.FilterDataPageWise,
' binds it to the list and sets the pager's counts. Clicking a row packs the search type, id and
' text into SelectedItemDetail, which lives in ViewState so it survives postbacks, and raises
' ItemSelected. A handler of that event can then call SetSearchControls to copy the choice into a
' UserControls_SearchPopup.
Imports System.Data
Imports System.Web.UI.WebControls

Partial Class UserControls_SearchModalPopup
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Raised only after SelectedItemDetail has been set, so a handler can read the picked item
    ''' from it.
    ''' </summary>
    Public Event ItemSelected()
    ''' <summary>
    ''' Holds the current page of results; BindGridview replaces it with a new DataSet on every
    ''' bind.
    ''' </summary>
    Private objds As New DataSet
    ''' <summary>
    ''' Chooses which branch of GetSearchResult runs; when nothing is stored, CInt of the empty
    ''' ViewState slot gives 0.
    ''' </summary>
    Public Property SearchType() As Integer
        Get
            Return CInt(ViewState("SearchType"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SearchType") = value
        End Set
    End Property
    ''' <summary>
    ''' Extra filter data for the search, stored under the ViewState key "ContextKey". Some search
    ''' types read it as one integer, others split it into several parts.
    ''' </summary>
    Public Property InputKey() As String
        Get
            Return CStr(ViewState("ContextKey"))
        End Get
        Set(ByVal value As String)
            ViewState("ContextKey") = value
        End Set
    End Property
    ''' <summary>
    ''' Holds "type|id|text" for the last picked row, as built in btnGridName_Click.
    ''' </summary>
    Public Property SelectedItemDetail() As String
        Get
            Return CStr(ViewState("SelectedItemDetail"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedItemDetail") = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the id and text back from SelectedItemDetail by position, index 1 for the id and 2 for
    ''' the text, matching the order btnGridName_Click joins them. It pushes them into the target
    ''' control, raises that control's own selected event and finally clears this popup's grid.
    ''' </summary>
    Public Sub SetSearchControls(ByRef searchpoupControl As UserControls_SearchPopup)
        Dim Arr() As String
        Arr = Common.Split(SelectedItemDetail)

        Dim txtSearchBox As TextBox = searchpoupControl.FindControl("txtsearch")
        ' The tooltip gets the whole packed string, type included, not just the text.
        txtSearchBox.ToolTip = SelectedItemDetail

        searchpoupControl.SetSearchedValueText(Arr(2))

        searchpoupControl.SetSearchedValue(CInt(Arr(1)))

        searchpoupControl.SelectedText = Arr(2)
        searchpoupControl.SelectedValue = CInt(Arr(1))

        ' Passes the target's own SearchType and the id just set, so SelectedValue must be
        ' assigned before this call.
        searchpoupControl.SetOtherValues(searchpoupControl.SearchType, searchpoupControl.SelectedValue)

        searchpoupControl.raiseSearchedTextSelectedEvent()


        ResetGridAndPager()

    End Sub
    ''' <summary>
    ''' Starts a fresh search: the page size goes back to the pager's initial size and the page to
    ''' the first one before binding. The pager is then repositioned and redrawn from the counts
    ''' that BindGridview set.
    ''' </summary>
    Public Sub InitialGridBind(ByVal StrName As String)

        txtSearch.Focus()
        GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
        Dim ddl As DropDownList
        ddl = GridViewPager.FindControl("ddlPagerGridSize")
        ' Keeps the page-size dropdown in step with the size just reset, so the next bind and the
        ' dropdown agree.
        ddl.SelectedValue = CStr(GridViewPager.PagerInitialDataContainerSize)
        GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
        BindGridview(StrName)
        GridViewPager.SetPagerFirstPage()
        GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

    End Sub
    ''' <summary>
    ''' Fetches the whole result for StrName, keeps only the current page and binds it. Results show
    ''' in DataListSearch; gvSearch is bound but hidden.
    ''' </summary>
    Public Sub BindGridview(ByVal StrName As String)
        Dim objSearchBL As New BusinessLogicLayer.SearchBL()
        Dim rolerId As String = CStr(Session("RoleId"))
        Dim objCommon As Common

        ' Converts the pager's page number into the start index FilterDataPageWise expects by
        ' subtracting the pager's fixed offset between the two numberings.
        Dim iStartIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
        Dim TotalResults As Integer
        objds = New DataSet
        ' The search box always shows the term being searched; a non-empty term is trimmed before
        ' use.
        txtSearch.Text = StrName
        If txtSearch.Text <> "" Then
            StrName = txtSearch.Text.Trim()
        End If


        ' Reopens the modal on every bind so a postback from inside the popup does not close it.
        ModalSearchPopup.Show()
        Dim ds As New DataSet
        ds = GetSearchResult(StrName)

        objCommon = New Common()

        objds = Common.FilterDataPageWise(ds.Tables(0), iStartIndex, GridViewPager.PagerDataContainerSize)
        ' FilterDataPageWise is expected to return the page rows in table 0 and the total row
        ' count in table 1. Without that count TotalResults stays 0 and the page count below
        ' becomes 0.
        If Not objds.Tables(1) Is Nothing AndAlso objds.Tables(1).Rows.Count > 0 Then
            TotalResults = CInt(objds.Tables(1).Rows(0).Item(0))
            GridViewPager.PagerRecordCount = TotalResults
        End If

        If (objds IsNot Nothing) Then
            If (objds.Tables(0).Rows.Count > 0) Then
                gvSearch.DataSource = objds
                DataListSearch.DataSource = objds
                DataListSearch.DataBind()
                gvSearch.DataBind()
                gvSearch.Visible = False
                ' Page count is the total divided by page size, rounded up: 45 results at 10 per
                ' page gives 4.5, so 5 pages.
                Dim m As Double = Convert.ToDouble(CDec(TotalResults) / GridViewPager.PagerDataContainerSize)
                Dim num As Integer = CInt(Math.Ceiling(m))
                GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(m))

                GridViewPager.Visible = True
                lblNoDataMessage.InnerText = ""
                lblNoDataMessage.Visible = False
            Else
                ' An empty page clears both data sources so rows from the last search do not stay
                ' on screen.
                lblNoDataMessage.InnerText = "Data not available"
                lblNoDataMessage.Visible = True
                gvSearch.DataSource = Nothing
                DataListSearch.DataSource = Nothing
                gvSearch.DataBind()
                DataListSearch.DataBind()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the lookup that matches SearchType and sets the popup heading. The checkbox and date
    ''' row start hidden, so only the branches that need them turn them on. Branches with no
    ''' statements return the new, empty DataSet. Branches that do not set lblSearchFor keep the
    ''' previous heading.
    ''' </summary>
    Function GetSearchResult(ByVal StrName As String, Optional ByVal ISWithStatus As Integer = 1) As DataSet
        Dim ds As New DataSet

        Dim objSearchBL As New BusinessLogicLayer.SearchBL()

        Dim isEmpty As Boolean = False
        cbExpiredPO.Visible = False
        liDate.Visible = False
        Select Case SearchType
            Case enumSearchType.Project_List '1
                ds = objSearchBL.GetProjectistUC(StrName, InputKey, SessionManager.GUID)


                lblSearchFor.InnerText = "Project List"


            Case enumSearchType.Material_List   '2
                ds = objSearchBL.GetMaterialListUC(StrName.Trim(), CInt(InputKey))


                lblSearchFor.InnerText = "Material List"


            Case enumSearchType.Contractor_List '3
                ds = objSearchBL.GetContractorListUC(StrName.Trim(), SessionManager.GUID)


                lblSearchFor.InnerText = "Contractor List"
            Case enumSearchType.User_List
            Case enumSearchType.Customer_List
                ds = objSearchBL.GetCustomerList(StrName.Trim(), SessionManager.GUID)

                lblSearchFor.InnerText = "Customer List"

            Case enumSearchType.Vahicle_List
                ds = objSearchBL.GetVehicleListUC(StrName)


                lblSearchFor.InnerText = "Vehicle List"
            ' Issuing and receiving store lists make the same call with the same arguments; only
            ' the heading differs.
            Case enumSearchType.Issuing_Store_List  '7
                ds = objSearchBL.GetStoreListUC(StrName, CInt(InputKey))

                lblSearchFor.InnerText = "Issuing List"
            Case enumSearchType.Receving_Store_List '8
                ds = objSearchBL.GetStoreListUC(StrName, CInt(InputKey))

                lblSearchFor.InnerText = "Receving Store List"
            Case enumSearchType.Issuing_Project_List '9
                ds = objSearchBL.GetProjectistUC(StrName, InputKey, SessionManager.GUID)

                lblSearchFor.InnerText = "Issuing Project List"
            Case 10 'ProjectListNoRights
                ds = objSearchBL.GetProjectistUCWithoutRights(StrName, SessionManager.GUID)

            Case 11 'SupplierList
                ds = objSearchBL.GetSuppliersUC(StrName.Trim())

                lblSearchFor.InnerText = "Supplier List"
            ' InputKey carries two parts here, and the second part is passed first.
            Case enumSearchType.MaterialListCategoryWise
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetMaterialListCategoryWiseUC(CInt(array(1)), StrName.Trim(), CInt(array(0)))


                lblSearchFor.InnerText = "Material List CategoryWise"
            ' InputKey holds two ids and an optional status flag. A flag of 0 hides the checkbox,
            ' asks for results without status and forces the checkbox on, so isEmpty becomes
            ' False. Otherwise the user's checkbox decides: unchecked sends isEmpty = True. For
            ' example, parts 5, 3, 0 give ISWithStatus 0 and isEmpty False.
            Case enumSearchType.PurchaseOrderList

                Dim array As String()

                array = Common.Split(InputKey)
                If array.Length > 2 Then
                    If CDbl(array(2)) = 0 Then
                        cbExpiredPO.Visible = False
                        ISWithStatus = 0
                        cbExpiredPO.Checked = True
                    Else
                        cbExpiredPO.Visible = True
                        ISWithStatus = 1
                    End If
                Else
                    cbExpiredPO.Visible = True
                    ISWithStatus = 1
                End If

                If cbExpiredPO.Checked = True Then
                    isEmpty = False
                Else
                    isEmpty = True
                End If

                ds = objSearchBL.GetPurchaseOrderListUC(StrName, CInt(array(0)), CInt(array(1)), isEmpty, ISWithStatus)

                lblSearchFor.InnerText = "Purchase Order List"
            Case enumSearchType.WorkOrderList
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetWorkOrderListUC(CInt(array(0)), CInt(array(1)), StrName)


            ' The date range comes from the two text boxes, which Page_Load fills on first load.
            ' Each is parsed with Convert.ToDateTime and resent as year/month/day text.
            Case enumSearchType.Challan_List
                liDate.Visible = True

                lblSearchFor.InnerText = "Challan List"
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetChallanNoListUC(StrName, CInt(array(0)), CInt(array(1)), Convert.ToDateTime(txtFromDate.Text).ToString("yyyy/MM/dd"), Convert.ToDateTime(txtToDate.Text).ToString("yyyy/MM/dd"))

            Case 16
            Case enumSearchType.Labour_List
                ds = objSearchBL.GetLabourListUC(CInt(InputKey), StrName.Trim())


                lblSearchFor.InnerText = "Labour List"

            Case enumSearchType.Labour_List_In_Task
                ds = objSearchBL.GetLabourListUC(CInt(InputKey), StrName.Trim())
                lblSearchFor.InnerText = "Labour List"
            Case 18
            Case 19
                ds = objSearchBL.GetContractorListUC(StrName.Trim(), SessionManager.GUID)

                lblSearchFor.InnerText = "Contractor List"
            Case enumSearchType.Task_List '20
            Case enumSearchType.All_Labour_List '21
                lblSearchFor.InnerText = "Labour List"
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetAllLabourListUC(CInt(array(0)), CInt(array(1)), StrName, CStr(SessionManager.GUID))

            Case enumSearchType.SubTaskListAllocated
            Case enumSearchType.Material_List_Assigned_To_Supplier_Proj
            Case enumSearchType.Material_List_Assigned_To_Supplier_PR
            Case enumSearchType.Supplier_List_Assigned_To_Material_PR
            ' Several Case lines with no statements sit just above; VB does not fall through, so
            ' those types end up returning an empty DataSet, not this supplier list.
            Case enumSearchType.Supplier_List_ProjectWise '26
                ds = objSearchBL.GetSupplierListProjectwiseUC(CInt(InputKey), StrName)

                lblSearchFor.InnerText = "Supplier List Projectwise"

            Case enumSearchType.WorkOrderListFromWODetail '27
                lblSearchFor.InnerText = "Work Order List"
                Dim array As String()
                array = Common.Split(InputKey)

                ' The three InputKey parts are passed in reverse order: part 2, then part 1, then
                ' part 0.
                ds = objSearchBL.GetWorkOrderListFromWODetailUC(CInt(array(2)), CInt(array(1)), CInt(array(0)), StrName, CStr(SessionManager.GUID))
            Case enumSearchType.Equipment_List  '28
                ds = objSearchBL.GetEquipmentLibraryUC(StrName, CInt(InputKey))

                lblSearchFor.InnerText = "Equipment List"
            ' InputKey is split on "|". Val turns each part into its leading number, or 0 when
            ' there is none, so a missing number becomes 0 instead of throwing. However, a key
            ' with fewer than two parts still fails on the index.
            Case enumSearchType.TaskList_Library   '29
                Dim [choice] As List(Of String) = New List(Of String)
                For Each choice_Loopv As String In InputKey.Split("|"c)
                    Dim choice_Item1 As String = choice_Loopv
                    [choice].Add(choice_Item1)
                Next
                ds = objSearchBL.GetTaskLibraryListUC(StrName, CInt(Val([choice](0))), CInt(Val([choice](1))))

                lblSearchFor.InnerText = "Task List"

            Case enumSearchType.WBS_Task_List '30
                Dim [choice] As List(Of String) = New List(Of String)
                For Each choice_Loopv As String In InputKey.Split("|"c)
                    Dim choice_Item2 As String = choice_Loopv
                    [choice].Add(choice_Item2)
                Next
                ' Same key layout as the task library, but the two parts go in the opposite order.
                ' With "12|7", the library gets 12, 7 and this call gets 7, 12.
                ds = objSearchBL.GetWBSTaskListUC(StrName, CInt(Val([choice](1))), CInt(Val([choice](0))))

                lblSearchFor.InnerText = "WBS Task List"
            Case enumSearchType.RateList '31

                ds = objSearchBL.GetRateListUC(CInt(InputKey), StrName)
                lblSearchFor.InnerText = "Rate List"
            Case enumSearchType.EquipmentRequisitionList
            Case enumSearchType.MaterialRequisationList
            Case enumSearchType.Store_List
                ds = objSearchBL.GetAllStoreListUC(StrName)

                lblSearchFor.InnerText = "Store List"

            Case enumSearchType.Labour_List_Category_and_Project_Wsie '35
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.LabourListCategoryAndProjectWiseUC(CInt(array(0)), CInt(array(1)), StrName.Trim())
                lblSearchFor.InnerText = "Labour List"
            Case enumSearchType.Bill_No_List
                ds = objSearchBL.GetBillNoListUC(CInt(InputKey), StrName)
                lblSearchFor.InnerText = "Bill List"

            Case enumSearchType.ContractorList_Labourwise
                ds = objSearchBL.GetContractorListLabourwiseUC(CInt(InputKey), StrName)
                lblSearchFor.InnerText = "Contractor List"
            Case enumSearchType.LabourList_Category_And_Project_Wise_From_Library
                Dim [choice] As List(Of String) = New List(Of String)
                For Each choice_Loopv As String In InputKey.Split("|"c)
                    Dim choice_Item3 As String = choice_Loopv
                    [choice].Add(choice_Item3)
                Next
                ds = objSearchBL.GetLabourListLibraryProjectandCategoryWiseUC(CInt(Val([choice](0))), CInt(Val([choice](1))), CInt(Val([choice](2))), StrName)


                lblSearchFor.InnerText = "Labour List"

            Case enumSearchType.WorkorderlistByProjidandLabourconid
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.WorkOrderProjectWiseAndContractorWiseUC(CInt(array(0)), CInt(array(1)), StrName.Trim())
                lblSearchFor.InnerText = "Work Order List"


            Case enumSearchType.Workorderlist_Projwise_Contractorwise

                Dim array As String()

                array = Common.Split(InputKey)


                ' Only the first InputKey part is used; the first two arguments are fixed values.
                ds = objSearchBL.GetWONOList(0, 400, CInt(array(0)), StrName.Trim())


                lblSearchFor.InnerText = "Work Order List "


            Case enumSearchType.workorderListByProjectidAndContractor
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.WorkOrderProjectWiseAndContractorWiseUC(CInt(array(0)), CInt(array(1)), StrName.Trim())
                lblSearchFor.InnerText = "Work Order List"

            Case enumSearchType.ContractorListProjectWise
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetContractorListProjectWiseUC(CInt(array(0)), StrName.Trim())


                lblSearchFor.InnerText = "Contractor List"

            ' Accepts a key with only one part, in which case 0 is passed for the second id.
            Case enumSearchType.LabourListCategoryAndProjectWise
                Dim array As String()

                array = Common.Split(InputKey)
                If array.Length > 1 Then
                    ds = objSearchBL.LabourListCategoryAndProjectWiseUC(CInt(array(0)), CInt(array(1)), StrName.Trim())
                Else
                    ds = objSearchBL.LabourListCategoryAndProjectWiseUC(CInt(array(0)), 0, StrName.Trim())
                End If

                lblSearchFor.InnerText = "Labour List"
            Case 45
                Dim array As String()

                array = Common.Split(InputKey)
                ds = objSearchBL.GetLabourList(Convert.ToInt32(array(0)))

                lblSearchFor.InnerText = "Labour List"


                ' Renames the labour number and name columns to Id and Name. This is the only
                ' branch that changes the returned columns.
                ds.Tables(0).Columns("Labour_No").ColumnName = "Id"
                ds.Tables(0).Columns("Labour_name").ColumnName = "Name"

        End Select
        Return ds
    End Function


    ''' <summary>
    ''' Handles a click on a result link: CommandArgument carries the row id, and the link text
    ''' carries the shown name. An empty argument gives id 0, and id 0 raises no selection. Any
    ''' exception is logged with the user name, and the popup stays as it is.
    ''' </summary>
    Protected Sub btnGridName_Click(ByVal sender As System.Object, ByVal e As EventArgs)

        Try
            Dim iLibraryNo As Integer = 0
            Dim objSearchBL As New BusinessLogicLayer.SearchBL()

            Dim linkBtn As LinkButton
            linkBtn = CType(sender, LinkButton)

            Dim value As String = linkBtn.CommandName
            Dim CommandtArgument As String = linkBtn.CommandArgument.ToString().Trim()
            Dim id As Integer
            If CommandtArgument <> "" Then
                id = CInt(Convert.ToString(CommandtArgument))
            Else
                id = 0
            End If


            If SearchType = enumSearchType.Project_List Then

                Dim dt As DataTable = objSearchBL.GetLibraryNo(id, SessionManager.GUID)
                ' Reads Lib_No from the first returned row, so the lookup must return at least one
                ' row.
                iLibraryNo = CInt(dt.Rows(0).Item("Lib_No"))

            End If

            If id <> 0 Then

                Dim selDetail As String
                ' The packed order type, id, text is what SetSearchControls relies on when it
                ' reads positions 1 and 2.
                selDetail = CStr(SearchType) & "|" & CStr(id) & "|" & linkBtn.Text
                SelectedItemDetail = selDetail
                RaiseEvent ItemSelected()

                ' Clears the hidden grid after the event, so handlers still run against the bound
                ' page.
                ResetGridAndPager()
            End If

        Catch ex As Exception

            Dim msg As New Text.StringBuilder()
            msg.Append("User=" & Session("username"))
            Services.ErrorHandlingService(ex, msg.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Only the hidden GridView is cleared; DataListSearch and the pager keep their last content.
    ''' </summary>
    Public Sub ResetGridAndPager()
        gvSearch.Visible = False
        gvSearch.DataSource = Nothing
        gvSearch.DataBind()

    End Sub
    ''' <summary>
    ''' The page is rebuilt by BindGridview from the pager's current page, so the GridView's own
    ''' page index does not choose which rows show.
    ''' </summary>
    Protected Sub gvSearch_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gvSearch.PageIndexChanging
        gvSearch.PageIndex = e.NewPageIndex
        BindGridview(txtSearch.Text.Trim)
    End Sub
    ''' <summary>
    ''' The pager raises this when the user changes page or page size; rebinding reuses the trimmed
    ''' search box text.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        BindGridview(txtSearch.Text.Trim)
    End Sub
    ''' <summary>
    ''' A new search resets paging. Errors are shown in the no-data label using the message returned
    ''' by the error service, and the popup is reopened so the message stays visible.
    ''' </summary>
    Protected Sub imgSearch_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgSearch.Click
        Try

            InitialGridBind(txtSearch.Text.Trim())
        Catch ex As Exception

            Dim msg As New Text.StringBuilder()
            msg.Append("User=" & Session("username"))
            lblNoDataMessage.InnerText = Services.ErrorHandlingService(ex, msg.ToString())
            lblNoDataMessage.Visible = True
            ModalSearchPopup.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Sets a default challan date range from seven days ago to tomorrow, only on first load, so
    ''' dates the user types survive postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            ' CStr writes the date in the current culture, and Convert.ToDateTime in the Challan
            ' branch parses it back with the same culture.
            txtToDate.Text = CStr(Today.AddDays(1))
            txtFromDate.Text = CStr(Today.AddDays(-7))
        End If
    End Sub
End Class
