' Lets a user pick a labour library, a labour node from its tree and one or more projects, then
' view and edit each project's lead time and work-order lead time for that labour and save them
' back. On first load the library dropdown, project checklist, tree and labour dropdown are filled
' in that order, since each later list is keyed on the selected library. Selecting a tree node
' stores its number, type and name in hidden fields, which carry the selection across postbacks.
' Refresh and the pager call BindGrid, which needs a selected node and at least one checked
' project. Saving writes every visible grid row and rebinds, and printing opens a report window
' for the same selection.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports HEntityFramework

Partial Public Class LabourControl
    Inherits PageBase

    ''' <summary>
    ''' Holds the dataset returned by GetLabourControl during the current request. Page instances
    ''' are created per request, so it does not carry over between postbacks.
    ''' </summary>
    Dim objds As DataSet
    Dim LabourControlBL As New LabourControlBL
    Dim objLabourLibraryBL As New LabourLibraryBL
    Dim oblSearchBl As New SearchBL
    ''' <summary>
    ''' Client script gathered during the request and emitted once in Page_PreRender.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

#Region "Page Events"
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
    End Sub
    ''' <summary>
    ''' SetChosen() is appended last so it runs after any other queued script. Registering through
    ''' ScriptManager lets it also run after partial (async) postbacks. The final True makes the
    ''' framework wrap the text in script tags.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' Calls the base Page_Load first. Everything else only runs on the first GET, because the
    ''' dropdowns, checklist and tree keep their contents in view state on later postbacks.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ' Marks the project list as a multi-select so several projects can be checked at
                ' once.
                ProjectCheckList.Attributes.Add("multiple", "multiple")
                imgbtnSave.Visible = False
                FillLibraryList()
                Dim intLibraryNo As Integer
                ' SelectedValue is an empty string when FillLibraryList found no libraries and
                ' bound nothing. That case maps to library 0 so the Integer conversion in the Else
                ' branch cannot fail on "".
                If ddlLibrary.SelectedValue = ("") Then
                    intLibraryNo = 0
                Else
                    intLibraryNo = ddlLibrary.SelectedValue
                End If
                PopulateTreeview(intLibraryNo)

                GridViewPager.Visible = False
                divGrid1.Visible = False
                ' Seeds the pager page index to 1 before any grid has been bound.
                ViewState("PagerPageIndex") = 1
                BindLabour()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Util"
    ''' <summary>
    ''' Central error sink for every handler on the page. It logs through
    ''' Services.ErrorHandlingService with a "Labour Control" prefix. If logging itself fails, the
    ''' inner exception is written straight into the response instead of being rethrown.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As System.Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strAdditionalInformation As New System.Text.StringBuilder
            strAdditionalInformation.Append("User=" & Session("username"))
            ' Every caller in this class passes a non-empty string starting with the user and
            ' company, so that text is always appended after the user name.
            If strAdditionalInfo.Length > 0 Then strAdditionalInformation.Append("; Additional Info=" & strAdditionalInfo)
            Services.ErrorHandlingService(ex, "Labour Control" & strAdditionalInformation.ToString)
        Catch exc As Exception
            'do not raise any error here as it would disrupt the exception handling
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exc.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a SweetAlert-style popup (swal) once the page loads. The module name from appSettings
    ''' is the title, Message is the text and MessageType is the icon type, such as "error" or
    ''' "success".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)

        Dim ModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message sits inside a single-quoted JavaScript literal. Backslashes are doubled, and
        ' line breaks and apostrophes are removed. For example, "Can't save" plus CRLF becomes
        ' "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)

        Dim Script As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim sb As New System.Text.StringBuilder
        sb.Append("<script language='javascript'>")
        sb.Append(Script)
        sb.Append("</script>")
        ' addScriptTags is False here because sb already wraps the call in its own script element.
        ' The "showMessage" key means only one message is registered per response.
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "showMessage", sb.ToString, False)
    End Sub
#End Region
#Region "Bind Labour"
    ''' <summary>
    ''' Reloads the labour dropdown for the currently selected library. It uses "Name" as the
    ''' display text and "Tree_id" as the value, which is the id later passed to the tree as a
    ''' search id.
    ''' </summary>
    Sub BindLabour()
        Try
            Dim ds As New DataSet
            ' Passes the raw SelectedValue with an empty second argument. It relies on SearchBL to
            ' handle an empty library value.
            ds = oblSearchBl.GetLabourListUC(ddlLibrary.SelectedValue, "")
            ddlLabour.Items.Clear()
            ddlLabour.DataSource = ds.Tables(0)
            ddlLabour.DataTextField = "Name"
            ddlLabour.DataValueField = "Tree_id"
            ddlLabour.DataBind()
            ' The placeholder has value "0" and is inserted after DataBind so that binding does
            ' not clear it.
            ddlLabour.Items.Insert(0, New ListItem("--Select--", "0"))
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "ddl SelectedIndexChanged event"
    ''' <summary>
    ''' Choosing a labour hides the grid and rebuilds the tree from the root (no parent node, parent
    ''' number 0). The labour's Tree_id is passed as the search id for the tree control.
    ''' </summary>
    Protected Sub ddlLabour_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlLabour.SelectedIndexChanged
        Try
            divGrid1.Visible = False
            Dim objtable As New DataTable
            Dim objLbrLibraryDL As New DataAccessLayer.LabourLibraryDL
            PopulateTreeview(ddlLibrary.SelectedValue, Nothing, 0, ddlLabour.SelectedValue.ToString.Trim)
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Fill Library"
    ''' <summary>
    ''' Binds libraries for the session's GUID and selects the first one. The project list is
    ''' refilled even when there are no libraries, because it depends on whichever library ends up
    ''' selected.
    ''' </summary>
    Private Sub FillLibraryList()
        Try
            Dim oLabourControlBL As New LabourControlBL
            Dim dt As DataTable
            dt = oLabourControlBL.GetLibraryList(SessionManager.GUID)
            ' With zero rows the dropdown is left unbound, which is why callers test SelectedValue
            ' for an empty string.
            If dt.Rows.Count > 0 Then
                ddlLibrary.DataSource = dt
                ddlLibrary.DataTextField = dt.Columns("Lib_Name").ToString
                ddlLibrary.DataValueField = dt.Columns("Lib_No").ToString
                ddlLibrary.DataBind()
                ddlLibrary.SelectedIndex = 0
            End If
            FillProjectList()
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "FillProjectList"
    ''' <summary>
    ''' Rebuilds the project checklist for the selected library, the current role and user, and the
    ''' session GUID. Each item shows ProjNM and carries ProjNo as its value.
    ''' </summary>
    Private Sub FillProjectList()
        Try
            Dim objLabourControlBL As New LabourControlBL
            Dim dtProject As New DataTable
            Dim intLibraryNo As Integer
            If ddlLibrary.SelectedValue = ("") Then
                intLibraryNo = 0
            Else
                intLibraryNo = ddlLibrary.SelectedValue
            End If

            ' Session RoleId and UserId must be present. A missing value makes ToString fail, and
            ' the Catch below reports it.
            dtProject = objLabourControlBL.GetProjectistLibraryWise(Session("RoleId").ToString().Trim(), intLibraryNo, SessionManager.GUID, Session("UserId").ToString().Trim())
            If dtProject IsNot Nothing Then
                ProjectCheckList.Items.Clear()

                If dtProject.Rows.Count > 0 Then
                    ' The list is cleared before this loop, so a library with no projects leaves
                    ' it empty rather than showing stale items.
                    For Each dtrow As DataRow In dtProject.Rows
                        Dim list As ListItem = New ListItem(dtrow("ProjNM").ToString(), dtrow("ProjNo").ToString())
                        ProjectCheckList.Items.Add(list)

                    Next
                End If
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Bind Grid"
    ''' <summary>
    ''' Loads one page of lead-time rows for the selected labour node and the checked projects, then
    ''' shows either the server-returned rows or a per-project table built by InitialGridBind. It
    ''' also sets the pager's record count and page count, which PopulatePager relies on afterwards.
    ''' </summary>
    Private Sub BindGrid()
        Try
            gvLabourControl.DataSource = objds
            gvLabourControl.DataBind()
            imgbtnSave.Visible = False
            ' Converts the pager's current page into the page index sent to the query. For
            ' example, page 3 with a difference of 1 gives index 2.
            Dim startIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim lstProjectNo As New List(Of String)()
            Dim strProjectNo As String = ""
            Dim objlist = New List(Of Integer)()
            Dim lstcompletionPercentage As New List(Of String)()
            GridViewPager.Visible = False
            ' Collects the checked project numbers into a comma-separated string. For example,
            ' checked values 4 and 9 give "4,9".
            For i As Integer = 0 To ProjectCheckList.Items.Count - 1
                If ProjectCheckList.Items(i).Selected = True Then
                    objlist.Add(CInt(ProjectCheckList.Items(i).Value))
                End If
            Next
            strProjectNo = String.Join(",", objlist.ToArray())

            ' Without a checked project nothing is queried and the pager stays hidden.
            If strProjectNo = ("") Then
                ShowMessage("Please Select Project", "error")
                Exit Sub
            End If

            Dim intRecords As Integer
            objds = New DataSet
            ' Arguments are the labour node number from the hidden field, the project list, the
            ' page index, the page size and the session GUID.
            objds = LabourControlBL.GetLabourControl(hdNodeSelected.Value, strProjectNo, startIndex, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            intRecords = 0

            ' The second table's first cell is read as the total number of matching records, used
            ' for paging. A missing or empty second table leaves the count at 0.
            If ((objds.Tables(1) IsNot Nothing) AndAlso (objds.Tables(1).Rows.Count > 0)) Then
                intRecords = objds.Tables(1).Rows(0)(0)

            End If
            GridViewPager.PagerRecordCount = intRecords

            If objds IsNot Nothing And objds.Tables(0).Rows.Count > 0 Then

                btnPrint.Enabled = True
                ' When the stored node type is 40, the grid is always built by InitialGridBind,
                ' one row per checked project. Otherwise the returned page is bound directly.
                If hdLabourType.Value = 40 Then
                    InitialGridBind(strProjectNo, objds.Tables(0))
                Else
                    gvLabourControl.DataSource = objds
                    gvLabourControl.DataBind()
                    ' Renders the header row inside a thead element.
                    gvLabourControl.HeaderRow.TableSection = TableRowSection.TableHeader
                    gvLabourControl.Visible = True
                    imgbtnSave.Visible = True
                    ' Page count is the record total divided by the page size, rounded up. For
                    ' example, 23 records at 10 per page gives 2.3, so 3 pages.
                    Dim pagerCount As Double = Convert.ToDouble(Decimal.Divide(intRecords, GridViewPager.PagerDataContainerSize))
                    Dim iPageCount As Integer = CInt(System.Math.Ceiling(pagerCount))
                    GridViewPager.PagerMaxPageIndex = Math.Ceiling(pagerCount)
                    GridViewPager.Visible = True
                    divGrid1.Visible = True
                End If
            Else
                btnPrint.Enabled = False
                ' With no rows returned, InitialGridBind still produces one editable row per
                ' checked project with zero lead times, so values can be entered for the first
                ' time.
                If hdLabourType.Value = 40 Then
                    If strProjectNo <> ("") Then
                        InitialGridBind(strProjectNo, objds.Tables(0))
                    Else
                        gvLabourControl.DataSource = Nothing
                        gvLabourControl.DataBind()
                        imgbtnSave.Visible = False
                    End If
                Else
                    InitialGridBind(strProjectNo, objds.Tables(0))
                End If
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Initial GridBind"
    ''' <summary>
    ''' Builds one grid row per project number in ProjectNo, a non-empty comma-separated list of
    ''' integers. Existing lead times are taken from dtdata when a matching row is found, and zeros
    ''' are used otherwise. The result is then paged in memory rather than by the query.
    ''' </summary>
    Private Sub InitialGridBind(ProjectNo As String, dtdata As DataTable)
        Try
            Dim dt As New DataTable()
            dt.Columns.Add("Labour_No", GetType(System.Single))
            dt.Columns.Add("Proj_No", GetType(System.Single))
            dt.Columns.Add("projnm", GetType(String))
            dt.Columns.Add("Item_Name", GetType(String))
            dt.Columns.Add("WO_LeadTime", GetType(Double))
            dt.Columns.Add("Lead_Time", GetType(Double))
            Dim strProjName As String = ""
            ' The project name is looked up separately for each number, so each checked project
            ' costs one call to LabourControlBL.
            For Each s As String In ProjectNo.Split(New Char() {","c})
                strProjName = LabourControlBL.GetProjectNameFromProjectNo(Convert.ToInt32(s), SessionManager.GUID)
                ' Project numbers of zero or less are skipped and produce no row.
                If CDbl(s) > 0 Then
                    If dtdata.Rows.Count > 0 Then
                        Dim objnew As DataRow()
                        objnew = dtdata.[Select]("projno =" & Convert.ToInt32(s))
                        If objnew.Length > 0 Then
                            ' Existing values are used only when the first row for that projno has
                            ' a second column equal to the looked-up project name. Otherwise the
                            ' project gets a row with zero lead times.
                            If objnew(0)(1).ToString() = strProjName Then
                                dt.Rows.Add(hdNodeSelected.Value, Convert.ToInt32(s), objnew(0)("projnm").ToString(), hdLabourName.Value, objnew(0)("WO_LeadTime").ToString(), objnew(0)("Lead_Time").ToString())
                            Else
                                dt.Rows.Add(hdNodeSelected.Value, Convert.ToInt32(s), strProjName, hdLabourName.Value, 0, 0)
                            End If

                        Else
                            dt.Rows.Add(hdNodeSelected.Value, Convert.ToInt32(s), strProjName, hdLabourName.Value, 0, 0)
                        End If
                    Else
                        dt.Rows.Add(hdNodeSelected.Value, Convert.ToInt32(s), strProjName, hdLabourName.Value, 0, 0)
                    End If
                End If
            Next

            ' Paging is done here on the in-memory table, so the record count is the number of
            ' rows just built, not the query's total.
            Dim intStartIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim intCnt As Integer = 0
            intCnt = dt.Rows.Count
            GridViewPager.PagerRecordCount = intCnt
            Dim intRowIndex As Integer = GridViewPager.PagerDataContainerSize * intStartIndex
            ' Skips earlier pages and takes one page. For example, index 2 and size 10 skip 20
            ' rows and bind rows 21 to 30.
            gvLabourControl.DataSource = dt.Rows.Cast(Of DataRow)().Skip(intRowIndex).Take(GridViewPager.PagerDataContainerSize).CopyToDataTable()
            gvLabourControl.DataBind()
            gvLabourControl.HeaderRow.TableSection = TableRowSection.TableHeader
            gvLabourControl.Visible = True
            imgbtnSave.Visible = True

            ' Same rounding as in BindGrid. For example, 5 projects at 10 per page gives 0.5, so 1
            ' page.
            Dim pagerCount As Double = Convert.ToDouble(Decimal.Divide(intCnt, GridViewPager.PagerDataContainerSize))
            Dim iPageCount As Integer = CInt(System.Math.Ceiling(pagerCount))
            GridViewPager.PagerMaxPageIndex = Math.Ceiling(pagerCount)
            GridViewPager.Visible = True
            divGrid1.Visible = True
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Add Row In Gridview"
    ''' <summary>
    ''' Copies the text of each checked project into a one-column table and counts them. Both stay
    ''' local, and nothing is returned.
    ''' </summary>
    Private Sub AddRowInGridview()
        Try
            Dim intProjectCount As Integer = 0
            Dim dtProjectList As New DataTable
            dtProjectList.Columns.Add("ProjName")
            dtProjectList.AcceptChanges()

            If ProjectCheckList.Items.Count > 0 Then
                For Each item As WebControls.ListItem In ProjectCheckList.Items
                    If item.Selected = True Then
                        dtProjectList.Rows.Add(item.Text.Trim)
                        intProjectCount = intProjectCount + 1
                    End If
                Next
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

#End Region
#Region "Grid Row Data Bound Event"
    Protected Sub gvLabourControl_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvLabourControl.RowDataBound
    End Sub
#End Region
#Region "GridViewPager BindDataContainer"
    ''' <summary>
    ''' Raised by the pager when the page changes. Any in-progress row edit is cancelled before the
    ''' grid reloads.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvLabourControl.EditIndex = -1
            BindGrid()
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Button Save Click Save Labour Control"
    ''' <summary>
    ''' Saves every row currently shown in the grid, so only the visible page is written. If there
    ''' is no username in the session, nothing is saved and no message is shown.
    ''' </summary>
    Protected Sub imgbtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnSave.Click
        Try
            If Not IsNothing(Session("username")) Then
                ' A single entity is reused for all rows. Every field is reassigned on each pass
                ' before the call, so no value leaks from one row to the next.
                Dim objLabourcontrol As New HEntityFramework.LabourControl
                Dim objLabourControlBL As New LabourControlBL
                ' Node 0 means no labour node has been selected from the tree.
                If hdNodeSelected.Value = 0 Then
                    ShowMessage("Please Select Labour", "error")
                    Exit Sub
                End If
                ' Each row template must contain the two text boxes and the two labels found
                ' below. A missing control gives Nothing and fails at its first use, which is then
                ' reported by the Catch.
                For Each row As GridViewRow In gvLabourControl.Rows
                    Dim arr As New ArrayList()
                    Dim txtLead_Time As TextBox = TryCast(row.FindControl("txtLead_Time"), TextBox)
                    Dim txtWOLeadTime As TextBox = TryCast(row.FindControl("txtWOLeadTime"), TextBox)
                    Dim lblProjId As Label = TryCast(row.FindControl("lblProjId"), Label)
                    Dim lblLabourId As Label = TryCast(row.FindControl("lblLabourId"), Label)
                    objLabourcontrol.LabourNo = Convert.ToInt32(lblLabourId.Text)
                    objLabourcontrol.ProjNo = Convert.ToInt32(lblProjId.Text)
                    objLabourcontrol.Mode = 3
                    ' Val reads the leading number and ignores the rest. "12.5 days" gives 12.5,
                    ' and blank or non-numeric text gives 0, so an empty box saves a zero lead
                    ' time.
                    objLabourcontrol.Lead_Time = Val(txtLead_Time.Text)
                    objLabourcontrol.WO_LeadTime = Val(txtWOLeadTime.Text)
                    objLabourcontrol.Rate = 0
                    objLabourcontrol.User_Name = Session("username")
                    objLabourcontrol.Comp_Name = Session("CompName").ToString()
                    objLabourcontrol.Edit_Date = Now.Date
                    ' Writes the row with mode 3 and a rate of 0, stamped with the user, the
                    ' company and today's date without time.
                    objLabourControlBL.InsertUpdate_LabourControl(objLabourcontrol)
                Next
                ' Rebinds first, because BindGrid sets the record count and maximum page index
                ' that PopulatePager reads.
                BindGrid()
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
                btnPrint.Enabled = True
                ShowMessage("Record Saved Successfully!!!", "success")
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Print Data"
    ''' <summary>
    ''' Opens the labour control report for the checked projects and the selected node in a new
    ''' browser window. The report route depends on the IsExeceedReportLimit app setting.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            Dim msg As URLMessage
            Dim pagerparam As String

            Dim strProjectNo As String = ""
            Dim objlist = New List(Of Integer)()
            For i As Integer = 0 To ProjectCheckList.Items.Count - 1
                If ProjectCheckList.Items(i).Selected = True Then
                    objlist.Add(CInt(ProjectCheckList.Items(i).Value))
                End If
            Next
            strProjectNo = String.Join(",", objlist.ToArray())
            If strProjectNo = ("") Then
                ShowMessage("Please Select Project", "error")
                Exit Sub
            End If

            Dim materialNo As String = hdNodeSelected.Value
            msg = New URLMessage()
            Dim strURL As String
            ' If the setting is absent, Convert.ToBoolean of Nothing gives False, so the local
            ' report page is used.
            If System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing And Convert.ToBoolean(System.Configuration.ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then

                ' The whole query string, including the user, the company and the numeric GUID, is
                ' passed through URLMessage.Encrypt and appended to the ReportingUrl setting.
                strURL = msg.Encrypt("FileName=LabourControl&ProjectList=" & strProjectNo & "&materialNo=" & materialNo & "&UserName=" + Session("username") + "&CompName=" + Session("CompName") + "&GUID=" & Val(SessionManager.GUID) & "&SelectionFormulas=")
                Dim reportingUrl As String = System.Configuration.ConfigurationManager.AppSettings("ReportingUrl").ToString()
                Dim url As String = reportingUrl & strURL

                pagerparam = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode(url) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                Page.ClientScript.RegisterStartupScript(Me.[GetType](), "r", pagerparam)
            Else
                ' Only the node number is URI-escaped here, because the project list holds digits
                ' and commas. The full URL is JavaScript-encoded below so it cannot break out of
                ' the window.open string literal.
                Dim reportPageUrl As String = "ViewWOBudgetReport.aspx?FileName=LabourControlReport&ProjectList=" & strProjectNo & "&materialNo=" & Uri.EscapeDataString(materialNo)
                pagerparam = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode(reportPageUrl) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                Page.ClientScript.RegisterStartupScript(Me.[GetType](), "r", pagerparam)
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try

    End Sub
#End Region
#Region "Selected Index Changed Event of Library"
    ''' <summary>
    ''' Changing the library resets everything that depends on it. The tree, the project checklist
    ''' and the labour dropdown are all reloaded for the new library, and the grid is hidden.
    ''' </summary>
    Protected Sub ddlLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlLibrary.SelectedIndexChanged
        Try
            divGrid1.Visible = False
            ' The tree reload starts from the root with no search id.
            PopulateTreeview(ddlLibrary.SelectedValue)
            FillProjectList()
            BindLabour()
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region
#Region "Refresh the grid"
    ''' <summary>
    ''' Reloads the grid from the first page at the initial page size for the current node and
    ''' projects.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(sender As Object, e As EventArgs) Handles imgbtnRefresh.Click
        Try
            If hdNodeSelected.Value = 0 Then
                ShowMessage("Please Select Labour", "error")
                Exit Sub
            End If
            ' Restores the initial page size and moves to the first page, so a refresh never lands
            ' on a page that no longer exists.
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Loads the child nodes of intParentNodeNo (0 for the root) for the given library and hands
    ''' them to the tree user control. New nodes go under objParentNode, or at the top level when it
    ''' is Nothing. A search id of "-1" is the default when no labour is being searched for.
    ''' </summary>
    Private Sub PopulateTreeview(ByVal intLibraryNo As Integer, Optional ByVal objParentNode As TreeNode = Nothing, Optional ByVal intParentNodeNo As Integer = 0, Optional ByVal strSearchNodeTreeID As String = "-1")
        Try
            'List that we will pass to Treeview user control
            Dim objTreeData As List(Of HEntityFramework.Labour) = Nothing

            'Get the List of nodes from Database based on ParentNode Number
            objTreeData = objLabourLibraryBL.GetLabourNodeList(intLibraryNo, intParentNodeNo, SessionManager.GUID)

            'The first parameter tells which type of TreeView this is
            tvLabourLibrary.PopulateSyroTecTreeview(UCSyroTecTreeview.TreeviewType.Tree, objTreeData, "~\Images\labour-Group.png", "~\Images\Labour.png", objParentNode, strSearchNodeTreeID.ToString.Trim)
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#Region "Treeview Event"
    ''' <summary>
    ''' Loads children only when a node is expanded, keeping the chosen labour's id as the search
    ''' id. The expanded node's value path is stored in hdNodePath.
    ''' </summary>
    Protected Sub tvLabourLibrary_UCSyroTecTreeview_TreeNode_Expand(ByVal objParentNode As System.Web.UI.WebControls.TreeNode, ByVal intParentNodeNo As Integer) Handles tvLabourLibrary.UCSyroTecTreeview_TreeNode_Expand
        Try

            Dim intPageSize As Integer = 0
            hdNodePath.Value = objParentNode.ValuePath
            PopulateTreeview(ddlLibrary.SelectedItem.Value, objParentNode, intParentNodeNo, ddlLabour.SelectedValue.ToString.Trim)
        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A node's value has the form "type;number". For example, "7;123" stores type 7 in
    ''' hdLabourType and node 123 in hdNodeSelected. The node's text is stored in hdLabourName for
    ''' rows built by InitialGridBind.
    ''' </summary>
    Protected Sub tvLabourLibrary_UCSyroTecTreeview_TreeNode_NodeSelected(ByVal objSelectedNode As System.Web.UI.WebControls.TreeNode) Handles tvLabourLibrary.UCSyroTecTreeview_TreeNode_NodeSelected
        Try
            If objSelectedNode IsNot Nothing Then
                Dim arr As String()
                ' A value without a semicolon makes arr(1) fail, and the Catch below reports it.
                arr = objSelectedNode.Value.Split(";"c)
                hdNodeSelected.Value = arr(1)

                hdLabourType.Value = arr(0)
                hdNodePath.Value = objSelectedNode.ValuePath
                hdLabourName.Value = objSelectedNode.Text

            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New System.Text.StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
#End Region

End Class
