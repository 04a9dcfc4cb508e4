' Provides a reusable lookup box that a host page configures with a numeric SearchType and a
' context key, then shows matching records in a drop-down and in a paged popup grid.
' GetSearchResult maps the type to one SearchBL query built from the typed text and the parts of
' the context key. BindDropDownList runs that query once on the first load, and BindGridview runs
' it for the grid and again on each page change. A pick from either the drop-down or a grid button
' stores the name and id in ViewState and fills SelectedItemValue1 through SetOtherValues. It then
' raises a selection event for the host and collapses the popup through ResetGridAndPager, while
' Page_Load reapplies the autocomplete settings for the current type on every request.
Imports System.Web.UI.WebControls
Imports BusinessLogicLayer
Imports System.Text

Public Class UserControls_SearchPopup
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Main search box. Its trimmed text is the filter that BindGridview and BindDropDownList pass
    ''' to GetSearchResult, and a grid pick writes the chosen name back into it.
    ''' </summary>
    Protected WithEvents txtSearch As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlSearchDropDown As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents AutoCompleteExtender1 As Global.AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents txtSearch1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SearchWatermark As Global.AjaxControlToolkit.TextBoxWatermarkExtender
    ''' <summary>
    ''' Second input that the list autocomplete extender points at while the popup is open.
    ''' imgSearch_Click, and Page_Load for types 13 and 15, switch the target here, and
    ''' ResetGridAndPager switches it back to txtSearch.
    ''' </summary>
    Protected WithEvents txtSearchGrid As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Page_Load chooses its ServiceMethod and ContextKey from SearchType on every request.
    ''' </summary>
    Protected WithEvents AutoCompleteExtenderSearchList As Global.AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents hdSelectedText As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdSelectedValue As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdSelectedItemValue1 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdSelectedItemValue2 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents imgSearch As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents gvSearch As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents lblMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divSearch As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents BtnClose As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents pnlSearchPopup As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hdProjNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdTaskType As Global.System.Web.UI.WebControls.HiddenField

    'Events To Be Raised on the Main Form
    Public Event CheckValidation()
    Public Event Pager_Search()
    Public Event ProjectSelected(ByVal SelectedProjectDetails As String)
    Public Event Search()
    Public Event SearchText_SearchSelected()
    ''' <summary>
    ''' Raised by the drop-down path instead of SearchText_SearchSelected when IsReferenceRequired
    ''' is True; it carries CarrierItemValue unchanged as the row index.
    ''' </summary>
    Public Event SearchText_SearchSelectedRowIndex(ByVal RowIndex As Integer)
    ''' <summary>
    ''' Raised with an empty string when the search image is clicked, so the host decides how to
    ''' show the popup.
    ''' </summary>
    Public Event ShowModelPopup(ByVal StrName As String)
    Public Event SupplierSelected()

    ''' <summary>
    ''' Search types as wpcreport sets and compares them: Project 1, Contractor 3 and WorkOrder 27
    ''' are this control's numbers; the others follow in order.
    ''' </summary>
    Public Enum enmSearchType
        Project = 1
        Contractor = 3
        ''' <summary>
        ''' Implicit values continue from Contractor = 3, so cityDistrict is 4, GP is 5 and so on,
        ''' up to SubsystemID at 24.
        ''' </summary>
        cityDistrict
        GP
        Block
        Street
        line33KVID
        Link33KVID
        Link11KVID
        feeder11KVID
        DTR_11KVID
        PillerID
        HighMastID
        PoleID
        SSID
        ULBName
        ULBID
        Gram_ID
        Hamlet_ID
        ProjectCode
        System_ID
        Road_ID
        SubsystemID
        ''' <summary>
        ''' The explicit 27 leaves 25 and 26 without a name; ComplaintID through Location then take
        ''' 28 to 33.
        ''' </summary>
        WorkOrder = 27
        ComplaintID
        Job_No
        Tender_ID
        ComponentID
        Site_ID
        Location
    End Enum

    ''' <summary>
    ''' Plain field, not ViewState, so it starts empty again whenever the control is rebuilt for a
    ''' new request. btnGridName_Click fills it as type|id|name, for example 1|42|Main Road for type
    ''' 1 and id 42.
    ''' </summary>
    Dim _ItemSelected As String
    ''' <summary>
    ''' Holds the latest search result; BindGridview and BindDropDownList each replace it before
    ''' querying.
    ''' </summary>
    Private objds As New DataSet
    Protected WithEvents Body As New Global.System.Web.UI.HtmlControls.HtmlGenericControl

#Region "Schcdules To Be consumed On the Pages"

    Public Property SelectedItem() As String
        Get
            Return _ItemSelected
        End Get
        Set(ByVal value As String)
            _ItemSelected = value
        End Set
    End Property

#End Region

#Region "ReadOnly Properties"

    ''' <summary>
    ''' Fixed class name exposed to host pages.
    ''' </summary>
    Public ReadOnly Property DefaultCSSClass() As String
        Get
            Return "NewPopUp2"
        End Get
    End Property

