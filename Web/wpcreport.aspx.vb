' Drives a report page where the user picks a project, then a work order within it, then one of
' that work order's RA bills, and prints. Choosing a project enables the work order search and
' scopes its lookups to that project through the context key. Choosing a work order enables and
' fills the RA bill drop-down. Both search controls can open one shared modal search, and the row
' picked there is routed back to the control whose search type matches. On print, the three
' choices are checked in order, the data layer is called for the current user and company, and a
' new window opens on the report viewer with a selection formula that filters on the same values.
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text

Imports Microsoft.VisualBasic


Partial Public Class WPCReport
    Inherits PageBase

    ''' <summary>
    ''' Setup runs on the first load only: the error label is cleared, each search control gets its
    ''' search type, and the RA bill list starts disabled. The project search gets the same
    ''' SetControlState(1) call that a project selection later makes on the work order search.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                lblErrorMessage.Visible = False
                lblErrorMessage.InnerText = String.Empty
                SearchPopupProject.SearchType = UserControls_SearchPopup.enmSearchType.Project
                SearchPopupProject.SetControlState(1)
                SearchPopWorkOrder.SearchType = UserControls_SearchPopup.enmSearchType.WorkOrder


                ddlRABillNo.Enabled = False
            End If
        Catch ex As Exception
            ' The session user and company are passed as additional info, and ExceptionHandler
            ' adds its own user prefix in front of them.
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' The message is the session user plus any additional info, prefixed with the page name. It
    ''' goes to Services.ErrorHandlingService together with the exception, and the returned text is
    ''' shown in lblErrorMessage. If that path throws, a plain red heading and the second
    ''' exception's text are written straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strWholeErrorMsg As New System.Text.StringBuilder
            strWholeErrorMsg.Append("User=" & Session("username"))

            ' Additional info is appended only when it is non-empty. A Nothing argument throws
            ' here and ends in the catch below.
            If (strAdditionalInfo.Length > 0) Then
                strWholeErrorMsg.Append("; Additional Info=" & strAdditionalInfo)
            End If
            lblErrorMessage.Visible = True
            lblErrorMessage.InnerText = Services.ErrorHandlingService(ex, "WPCReport.aspx" & strWholeErrorMsg.ToString)
        Catch ex2 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex2.ToString & "")
        End Try
    End Sub

    ''' <summary>
    ''' Refills ddlRABillNo from the RA bills of the selected work order. The list is cleared first,
    ''' so it stays empty, with no placeholder, when the project or work order value is not positive
    ''' or when no rows come back.
    ''' </summary>
    Private Sub BindRABill()
        Try
            Dim objRA As New DataAccessLayer.RABillDL
            ddlRABillNo.Items.Clear()
            If (SearchPopupProject.SelectedValue > 0 And SearchPopWorkOrder.SelectedValue > 0) Then
                Dim dtRABill As DataTable = objRA.GetRABills(SearchPopWorkOrder.SelectedValue)

                If (Not dtRABill Is Nothing) Then
                    If (dtRABill.Rows.Count > 0) Then
                        ddlRABillNo.DataSource = dtRABill
                        ' Columns(name).ToString returns the column name, so each item's text is
                        ' RABill_SrNo and its value is RA_BillNo.
                        ddlRABillNo.DataTextField = dtRABill.Columns("RABill_SrNo").ToString.Trim
                        ddlRABillNo.DataValueField = dtRABill.Columns("RA_BillNo").ToString.Trim
                        ddlRABillNo.DataBind()
                        ' A placeholder with value 0 is inserted at the top after binding.
                        ' btnPrint treats value 0 as "no bill chosen", and btnReset selects it.
                        Dim li As New ListItem
                        li.Value = 0
                        li.Text = "--Select--"
                        ddlRABillNo.Items.Insert(0, li)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Copies the calling control's search type and context key into the shared modal, so the modal
    ''' searches the same kind of item within the same scope. It then binds the modal's grid using
    ''' the passed name.
    ''' </summary>
    Private Sub ShowModalPopup(ByVal SearchPopupControl As UserControls_SearchPopup, ByVal Strname As String)
        SearchModalPop1.SearchType = SearchPopupControl.SearchType
        SearchModalPop1.InputKey = SearchPopupControl.AutoExtenderContextKey
        SearchModalPop1.InitialGridBind(Strname)
    End Sub

    ''' <summary>
    ''' The modal's current search type decides which control on the page receives the selection.
    ''' Only Project and WorkOrder are routed; every other listed type does nothing.
    ''' </summary>
    Protected Sub SearchModalPop1_ItemSelected() Handles SearchModalPop1.ItemSelected
        Try
            Select Case SearchModalPop1.SearchType
                Case UserControls_SearchPopup.enmSearchType.Project
                    SearchModalPop1.SetSearchControls(SearchPopupProject)
                Case UserControls_SearchPopup.enmSearchType.Contractor
                Case UserControls_SearchPopup.enmSearchType.cityDistrict
                Case UserControls_SearchPopup.enmSearchType.GP
                Case UserControls_SearchPopup.enmSearchType.Block
                Case UserControls_SearchPopup.enmSearchType.Street
                Case UserControls_SearchPopup.enmSearchType.line33KVID
                Case UserControls_SearchPopup.enmSearchType.Link33KVID
                Case UserControls_SearchPopup.enmSearchType.Link11KVID
                Case UserControls_SearchPopup.enmSearchType.feeder11KVID
                Case UserControls_SearchPopup.enmSearchType.DTR_11KVID
                Case UserControls_SearchPopup.enmSearchType.PillerID
                Case UserControls_SearchPopup.enmSearchType.HighMastID
                Case UserControls_SearchPopup.enmSearchType.PoleID
                Case UserControls_SearchPopup.enmSearchType.SSID
                Case UserControls_SearchPopup.enmSearchType.ULBName
                Case UserControls_SearchPopup.enmSearchType.ULBID
                Case UserControls_SearchPopup.enmSearchType.Gram_ID
                Case UserControls_SearchPopup.enmSearchType.Hamlet_ID
                Case UserControls_SearchPopup.enmSearchType.ProjectCode
                Case UserControls_SearchPopup.enmSearchType.System_ID
                Case UserControls_SearchPopup.enmSearchType.Road_ID
                Case UserControls_SearchPopup.enmSearchType.SubsystemID
                Case UserControls_SearchPopup.enmSearchType.WorkOrder
                    SearchModalPop1.SetSearchControls(SearchPopWorkOrder)
                Case UserControls_SearchPopup.enmSearchType.ComplaintID
                Case UserControls_SearchPopup.enmSearchType.Job_No
                Case UserControls_SearchPopup.enmSearchType.Tender_ID
                Case UserControls_SearchPopup.enmSearchType.ComponentID
                Case UserControls_SearchPopup.enmSearchType.Site_ID
                Case UserControls_SearchPopup.enmSearchType.Location
            End Select
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopupProject_SearchText_SearchSelected() Handles SearchPopupProject.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty

            SearchPopWorkOrder.SetControlState(1)
            ' The key has the form "project|0|0", so project 12 gives "12|0|0". Val turns a
            ' non-numeric selected value into 0.
            SearchPopWorkOrder.AutoExtenderContextKey = Val(SearchPopupProject.SelectedValue) & "|" & 0 & "|" & 0
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopupProject_ShowModelPopup(ByVal StrName As String) Handles SearchPopupProject.ShowModelPopup
        Try
            ShowModalPopup(SearchPopupProject, StrName)
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopWorkOrder_SearchText_SearchSelected() Handles SearchPopWorkOrder.SearchText_SearchSelected
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty
            ' The list is enabled before it is bound. If BindRABill finds no positive project
            ' value, the list ends up enabled but empty.
            ddlRABillNo.Enabled = True

            BindRABill()
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    Protected Sub SearchPopWorkOrder_ShowModelPopup(ByVal StrName As String) Handles SearchPopWorkOrder.ShowModelPopup
        Try
            ShowModalPopup(SearchPopWorkOrder, StrName)
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Clears the error label and the text box with ID "txtsearch" inside each search control, then
    ''' selects the RA bill placeholder. If the list has items but none with value 0, setting
    ''' SelectedValue throws and the catch reports it.
    ''' </summary>
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        Try
            lblErrorMessage.Visible = False
            lblErrorMessage.InnerText = String.Empty
            Dim txt As TextBox = CType(SearchPopupProject.FindControl("txtsearch"), TextBox)
            txt.Text = String.Empty
            Dim txtworkorder As TextBox = CType(SearchPopWorkOrder.FindControl("txtsearch"), TextBox)
            txtworkorder.Text = String.Empty
            ddlRABillNo.SelectedValue = 0
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub

    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            lblErrorMessage.Visible = False
            lblErrorMessage.InnerText = String.Empty
            Dim strparam As String = ""
            Dim objReports As New DataAccessLayer.ReportsDL

            ' The checks run in the order project, work order, RA bill. The first missing choice
            ' sets the error text and returns before any data call.
            If (SearchPopupProject.SelectedValue <= 0) Then
                lblErrorMessage.InnerText = "Select Project"
                lblErrorMessage.Visible = True
                Return
            ElseIf (SearchPopWorkOrder.SelectedValue <= 0) Then
                lblErrorMessage.InnerText = "Select Work Order"
                lblErrorMessage.Visible = True
                Return
            ElseIf (Val(ddlRABillNo.SelectedValue) = 0) Then
                lblErrorMessage.InnerText = "Select RA Bill"
                lblErrorMessage.Visible = True
                Return
            End If

            ' The three ids, the session user and the company are passed to ReportsDL.WPCReport.
            ' The formula built below filters on these same user, company and RA bill values.
            objReports.WPCReport(CInt(Val(SearchPopupProject.SelectedValue)), CInt(Val(SearchPopWorkOrder.SelectedValue)), CInt(Val(ddlRABillNo.SelectedValue)), CStr(Session("username")), CStr(Session("CompName")))

            ' The string fields are quoted and the bill id is left bare. For example, user u1,
            ' company c1 and bill 7 give " {WPC_Report.user_Name} = 'u1' AND
            ' {WPC_Report.Comp_Name}= 'c1' and {WPC_Report.RaBill_Id} = 7".
            strparam = " {WPC_Report.user_Name} = '" & Session("username") & "' AND {WPC_Report.Comp_Name}= '" & Session("CompName") & "'"
            strparam = strparam & " and {WPC_Report.RaBill_Id} = " & Val(ddlRABillNo.SelectedValue)

            ' The formula is URL-encoded into the viewer page's query string alongside
            ' FileName=WPCRpt. The script opens that page in a new resizable window of 1000 by 650
            ' at the top-left corner.
            Dim strStartupScript As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=WPCRpt&SelectionFormulas=" & Server.UrlEncode(strparam.ToString) & "', '_blank', " & "'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
            ' The script is registered under the key "r" for this page type, so a second
            ' registration with the same key in one response is ignored.
            Page.ClientScript.RegisterStartupScript([GetType](), "r", strStartupScript)
        Catch ex As Exception
            Dim sbAddInfo As New StringBuilder
            sbAddInfo.Append("User=" & Session("username"))
            sbAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbAddInfo.ToString())
        End Try
    End Sub
End Class
