' Report-selection page where the user picks a project, then a work order, and opens one of three
' report views (work-order wise, labour summary or RA-bill wise) in a new browser window. Choosing
' a project enables the work-order search and scopes it to that project, and choosing a work order
' enables and fills the revision and RA-bill drop-downs through BindWORevisionNumber. Both search
' controls share the single modal popup SearchModalPop1: ShowModalPopup configures it from
' whichever control asked, and its ItemSelected handler writes the pick back to the matching
' control. btnPrint_Click validates the choices, builds a report selection formula and registers a
' startup script that opens ViewContractorReport.aspx with it. Each handler catches its own
' exceptions and sends them to ExceptionHandler.
Imports System.Text
Imports System.Web.UI.WebControls
Imports DataAccessLayer.RABillDL

Partial Class LabourSummeryReport
    Inherits PageBase

    ''' <summary>
    ''' Runs only on the first request: it sets the search types and disables both drop-downs, which
    ''' stay disabled until a work order is picked. SetControlState(1) is applied to the project
    ''' control here, and to the work-order control only after a project is chosen.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                SearchPopupProject.SearchType = SearchTypeConstant.Project
                SearchPopupProject.SetControlState(1)
                SearchPopWorkOrder.SearchType = SearchTypeConstant.WorkOrder
                ddlRABillNo.Enabled = False
                ddlWORevNo.Enabled = False

            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Builds a context string starting with the session user, appends the caller's extra text when
    ''' it is non-empty, and shows whatever Services.ErrorHandlingService returns in lblMessage. If
    ''' that step itself throws, the second exception is written straight into the response as a red
    ''' heading followed by its full text.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strInfo As New StringBuilder()
            strInfo.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If
            lblMessage.Visible = True
            lblMessage.InnerText = Services.ErrorHandlingService(ex, "ContractorListReport.aspx" & strInfo.ToString)
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless both the project and work-order ids are above zero. VB's And evaluates
    ''' both comparisons either way. Both lists are cleared first, so choosing another work order
    ''' replaces the old entries, and a query returning Nothing or no rows leaves that list empty,
    ''' without even the placeholder.
    ''' </summary>
    Private Sub BindWORevisionNumber()
        Try

            Dim objRABillDL As New DataAccessLayer.RABillDL
            If SearchPopupProject.SelectedValue > 0 And SearchPopWorkOrder.SelectedValue > 0 Then
                Dim objDs As DataTable
                Dim objDs1 As DataTable
                ddlWORevNo.Items.Clear()
                ddlRABillNo.Items.Clear()
                objDs = objRABillDL.GetWORevisionNo(SearchPopupProject.SelectedValue, SearchPopWorkOrder.SelectedValue)
                If objDs IsNot Nothing Then
                    If objDs.Rows.Count > 0 Then
                        ddlWORevNo.DataSource = objDs
                        ' Revisions use the Revision column for both text and value. RA bills show
                        ' RABill_SrNo but carry RA_BillNo as the value, which is what
                        ' btnPrint_Click filters on.
                        ddlWORevNo.DataTextField = objDs.Columns("Revision").ToString().Trim()
                        ddlWORevNo.DataValueField = objDs.Columns("Revision").ToString().Trim()
                        ddlWORevNo.DataBind()
                        Dim item As New ListItem
                        ' The value-0 placeholder at index 0 is what btnPrint_Click reads as "no
                        ' revision filter" (SelectedIndex 0) or "no RA bill" (Val = 0), and what
                        ' btnReset_Click selects.
                        item.Value = 0
                        item.Text = "--Select--"
                        ddlWORevNo.Items.Insert(0, item)
                    End If
                End If
                objDs1 = objRABillDL.GetRABills(SearchPopWorkOrder.SelectedValue)
                If objDs1 IsNot Nothing Then
                    If objDs1.Rows.Count > 0 Then
                        ddlRABillNo.DataSource = objDs1
                        ddlRABillNo.DataTextField = objDs1.Columns("RABill_SrNo").ToString().Trim()
                        ddlRABillNo.DataValueField = objDs1.Columns("RA_BillNo").ToString().Trim()
                        ddlRABillNo.DataBind()
                        Dim item As New ListItem
                        item.Value = 0
                        item.Text = "--Select--"
                        ddlRABillNo.Items.Insert(0, item)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#Region "Modal popups"

    ''' <summary>
    ''' Copies the search type and context key from the requesting control into the shared popup and
    ''' loads its grid with the given text. The SearchType set here later decides which control
    ''' receives the selected item.
    ''' </summary>
    Private Sub ShowModalPopup(ByVal SearchPopupControl As UserControls_SearchPopup, ByVal Strname As String)
        Try
            With SearchModalPop1
                .SearchType = SearchPopupControl.SearchType
                .InputKey = SearchPopupControl.AutoExtenderContextKey
                .InitialGridBind(Strname)
            End With
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Only the Project and WorkOrder search types act. Every other listed case is an empty branch,
    ''' so a selection of those types changes nothing on this page.
    ''' </summary>
    Protected Sub SearchModalPop1_ItemSelected() Handles SearchModalPop1.ItemSelected
        Try
            Select Case SearchModalPop1.SearchType
                Case SearchTypeConstant.Project
                    SearchModalPop1.SetSearchControls(SearchPopupProject)
                Case SearchTypeConstant.InvoiceSearch
                Case SearchTypeConstant.ContractorSearch
                Case SearchTypeConstant.POSearch
                Case SearchTypeConstant.RABillSearch
                Case SearchTypeConstant.WOMachineSearch
                Case SearchTypeConstant.MachineSearch
                Case SearchTypeConstant.CustomerSearch
                Case SearchTypeConstant.EmployeeSearch
                Case SearchTypeConstant.SPEmployeeSearch
                Case SearchTypeConstant.MaterialCode
                Case SearchTypeConstant.IndividualMaterialIssue
                Case SearchTypeConstant.BulkMaterialIssue
                Case SearchTypeConstant.InventoryAllWOs
                Case SearchTypeConstant.SiteNameSearch
                Case SearchTypeConstant.ActivitySearch
                Case SearchTypeConstant.MachineByRABill
                Case SearchTypeConstant.LabourSearch
                Case SearchTypeConstant.WorkOrder
                    SearchModalPop1.SetSearchControls(SearchPopWorkOrder)
                Case SearchTypeConstant.TaskAssignedTo
                Case SearchTypeConstant.SearchFinPeriod
                Case SearchTypeConstant.TransporterSearch
                Case SearchTypeConstant.PODetailsReset
                Case SearchTypeConstant.DOSearch
                Case SearchTypeConstant.EmployeeSalaryReport
            End Select
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