#End Region

#Region "Properties On Search Control"

    ''' <summary>
    ''' Extra search parameter passed to the autocomplete service and to GetSearchResult. For
    ''' several types it is a compound value split into numeric parts, and for types 1, 9 and 10
    ''' Page_Load overwrites it with the session user name. A key that is unset or empty compares
    ''' equal to Nothing under VB string comparison, so the guarded branches in GetSearchResult then
    ''' run no query.
    ''' </summary>
    Public Property AutoExtenderContextKey() As String
        Get
            Return CStr(ViewState("ContextKey"))
        End Get
        Set(ByVal value As String)
            ViewState("ContextKey") = value
        End Set
    End Property

    ''' <summary>
    ''' Numeric type that selects the query, the autocomplete service and the follow-up lookup. It
    ''' reads 0 until the host sets it, which sends Page_Load to its Case Else branch and matches no
    ''' branch in GetSearchResult.
    ''' </summary>
    Public Property SearchType() As Integer
        Get
            Return CInt(ViewState("SearchType"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SearchType") = value
        End Set
    End Property

    Public Property SelectedText() As String
        Get
            Return CStr(ViewState("SelectedText"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedText") = value
        End Set
    End Property

    ''' <summary>
    ''' Id of the current pick, where 0 means none. ResetGridAndPager uses that 0 to decide whether
    ''' to clear the control; CInt turns an unset entry into 0.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            Return CInt(ViewState("SelectedValue"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SelectedValue") = value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object because SetOtherValues stores different kinds of value here: a trimmed string
    ''' from the first column of a lookup row, the integer 0, or the raw id for type 31.
    ''' </summary>
    Public Property SelectedItemValue1() As Object
        Get
            Return ViewState("SelectedItemValue1")
        End Get
        Set(ByVal value As Object)
            ViewState("SelectedItemValue1") = value
        End Set
    End Property

    Public Property SelectedItemValue2() As Integer
        Get
            Return CInt(ViewState("SelectedItemValue2"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SelectedItemValue2") = value
        End Set
    End Property

    ''' <summary>
    ''' When True, drop-down selections are reported through SearchText_SearchSelectedRowIndex with
    ''' CarrierItemValue. An unset entry reads False.
    ''' </summary>
    Public Property IsReferenceRequired() As Boolean
        Get
            Return CBool(ViewState("IsReferenceRequired"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("IsReferenceRequired") = value
        End Set
    End Property


    ''' <summary>
    ''' Handed back unchanged as the RowIndex argument of SearchText_SearchSelectedRowIndex; it
    ''' reads 0 until set.
    ''' </summary>
    Public Property CarrierItemValue() As Integer
        Get
            Return CInt(ViewState("CarrierItemValue"))
        End Get
        Set(ByVal value As Integer)
            ViewState("CarrierItemValue") = value
        End Set
    End Property

    Public Property CarrierItemValue2() As String
        Get
            Return CStr(ViewState("CarrierItemValue2"))
        End Get
        Set(ByVal value As String)
            ViewState("CarrierItemValue2") = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Entry point for host pages. It runs BindGridview with whatever text is currently in
    ''' txtSearch.
    ''' </summary>
    Public Sub InitialGridBind()
        Call BindGridview()
    End Sub

    ''' <summary>
    ''' Fetches results for the current text and type. With rows, it opens the panel at 300 pixels
    ''' with a solid border; with none, it collapses the panel to 27 pixels with no border. If the
    ''' DataSet has no tables, as happens for a type that runs no query, the grid and panel stay as
    ''' they were.
    ''' </summary>
    Public Sub BindGridview()
        Me.BtnClose.Visible = True
        Dim LabourLibrary_No As Integer
        Dim MaterialCatId As Integer
        Dim bll As New BusinessLogicLayer.SearchBL
        Dim intPageSize As Integer
        Dim uid As String = CStr(Session("RoleId"))
        Dim str As String = ""
        ' A non-numeric Lib_No or MatCatId in the query string makes Convert.ToInt32 throw here,
        ' before any search runs.
        If Request.QueryString("Lib_No") <> String.Empty Then
            LabourLibrary_No = Convert.ToInt32(Request.QueryString("Lib_No").ToString())
        End If
        If Request.QueryString("MatCatId") <> String.Empty Then
            MaterialCatId = Convert.ToInt32(Request.QueryString("MatCatId").ToString())
        End If
        intPageSize = 0
        objds = New DataSet
        ' Text is trimmed only when present; an empty box passes an empty string to
        ' GetSearchResult.
        If txtSearch.Text <> "" Then
            str = txtSearch.Text.Trim()
        End If
        objds = Me.GetSearchResult(str)
        ' GetSearchResult itself always returns a DataSet, and this test also covers a SearchBL
        ' call that returns Nothing.
        If (objds IsNot Nothing) AndAlso objds.Tables.Count > 0 Then
            If objds.Tables(0).Rows.Count > 0 Then
                'bind the gridview here
                gvSearch.DataSource = objds
                gvSearch.DataBind()
                gvSearch.Visible = True
                divSearch.Visible = True
                ' Integer heights convert implicitly to pixel units.
                pnlSearchPopup.Height = 300
                pnlSearchPopup.BorderStyle = BorderStyle.Solid
            Else
                divSearch.Visible = False
                gvSearch.DataSource = Nothing
                gvSearch.DataBind()
                pnlSearchPopup.Height = 27
                pnlSearchPopup.BorderStyle = BorderStyle.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on SearchType to one SearchBL list method, combining the text with parts of
    ''' AutoExtenderContextKey and, for some types, SessionManager.GUID. The DataSet starts empty
    ''' and is returned as is for types with no branch or an empty branch, such as 0, 4, 5, 16, 18,
    ''' 19, 20, 22, 32 and 33. VB Case blocks do not fall through, so an empty Case never runs the
    ''' next Case's query. Most branches first require a non-empty context key.
    ''' </summary>
    Public Function GetSearchResult(ByVal strName As String) As DataSet
        Dim objdsSearchText As New DataSet

        Dim bllSearch As New BusinessLogicLayer.SearchBL

        Select Case Me.SearchType
            Case 1 ' Project
                ' Types 1, 9 and 10 share this project query; Page_Load has already replaced their
                ' key with the session user name.
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetProjectistUC(strName, Me.AutoExtenderContextKey, SessionManager.GUID)
                End If
            Case 9 ' eNGINEER
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetProjectistUC(strName, Me.AutoExtenderContextKey, SessionManager.GUID)
                End If
            Case 10 ' Survey
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetProjectistUC(strName, Me.AutoExtenderContextKey, SessionManager.GUID)
                End If
            Case 2 'material
                If Me.AutoExtenderContextKey <> Nothing Then
                    ' CInt throws on a non-numeric key, and this method has no handler, so the
                    ' exception reaches the caller.
                    objdsSearchText = bllSearch.GetMaterialListUC(strName.Trim(), CInt(Me.AutoExtenderContextKey))
                End If
            Case 3 'contractor
                ' Contractor search runs without checking the context key.
                objdsSearchText = bllSearch.GetContractorListUC(strName.Trim, SessionManager.GUID)

            Case 7 'store
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetStoreListUC(strName, CInt(Me.AutoExtenderContextKey))
                End If
            Case 8 'store
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetStoreListUC(strName, CInt(Me.AutoExtenderContextKey))
                End If

            Case 34 'store
                objdsSearchText = bllSearch.GetAllStoreListUC(strName)

            Case 5 'purchase order
            Case 6 'vehicle
                objdsSearchText = bllSearch.GetVehicleListUC(strName)
            Case 11 'supplier
                objdsSearchText = bllSearch.GetSuppliersUC(strName.Trim)
            Case 12 'materialcategory attached with project
                If Me.AutoExtenderContextKey <> Nothing Then
                    ' The second key part comes first in the call and the first part comes last,
                    ' so a key whose parts are 7 and 3 calls GetMaterialListCategoryWiseUC(3,
                    ' text, 7).
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.GetMaterialListCategoryWiseUC(CInt(arr(1)), strName.Trim(), CInt(arr(0)))
                End If
            Case 16 'labour categories
            Case 18 'labour list category wise
            Case 17 'labour list from library table
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetLabourListUC(CInt(Me.AutoExtenderContextKey), strName.Trim)
                End If
            Case 35 'labour list from library table
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.LabourListCategoryAndProjectWiseUC(CInt(arr(0)), CInt(arr(1)), strName.Trim)
                End If

            Case 28 'equipment
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetEquipmentLibraryUC(strName, CInt(Me.AutoExtenderContextKey))
                End If
            Case 29 'task
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim sKey As List(Of String) = New List(Of String)
                    ' Splits on the pipe, and Val turns each part into a number, reading 0 for
                    ' non-numeric text. For example, 5|12 calls GetTaskLibraryListUC(text, 5, 12),
                    ' while a key with no pipe has no second element, so sKey(1) throws.
                    For Each entry1 As String In (Me.AutoExtenderContextKey.Split("|"c))
                        sKey.Add(entry1)
                    Next
                    objdsSearchText = bllSearch.GetTaskLibraryListUC(strName, CInt(Val(sKey(0))), CInt(Val(sKey(1))))
                End If
            Case 30 'WBS task
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim sKey As List(Of String) = New List(Of String)
                    For Each entry1 As String In (Me.AutoExtenderContextKey.Split("|"c))
                        sKey.Add(entry1)
                    Next
                    ' Parsing matches type 29, but the parts are passed in reverse, so 5|12 gives
                    ' GetWBSTaskListUC(text, 12, 5).
                    objdsSearchText = bllSearch.GetWBSTaskListUC(strName, CInt(Val(sKey(1))), CInt(Val(sKey(0))))
                End If

            Case 31 'rate
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetRateListUC(CInt(Me.AutoExtenderContextKey), strName)
                End If
            Case 32
            Case 33
            Case 19
            Case 21
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    ' Key parts 0 and 1 go in key order, followed by the text and the session GUID
                    ' as a string.
                    objdsSearchText = bllSearch.GetAllLabourListUC(CInt(arr(0)), CInt(arr(1)), strName, CStr(SessionManager.GUID))
                End If
            Case 20
            Case 22
            Case 26
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetSupplierListProjectwiseUC(CInt(Me.AutoExtenderContextKey), strName)
                End If
            Case 14
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.GetWorkOrderListUC(CInt(arr(0)), CInt(arr(1)), strName)
                End If
            Case 27
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    ' Uses three key parts in reverse order: parts 4, 8 and 15 give
                    ' GetWorkOrderListFromWODetailUC(15, 8, 4, text, GUID). A key with fewer than
                    ' three parts makes arr(2) throw.
                    objdsSearchText = bllSearch.GetWorkOrderListFromWODetailUC(CInt(arr(2)), CInt(arr(1)), CInt(arr(0)), strName, CStr(SessionManager.GUID))
                End If
            Case 36
                If Me.AutoExtenderContextKey <> Nothing Then
                    objdsSearchText = bllSearch.GetBillNoListUC(CInt(Me.AutoExtenderContextKey), strName)
                End If
            Case 13
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.GetPurchaseOrderListUC(strName, CInt(arr(0)), CInt(arr(1)), False, 1)
                End If
            Case 46
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    ' Only the first key part comes from the key; the other two numeric arguments
                    ' are fixed.
                    objdsSearchText = bllSearch.GetWONOList(0, 400, CInt(arr(0)), strName.Trim)
                End If
            Case 41
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.GetContractorListProjectWiseUC(CInt(arr(0)), strName.Trim)
                End If
            Case 40
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.WorkOrderProjectWiseAndContractorWiseUC(CInt(arr(0)), CInt(arr(1)), strName.Trim)
                End If
            Case 43
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.WorkOrderProjectWiseAndContractorWiseUC(CInt(arr(0)), CInt(arr(1)), strName.Trim)
                End If
            Case 42
                ' This branch splits without testing the key first. When Common.Split yields a
                ' single part, 0 is passed as the second argument.
                Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                If arr.Length > 1 Then
                    objdsSearchText = bllSearch.LabourListCategoryAndProjectWiseUC(CInt(arr(0)), CInt(arr(1)), strName.Trim)
                Else
                    objdsSearchText = bllSearch.LabourListCategoryAndProjectWiseUC(CInt(arr(0)), 0, strName.Trim)
                End If
            Case 39
                If Me.AutoExtenderContextKey <> Nothing Then
                    Dim arr() As String = Common.Split(Me.AutoExtenderContextKey)
                    objdsSearchText = bllSearch.GetLabourListLibraryProjectandCategoryWiseUC(CInt(arr(0)), CInt(arr(1)), CInt(arr(2)), "")
                End If
        End Select
        Return objdsSearchText
    End Function

    ''' <summary>
    ''' Handles the buttons in the grid rows, where CommandArgument carries the record id and Text
    ''' carries the display name. A non-zero id is stored as SelectedItem, SelectedText and
    ''' SelectedValue, SetOtherValues fills SelectedItemValue1, and SearchText_SearchSelected is
    ''' raised directly, without consulting IsReferenceRequired. Any exception, such as a
    ''' non-numeric argument, goes to Services.ErrorHandlingService along with the session user
    ''' name.
    ''' </summary>
    Protected Sub btnGridName_Click(ByVal sender As Object, ByVal e As EventArgs)
        'this function only call when user 
        'canges text after then its selected on 
        Try
            Dim LibraryNo As Integer = 0
            Dim bll As New BusinessLogicLayer.SearchBL
            Dim dtLibNo As DataTable
            Dim btnClicked As Button = CType(sender, Button)
            Dim str As String = btnClicked.CommandName
            Dim ID As String
            ID = btnClicked.CommandArgument.ToString().Trim()
            Dim iID As Integer
            If ID <> "" Then
                iID = CInt(Convert.ToString(ID))
            Else
                ' An empty argument gives 0, which is treated below as nothing selected.
                iID = 0
            End If

            ' Project searches read row 0 directly, so an id with no library row throws and lands
            ' in the catch before any selection is stored.
            If Me.SearchType = 1 Then
                dtLibNo = bll.GetLibraryNo(iID, SessionManager.GUID)
                LibraryNo = CInt(dtLibNo.Rows(0)("Lib_No"))
            End If

            If (iID <> 0) Then
                ' Selection state is written before the event is raised so that host handlers can
                ' read it.
                Me.SelectedItem = Me.SearchType & "|" & iID & "|" & btnClicked.Text
                Me.SelectedText = btnClicked.Text
                Me.SelectedValue = iID
                txtSearch.Text = btnClicked.Text
                Me.SetOtherValues(Me.SearchType, Me.SelectedValue)
                RaiseEvent SearchText_SearchSelected()
                ' Reset runs last. Because SelectedValue is now non-zero, it picks
                ' SetControlState(0) and keeps the pick; run before the assignments, it could see
                ' 0 and clear everything.
                Call ResetGridAndPager()
            End If
        Catch ex As Exception
            Dim sb As New StringBuilder
            sb.Append("User=" & Session("username"))
            Services.ErrorHandlingService(ex, sb.ToString())
        End Try
    End Sub

    'handling SetSearchedValueText from main page
    Sub SetSearchedValueText(ByVal strname As String)
        ' Changes only the displayed text; SelectedText and SelectedValue stay as they are.
        txtSearch.Text = strname
    End Sub

    'handling SetSearchedValue from main page
    Sub SetSearchedValue(ByVal intSelectedId As Integer)
        ' The id is matched against the Value of the items bound by BindDropDownList, where 0 is
        ' the Select entry.
        ddlSearchDropDown.SelectedValue = CStr(intSelectedId)
    End Sub

    ''' <summary>
    ''' Looks up a secondary value for the pick and stores it in SelectedItemValue1 as the trimmed
    ''' first column of the first returned row. Types 1 and 9 store 0 when no row comes back, while
    ''' 2, 17, 28, 29 and 30 keep the previous value. Type 31 stores the id itself, and every other
    ''' type leaves the property untouched. The parameter shadows the SearchType property, so the
    ''' caller decides which type applies.
    ''' </summary>
    Public Sub SetOtherValues(ByVal SearchType As Integer, ByVal Selected_Value As Integer)
        Dim bll As New BusinessLogicLayer.SearchBL
        Dim dt As New DataTable
        Select Case SearchType
            Case 1 '  LmsProject List
                dt = bll.GetLibraryNo(Selected_Value, SessionManager.GUID)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                Else
                    Me.SelectedItemValue1 = 0
                End If
            Case 9 'Engineer
                dt = bll.GetLibraryNo(Selected_Value, SessionManager.GUID)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                Else
                    Me.SelectedItemValue1 = 0
                End If
            Case 10 'Survey
            Case 2 'Material
                dt = bll.GetMaterialTreeIDUC(Selected_Value)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                End If
            Case 3 'Contractor List
            Case 7 'Store List
            Case 8 'Store List
            Case 5 'Purchase Order
            Case 6 'Vehicle List
            Case 11 'Supplier List
            Case 12 'Present of Task Accomplished
            Case 16  'labour categories 
            Case 18
            Case 17 'labour list libray wise
                dt = bll.GetLabourTreeIDUC(Selected_Value)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                End If
            Case 28 'equipment library list
                dt = bll.GetEquipTreeIDUC(Selected_Value)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                End If
            Case 29 'task wise
                dt = bll.GetTaskTreeIDUC(Selected_Value)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                End If
            Case 30 'task wise
                dt = bll.GetWBSTaskTreeIDUC(Selected_Value)
                If (dt.Rows.Count > 0) Then
                    Me.SelectedItemValue1 = dt.Rows(0)(0).ToString().Trim()
                End If
            Case 19
            Case 21
            Case 20
            Case 22
            Case 31
                'Rate
                Me.SelectedItemValue1 = Selected_Value
        End Select
    End Sub

    ''' <summary>
    ''' Clears the ViewState selection and the text box, but leaves SelectedItem, txtSearchGrid and
    ''' the drop-down selection unchanged, unlike ResetControl.
    ''' </summary>
    Public Sub ResetProperties()
        Me.SelectedText = String.Empty
        Me.SelectedValue = 0
        Me.SelectedItemValue1 = 0
        Me.SelectedItemValue2 = 0
        Me.txtSearch.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Points the list extender at txtSearchGrid so suggestions appear inside the popup, then asks
    ''' the host to show it. ResetGridAndPager later points the extender back at txtSearch.
    ''' </summary>
    Protected Sub imgSearch_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgSearch.Click
        Try
            Me.AutoCompleteExtenderSearchList.TargetControlID = "txtSearchGrid"
            RaiseEvent ShowModelPopup(String.Empty)
        Catch ex As Exception
            Dim sb As New StringBuilder
            sb.Append("User=" & Session("username"))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the drop-down's SelectedIndexChanged, not on a text change. Choosing the Select
    ''' entry gives SelectedValue 0, so ResetGridAndPager calls SetControlState(1) and ResetControl
    ''' clears the pick again, while any other entry keeps it. CInt throws if an item Value is not
    ''' numeric.
    ''' </summary>
    Protected Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlSearchDropDown.SelectedIndexChanged
        SelectedText = ddlSearchDropDown.SelectedItem.Text
        SelectedValue = CInt(ddlSearchDropDown.SelectedItem.Value)
        Me.SetOtherValues(Me.SearchType, SelectedValue)
        txtSearch.Text = txtSearch.Text
        raiseSearchedTextSelectedEvent()
        Call ResetGridAndPager()
    End Sub

    ''' <summary>
    ''' Picks which selection event the host receives, based on IsReferenceRequired.
    ''' </summary>
    Sub raiseSearchedTextSelectedEvent()
        If (Me.IsReferenceRequired) Then
            RaiseEvent SearchText_SearchSelectedRowIndex(Me.CarrierItemValue)
        Else
            RaiseEvent SearchText_SearchSelected()
        End If
    End Sub

    ''' <summary>
    ''' On the first request the panel starts collapsed at 27 pixels and the close link is hidden.
    ''' The extender setup below runs on every request, so it follows the SearchType that ViewState
    ''' holds for this request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            pnlSearchPopup.Height = 27
            Me.BtnClose.Visible = False
        End If
        Select Case Me.SearchType
            Case 1
                ' Types 1, 9 and 10 replace the context key with the session user name, which
                ' GetSearchResult then passes to the project query.
                AutoExtenderContextKey = CStr(Session("username"))
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetProjectist"
            Case 2
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetMaterialList"
            Case 3
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetContractorList"
            ' Empty cases such as 4, 5, 16 and 22 to 25 leave the extender's service method and
            ' key unchanged.
            Case 4
            Case 5
            Case 6
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetVehicleList"
            Case 7
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetStoreList"
            Case 8
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetStoreList"
            Case 9
                AutoExtenderContextKey = CStr(Session("username"))
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetProjectist"
            Case 10
                AutoExtenderContextKey = CStr(Session("username"))
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetProjectist"
            Case 11
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetSupplierList"
            Case 12
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "MaterialListCategoryWise"
            Case 13
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetPurchaseOrderList"
                ' Types 13 and 15 aim the extender at the popup's grid box from the start.
                AutoCompleteExtenderSearchList.TargetControlID = "txtSearchGrid"
            Case 14
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetWorkOrderList"
            Case 15
                AutoCompleteExtenderSearchList.TargetControlID = "txtSearchGrid"
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "HelloWorld"
            Case 16
            Case 17
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetLabourList"
            Case 18
            Case 19
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetContractorList"
            Case 20
            Case 21
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetAllLabourList"
            Case 22
            Case 23
            Case 24
            Case 25
            Case 26
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetSupplierListProjectWise"

            Case 27
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetWorkOrderListFromWODetail"

            Case 28 'equipment library list
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetEquipmentList"

            Case 29 ' task lbrary listing
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetTaskList"

            Case 30 ' wbs task
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetWbsTaskList"
            Case 31
                'Rate 
            Case 32
            Case 33
            Case 34
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetAllStoreList"
            Case 35
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "LabourListCategoryAndProjectWise"
            Case 36
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "GetDepartMentalLabourBillList"
            Case 45
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "labourlist2"
            Case 39
                AutoCompleteExtenderSearchList.ContextKey = Me.AutoExtenderContextKey
                AutoCompleteExtenderSearchList.ServiceMethod = "LabourListLibraryProjectandCategoryWise"
            ' Unknown types, including an unset 0, get a fixed service method here and no context
            ' key.
            Case Else
                AutoCompleteExtenderSearchList.ServiceMethod = "HelloWorld"
        End Select
        ' The drop-down is queried only on the first request. SearchType and its key must already
        ' be set by then, for example in the host page's Page_Load, which ASP.NET runs before this
        ' control's Load.
        If Not IsPostBack Then
            Me.BindDropDownList()
        End If
    End Sub


    ''' <summary>
    ''' The close link only collapses the popup. It keeps the current selection when SelectedValue
    ''' is non-zero and clears the inputs otherwise.
    ''' </summary>
    Protected Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Call Me.ResetGridAndPager()
    End Sub

    ''' <summary>
    ''' Looks the box up by ID among this control's children and returns Nothing if no child has
    ''' that ID.
    ''' </summary>
    Public Function GetInputText() As TextBox
        Return CType(Me.FindControl("txtSearch"), TextBox)
    End Function

    Public Function GetContainer() As Panel
        Return CType(Me.FindControl("pnlSearchPopup"), Panel)
    End Function

    ''' <summary>
    ''' Maps a state code to panel settings: 0 enables without clearing, 1 and 3 enable and clear
    ''' through ResetControl, and 2 disables and clears. Any other code changes nothing, and every
    ''' handled code applies the same class string.
    ''' </summary>
    Public Sub SetControlState(ByVal controlSatate As Integer)
        Const defaultCss As String = "NewPopUp2- width100"
        Select Case controlSatate
            Case 0
                Me.pnlSearchPopup.CssClass = defaultCss
                Me.pnlSearchPopup.Enabled = True
            Case 1
                Me.pnlSearchPopup.CssClass = defaultCss
                Me.pnlSearchPopup.Enabled = True
                Me.ResetControl()
            Case 2
                Me.pnlSearchPopup.CssClass = defaultCss
                Me.pnlSearchPopup.Enabled = False
                Me.ResetControl()
            Case 3
                Me.pnlSearchPopup.CssClass = defaultCss
                Me.pnlSearchPopup.Enabled = True
                Me.ResetControl()

        End Select
    End Sub

    'Reset Control's
    Public Sub ResetControl()
        ' Clears both inputs and the selection values, and sets SelectedItem to the text 0;
        ' SelectedText is left as it was.
        txtSearch.Text = String.Empty
        txtSearchGrid.Text = String.Empty
        Me.SelectedValue = 0
        Me.SelectedItem = CStr(0)
        Me.SelectedItemValue1 = 0
        Me.SelectedItemValue2 = 0
        ' The drop-down reports an empty SelectedValue when it has no items, so the reset to the
        ' Select entry, whose value is 0, is skipped for an empty list.
        If (Me.ddlSearchDropDown.SelectedValue <> "") Then
            Me.ddlSearchDropDown.SelectedValue = "0"
        End If
    End Sub

    ''' <summary>
    ''' Collapses the popup back to a 27-pixel line with no border or scroll bars and empties the
    ''' grid. When no id is picked it also clears the inputs through SetControlState(1), so the text
    ''' box is emptied whenever the popup closes without a pick.
    ''' </summary>
    Public Sub ResetGridAndPager()
        If Me.SelectedValue <> 0 Then
            Call Me.SetControlState(0)
        Else
            Call Me.SetControlState(1)
        End If
        ' Undoes the retarget made by imgSearch_Click or by Page_Load for types 13 and 15.
        Me.AutoCompleteExtenderSearchList.TargetControlID = "txtSearch"
        'methods used to reset the textbox
        divSearch.Visible = False
        gvSearch.Visible = False
        gvSearch.DataSource = Nothing
        gvSearch.DataBind()
        pnlSearchPopup.Height = 27
        pnlSearchPopup.BorderStyle = BorderStyle.None
        pnlSearchPopup.ScrollBars = ScrollBars.None

    End Sub


    ''' <summary>
    ''' The new index must be set before BindGridview, which requeries and rebinds the whole result,
    ''' so the grid shows the requested page of fresh data.
    ''' </summary>
    Protected Sub gvSearch_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gvSearch.PageIndexChanging
        gvSearch.PageIndex = e.NewPageIndex
        BindGridview()
    End Sub

    'gets the search records from labor/material library or searchtext textbox
    Public Sub BindDropDownList()
        Dim LabourLibrary_No As Integer
        Dim MaterialCatId As Integer
        Dim bll As New BusinessLogicLayer.SearchBL
        Dim intPageSize As Integer
        Dim uid As String = CStr(Session("RoleId"))
        Dim str As String = ""
        If Request.QueryString("Lib_No") <> String.Empty Then
            LabourLibrary_No = Convert.ToInt32(Request.QueryString("Lib_No").ToString())
        End If
        If Request.QueryString("MatCatId") <> String.Empty Then
            MaterialCatId = Convert.ToInt32(Request.QueryString("MatCatId").ToString())
        End If
        intPageSize = 0
        objds = New DataSet
        If txtSearch.Text <> "" Then
            str = txtSearch.Text.Trim()
        End If
        ' Runs the same query as BindGridview but is called only from Page_Load on the first
        ' request, so the list reflects whatever text the box held at that moment.
        objds = Me.GetSearchResult(str)
        If (objds IsNot Nothing) Then
            'bind the gridview here
            If ddlSearchDropDown.Items.Count > 0 Then
                ddlSearchDropDown.DataSource = Nothing
                ddlSearchDropDown.DataBind()
            End If
            If objds.Tables.Count > 0 Then
                If objds.Tables(0).Rows.Count > 0 Then

                    ddlSearchDropDown.DataSource = objds
                    ' The first table of the result must provide Name and Id columns, used as
                    ' display text and value.
                    ddlSearchDropDown.DataTextField = "Name"
                    ddlSearchDropDown.DataValueField = "Id"
                    ddlSearchDropDown.DataBind()
                    ddlSearchDropDown.Visible = True
                    ' The placeholder is inserted after DataBind because binding replaces the item
                    ' list. It sits at index 0 with value 0.
                    ddlSearchDropDown.Items.Insert(0, New ListItem("Select", CStr(0)))
                    ' With no item marked selected, the list reports its first entry, so this
                    ' normally records 0 and the text Select.
                    Me.SelectedValue = CInt(ddlSearchDropDown.SelectedValue)
                    Me.SelectedText = ddlSearchDropDown.SelectedItem.ToString()
                Else
                    ' With no rows, the list is emptied completely, with no Select entry left in
                    ' it.
                    ddlSearchDropDown.Items.Clear()
                End If
            End If
        End If
    End Sub


End Class
