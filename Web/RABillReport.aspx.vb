' Lets a user pick a project, contractor and work order through three search controls, then choose
' an RA bill and open its printed report in a new browser window. Page_Load sets each search
' control's type and disables both dropdowns; choosing a project enables the other searches,
' choosing a contractor narrows the work order search, and choosing a work order fills the
' dropdowns through BindDropdowns. All three search controls share the single modal
' SearchModalPop1, which sends its pick back to the right control by search type. Every handler
' sends failures to ExceptionHandler, which shows the message in lblErrorMessage.
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports System.Web
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState

Partial Class RABillReport
    Inherits PageBase
    Implements IRequiresSessionState


#Region "ExceptionHandler"

    ''' <summary>
    ''' Builds a context string from the session user name and any extra info, then shows the text
    ''' returned by the error service. strAdditionalInfo must not be Nothing, because reading its
    ''' Length would throw and fall into the Catch below.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim exceptionInfo As New StringBuilder()
            exceptionInfo.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                exceptionInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If
            lblErrorMessage.Visible = True


            ' The page name and context are joined with no separator, so the service receives text
            ' such as "RABillReport.aspxUser=...".
            lblErrorMessage.InnerText = Services.ErrorHandlingService(ex, "RABillReport.aspx" & exceptionInfo.ToString)


        Catch exe As Exception
            ' Used only when reporting the error fails; it writes raw HTML with the full exception
            ' text straight into the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exe.ToString())
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Fills the "executed by" list with every contractor for the session GUID and the bill list
    ''' with the bills of the chosen work order. Each list gets a "--Select--" item with value 0 at
    ''' index 0, which btnReset selects and btnPrint rejects.
    ''' </summary>
    Private Sub BindDropdowns()

        Try
            Dim objDBRABill As New RABillDL
            Dim objReports As New ReportsDL
            ' Both the project and the work order must be above zero; otherwise neither list is
            ' touched, which is the case on the first load.
            If SearchPopupProject.SelectedValue > 0 And SearchPopWorkOrder.SelectedValue > 0 Then
                Dim dt As DataTable = objReports.GetAllContractors(SessionManager.GUID)
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    ddlExecutedBy.DataSource = dt
                    ddlExecutedBy.DataTextField = "Contnm"
                    ddlExecutedBy.DataValueField = "Contno"
                    ddlExecutedBy.DataBind()

                    Dim defaultitem As New ListItem()
                    defaultitem.Value = 0
                    defaultitem.Text = "--Select--"
                    ddlExecutedBy.Items.Insert(0, defaultitem)
                End If

                ' Shows RABill_SrNo to the user but posts RA_BillNo, and RA_BillNo is the value
                ' btnPrint puts into the report URL.
                Dim dtRabill As DataTable = objDBRABill.GetRABills(SearchPopWorkOrder.SelectedValue)
                ' Cleared first so that a work order with no bills leaves the list empty with no
                ' placeholder; its SelectedValue is then "", Val gives 0 and printing stops at
                ' "Select RA Bill".
                ddlRABillNo.Items.Clear()
                If dtRabill IsNot Nothing AndAlso dtRabill.Rows.Count > 0 Then
                    ddlRABillNo.DataSource = dtRabill
                    ddlRABillNo.DataTextField = "RABill_SrNo"
                    ddlRABillNo.DataValueField = "RA_BillNo"
                    ddlRABillNo.DataBind()

                    Dim defaultitem As New ListItem()
                    defaultitem.Value = 0
                    defaultitem.Text = "--Select--"
                    ddlRABillNo.Items.Insert(0, defaultitem)
                End If
            End If

        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()
            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

#Region "Modal Pop Related"

    ''' <summary>
    ''' Copies the calling control's search type and context key into the shared modal before
    ''' loading its grid with the typed text. The stored type is what SearchModalPop1_ItemSelected
    ''' later uses to pick the target control.
    ''' </summary>
    Private Sub ShowModalPopup(ByVal SearchPopupControl As UserControls_SearchPopup, ByVal Strname As String)
        Try

            SearchModalPop1.SearchType = SearchPopupControl.SearchType
            SearchModalPop1.InputKey = SearchPopupControl.AutoExtenderContextKey
            SearchModalPop1.InitialGridBind(Strname)
        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    Protected Sub SearchModalPop1_ItemSelected() Handles SearchModalPop1.ItemSelected
        Try

            ' Routes the picked item back to the control whose type was stored in ShowModalPopup;
            ' any other type is ignored.
            Select Case SearchModalPop1.SearchType
                Case Enumerations.SearchType.Project
                    SearchModalPop1.SetSearchControls(SearchPopupProject)
                Case Enumerations.SearchType.ContractorName
                    SearchModalPop1.SetSearchControls(SearchPopContractor)
                Case Enumerations.SearchType.WORKORDER
                    SearchModalPop1.SetSearchControls(SearchPopWorkOrder)

            End Select

        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Enables the contractor and work order searches and both dropdowns. The lists are not rebound
    ''' and earlier choices are not cleared here.
    ''' </summary>
    Protected Sub SearchPopupProject_SearchText_SearchSelected() Handles SearchPopupProject.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty

            SearchPopContractor.SetControlState(Enumerations.SearchControlState.Enabled)
            SearchPopWorkOrder.SetControlState(Enumerations.SearchControlState.Enabled)
            ddlExecutedBy.Enabled = True
            ddlRABillNo.Enabled = True

        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    Protected Sub SearchPopupProject_ShowModelPopup(ByVal StrName As String) Handles SearchPopupProject.ShowModelPopup
        Try

            ShowModalPopup(SearchPopupProject, StrName)
        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()
            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Rebinding happens only on a work order pick, and BindDropdowns still needs a project above
    ''' zero before it fills either list.
    ''' </summary>
    Protected Sub SearchPopWorkOrder_SearchText_SearchSelected() Handles SearchPopWorkOrder.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty


            ddlRABillNo.Enabled = True

            BindDropdowns()


        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    Protected Sub SearchPopWorkOrder_ShowModelPopup(ByVal StrName As String) Handles SearchPopWorkOrder.ShowModelPopup
        Try

            ShowModalPopup(SearchPopWorkOrder, StrName)
        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()
            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    Protected Sub SearchPopContractor_SearchText_SearchSelected() Handles SearchPopContractor.SearchText_SearchSelected
        Try

            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty

            SearchPopWorkOrder.SetControlState(Enumerations.SearchControlState.Enabled)
            ' The context key has the form "project|0|contractor"; for example, project 12 and
            ' contractor 7 give "12|0|7". Val turns an empty or non-numeric value into 0, and the
            ' middle part is always 0.
            SearchPopWorkOrder.AutoExtenderContextKey = Val(SearchPopupProject.SelectedValue) & "|" & 0 & "|" & Val(SearchPopContractor.SelectedValue)
            SearchPopWorkOrder.BindDropDownList()

        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    Protected Sub SearchPopContractor_ShowModelPopup(ByVal StrName As String) Handles SearchPopContractor.ShowModelPopup
        Try

            ShowModalPopup(SearchPopContractor, StrName)
        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()
            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The base Page_Load runs first and outside the Try, so its exceptions are not handled by this
    ''' page. The setup below runs only on the first request.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not Page.IsPostBack Then

                ' --> Bind all drop down controls
                BindDropdowns()

                ' These search types are copied into the modal by ShowModalPopup and decide which
                ' branch of SearchModalPop1_ItemSelected handles the result.
                SearchPopupProject.SearchType = Enumerations.SearchType.Project
                SearchPopupProject.SetControlState(Enumerations.SearchControlState.Enabled)

                SearchPopContractor.SearchType = Enumerations.SearchType.ContractorName

                SearchPopWorkOrder.SearchType = Enumerations.SearchType.WORKORDER

                ' Both lists stay disabled until a project is picked.
                ddlRABillNo.Enabled = False
                ddlExecutedBy.Enabled = False

            End If
        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the "txtsearch" text box inside each search control and puts both dropdowns back on
    ''' their value-0 placeholder. If a search control has no such child, the cast yields Nothing
    ''' and the assignment throws into the Catch.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try


            Dim strProject = CType(SearchPopupProject.FindControl("txtsearch"), TextBox)
            strProject.Text = String.Empty

            Dim strWorkOrder = CType(SearchPopWorkOrder.FindControl("txtsearch"), TextBox)
            strWorkOrder.Text = String.Empty

            Dim strCOntractor = CType(SearchPopContractor.FindControl("txtsearch"), TextBox)
            strCOntractor.Text = String.Empty

            ddlRABillNo.SelectedValue = 0
            ddlExecutedBy.SelectedValue = 0


        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the selections in order and stops at the first one that is missing, showing its
    ''' message. Once all three pass, it registers a script that opens the report page.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            Dim SelectionFormula As String = ""
            Dim objreport As New ReportsDL
            Dim rptdt As New DataTable

            ' The project, the work order and the bill are checked before printing. The contractor
            ' is not.
            If SearchPopupProject.SelectedValue <= 0 Then
                lblErrorMessage.InnerText = "Select Project"
                lblErrorMessage.Visible = True
                Return
            ElseIf SearchPopWorkOrder.SelectedValue <= 0 Then
                lblErrorMessage.InnerText = "Select Work Order"
                lblErrorMessage.Visible = True
                Return
            ElseIf Val(ddlRABillNo.SelectedValue) <= 0 Then
                lblErrorMessage.InnerText = "Select RA Bill"
                lblErrorMessage.Visible = True
                Return
            Else

                ' Builds a report selection formula from the chosen bill. For example, bill value
                ' "15" gives "{Work_Completion.raBill_id} = 15".
                SelectionFormula = "{Work_Completion.raBill_id} = " & Val(ddlRABillNo.SelectedValue)

                ' Opens ViewContractorReport.aspx in a new window, passing FileName=RABillPrint,
                ' the bill value as posted and the URL-encoded selection formula. The script runs
                ' in the browser when the page renders after this postback.
                Dim strScript As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=RABillPrint&RABill=" + ddlRABillNo.SelectedValue + "&SelectionFormulas=" + Server.UrlEncode(SelectionFormula.ToString()) + "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                ' Registered under the key "r" for this page type, so only one such script is
                ' added per request.
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strScript)

            End If


        Catch ex As Exception
            Dim exceptionInfo As New StringBuilder()

            exceptionInfo.Append("User=" & Session("username"))
            exceptionInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionInfo.ToString)
        End Try
    End Sub


End Class