#End Region


#Region "Autoextender events"

    ''' <summary>
    ''' Clears any earlier message and enables the work-order search. Its context key becomes
    ''' "projectId|0|0", so project 12 gives "12|0|0". Val turns a non-numeric value into 0.
    ''' ShowModalPopup later copies this key into the popup, which scopes work-order lookups to the
    ''' project.
    ''' </summary>
    Protected Sub SearchPopupProject_SearchText_SearchSelected() Handles SearchPopupProject.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty
            SearchPopWorkOrder.SetControlState(1)
            SearchPopWorkOrder.AutoExtenderContextKey = Val(SearchPopupProject.SelectedValue) & "|" & 0 & "|" & 0

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopupProject_ShowModelPopup(ByVal StrName As String) Handles SearchPopupProject.ShowModelPopup
        Try
            ShowModalPopup(SearchPopupProject, StrName)
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Enables the drop-downs before filling them. Each new work-order pick rebinds both lists from
    ''' the database.
    ''' </summary>
    Protected Sub SearchPopWorkOrder_SearchText_SearchSelected() Handles SearchPopWorkOrder.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty
            ddlRABillNo.Enabled = True
            ddlWORevNo.Enabled = True
            BindWORevisionNumber()

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopWorkOrder_ShowModelPopup(ByVal StrName As String) Handles SearchPopWorkOrder.ShowModelPopup
        Try
            ShowModalPopup(SearchPopWorkOrder, StrName)

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Value 1 is the labour summary, whose formula has no revision term, so the WORev section is
    ''' hidden. Any other value shows it.
    ''' </summary>
    Protected Sub rdbtnlst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnlst.SelectedIndexChanged
        Try
            If (rdbtnlst.SelectedValue = 1) Then    'LabourSummery
                WORev.Visible = False
            Else
                WORev.Visible = True
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Requires project and work-order ids above zero. Otherwise it shows the reason in
    ''' lblErrorMessage and stops before building any script. The radio value then picks one of the
    ''' three reports. A value outside 0 to 2 opens nothing.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim SelectionFormula As String = ""
            Dim objRptDL As New DataAccessLayer.ReportsDL

            If SearchPopupProject.SelectedValue <= 0 Then
                lblErrorMessage.InnerText = "Select Project"
                lblErrorMessage.Visible = True
                Exit Sub
            End If

            If SearchPopWorkOrder.SelectedValue <= 0 Then
                lblErrorMessage.InnerText = "Select Work Order"
                lblErrorMessage.Visible = True
                Exit Sub
            End If

            If rdbtnlst.SelectedValue = 0 Then  'WOWise
                ' For project 12 and work order 345 this gives "{Wo_header.WO_NO}=345 and
                ' {Wo_header.project_ID}=12". If revision 2 is chosen, " and {WO_Detail.Revision}
                ' = 2" is appended. SelectedIndex 0 is the placeholder, so only a real revision
                ' adds the term.
                SelectionFormula = "{Wo_header.WO_NO}=" & Val(SearchPopWorkOrder.SelectedValue) & " and {Wo_header.project_ID}=" & Val(SearchPopupProject.SelectedValue) & ""
                If ddlWORevNo.SelectedIndex > 0 Then
                    SelectionFormula = SelectionFormula & " and {WO_Detail.Revision} = " & Val(ddlWORevNo.SelectedValue)
                End If
                ' The formula is URL-encoded into the query string. The startup script runs when
                ' the response reaches the browser and opens the viewer in a new 1000 by 650
                ' window. All branches register under the key "r", but only one branch runs per
                ' click.
                Dim myScript1 As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?" & "FileName=WOWise&SelectionFormulas=" & Server.UrlEncode(SelectionFormula.ToString()) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", myScript1)
            ElseIf rdbtnlst.SelectedValue = 1 Then  'Labour summery
                ' Here the project id is matched against Task.ProjNO rather than
                ' Wo_header.project_ID.
                SelectionFormula = "{Wo_header.WO_NO}=" & Val(SearchPopWorkOrder.SelectedValue) & " and {Task.ProjNO}=" & Val(SearchPopupProject.SelectedValue) & ""
                ' The project's display text is URL-encoded and then JavaScript-string encoded, so
                ' it can sit inside the single-quoted window.open argument.
                Dim myScript1 As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?" & "FileName=LabourSummery&ProjName=" & System.Web.HttpUtility.JavaScriptStringEncode(Server.UrlEncode(SearchPopupProject.SelectedText)) & "&SelectionFormulas=" & Server.UrlEncode(SelectionFormula.ToString()) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", myScript1)
            ElseIf rdbtnlst.SelectedValue = 2 Then
                ' An empty list or the placeholder both give Val 0, so an RA bill must actually be
                ' chosen.
                If Val(ddlRABillNo.SelectedValue) = 0 Then
                    lblErrorMessage.InnerText = "Select RA Bill"
                    lblErrorMessage.Visible = True
                    Exit Sub
                End If
                ' Reads the first row of each result. An empty table throws here and lands in the
                ' Catch, so no report opens. Both values are added to the URL in their default
                ' string form, without encoding.
                Dim OrgValue As Double = objRptDL.GetWOOriginalValue(Val(SearchPopWorkOrder.SelectedValue)).Rows(0)("OriginalValue")
                Dim RevisionValue As Double = objRptDL.GetWORevisionValue(Val(SearchPopWorkOrder.SelectedValue)).Rows(0)("RevisionValue")
                ' Only the RA bill number filters this report. The work-order id is used just to
                ' fetch the original and revision values.
                SelectionFormula = " {RA_Bills.RA_billNo}=" & Val(ddlRABillNo.SelectedValue) & ""

                Dim myScript1 As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?" & "FileName=RABillWise&WO_RevisionValue=" & RevisionValue & "&WOoriginalvalue=" & OrgValue & "&SelectionFormulas=" & Server.UrlEncode(SelectionFormula.ToString()) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", myScript1)
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Empties the "txtsearch" text box inside each search control and selects the value-0
    ''' placeholder in both drop-downs.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try

            Dim txt As TextBox = SearchPopupProject.FindControl("txtsearch")
            txt.Text = String.Empty
            Dim txt_1 As TextBox = SearchPopWorkOrder.FindControl("txtsearch")
            txt_1.Text = String.Empty
            ddlRABillNo.SelectedValue = 0
            ddlWORevNo.SelectedValue = 0

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
End Class
