' Lets a user tick projects in a checkbox list, pick an optional contractor through a search
' control backed by a shared modal popup, set a date range and choose a report type, then opens
' ViewContractorReport.aspx in a new browser window with those choices in its query string. The
' project list is loaded once from ReportsDL on the first request. The ticked items are copied
' into a grid by AddRowInGridview and GridviewBind when the picker is closed. Deleting a grid row
' unticks the matching checkbox and rebuilds the grid, so the checkbox list stays the one record
' of the selection. Every handler routes its exceptions to ExceptionHandler, which writes the
' resulting message into lblMessage.
Imports System.Text
Imports Microsoft.VisualBasic
Imports DataAccessLayer

Partial Class ContractorPaymentReport
    Inherits PageBase

#Region "declare variables"


#End Region
#Region "functions"

    'Bind Project list
    Private Sub GetProjectList()

        ' The list is bound only when the data layer returns a table with at least one row;
        ' otherwise the checkbox list keeps whatever items it already had. A missing RoleId or
        ' UserId session entry makes ToString throw, which lands in the catch below.
        Try
            Dim ProjListDT As New DataTable
            Dim objRpt As New ReportsDL
            Dim dt = New DataTable
            ProjListDT = objRpt.GetProjectList(Session("RoleId").ToString.Trim, SessionManager.GUID, Session("UserId").ToString().Trim)
            If ProjListDT IsNot Nothing Then
                If ProjListDT.Rows.Count > 0 Then
                    chklistProjectList.DataSource = ProjListDT
                    ' Columns(...).ToString() yields the column name, so each item shows ProjNM
                    ' and carries ProjNo as its value; btnPrint_Click later parses that value with
                    ' CInt and writes it into the report filter.
                    chklistProjectList.DataTextField = ProjListDT.Columns("ProjNM").ToString()
                    chklistProjectList.DataValueField = ProjListDT.Columns("ProjNo").ToString()
                    chklistProjectList.DataBind()
                End If
            End If
        Catch ex As Exception
            ' The context passed on names the session user and company; ExceptionHandler adds its
            ' own user entry in front of it.
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'for Gridview binding
    Private Sub AddRowInGridview()
        Try
            ' A new one-column table is built on every call from the current ticks, so the grid
            ' shows the ticked items in list order rather than an accumulated history.
            Dim dtDoc As DataTable = New DataTable
            dtDoc.Columns.Add("ProjName")
            dtDoc.AcceptChanges()

            ' With an empty checkbox list GridviewBind is not called, so the grid and the count
            ' label keep their earlier content.
            If (chklistProjectList.Items.Count > 0) Then

                For Each item As ListItem In chklistProjectList.Items
                    If item.Selected Then
                        ' Only the trimmed display text is stored, not the project number, which
                        ' is why gvProjList_RowDeleting matches rows back to checkboxes by text.
                        dtDoc.Rows.Add(item.Text.Trim())
                    End If
                Next

                GridviewBind(dtDoc)
            End If
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Private Sub GridviewBind(ByVal dt As DataTable)
        Try


            Dim dsProj As New DataSet
            Dim dtProj As New DataTable

            ' The panel is shown even for zero rows; for example, three ticked projects set the
            ' label to "3 Selected" and the view state count to 3.
            divgvProjectList.Visible = True

            lblProjectName.Text = dt.Rows.Count & " Selected"

            ' Kept in view state so the count survives postbacks along with the label.
            ViewState("count") = dt.Rows.Count

            gvProjList.DataSource = dt

            gvProjList.DataBind()


        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'calling modal pop-up
    Private Sub ShowModalPopup(ByVal SearchPopupControl As UserControls_SearchPopup, ByVal Strname As String)
        ' The shared popup takes the calling control's search type and context key before binding
        ' its grid with the typed text, so one popup instance can serve whichever search control
        ' raised the request.
        SearchModalPop1.SearchType = SearchPopupControl.SearchType
        SearchModalPop1.InputKey = SearchPopupControl.AutoExtenderContextKey
        SearchModalPop1.InitialGridBind(Strname)
    End Sub

    Protected Sub SearchModalPop1_ItemSelected() Handles SearchModalPop1.ItemSelected
        Try
            ' Only search type 3 acts here, pushing the popup's chosen item back into
            ' SearchContractorPopUp, which Page_Load set to type 3; every other listed type does
            ' nothing.
            Select Case SearchModalPop1.SearchType
                Case 1
                Case 2
                Case 3
                    SearchModalPop1.SetSearchControls(SearchContractorPopUp)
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
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder
            strError.Append("User=" & Session("username"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Protected Sub SearchContractorPopUp_SearchText_SearchSelected() Handles SearchContractorPopUp.SearchText_SearchSelected
        Try
            ' Choosing a contractor clears any message left from an earlier action.
            lblMessage.Visible = False
            lblMessage.InnerText = String.Empty
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Protected Sub SearchContractorPopUp_ShowModelPopup(ByVal StrName As String) Handles SearchContractorPopUp.ShowModelPopup
        Try
            ' Raised when the contractor control asks for the popup, with the text the user typed.
            ShowModalPopup(SearchContractorPopUp, StrName)
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Protected Sub gvProjList_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvProjList.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                ' The tooltip repeats the trimmed project name shown in the row's label.
                Dim lblProjName As Label = DirectCast(e.Row.FindControl("lblProjName"), Label)
                lblProjName.ToolTip = lblProjName.Text.Trim()
            End If
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Protected Sub gvProjList_RowDeleting(ByVal sender As Object, ByVal e As GridViewDeleteEventArgs) Handles gvProjList.RowDeleting
        Try

            ' The row is found by e.RowIndex and removed indirectly: every checkbox item whose
            ' trimmed text equals the label is unticked, and the grid is rebuilt from the list. If
            ' two projects share a name, both are unticked.
            Dim row As GridViewRow = gvProjList.Rows(e.RowIndex)

            Dim lblProjName As Label = DirectCast(row.FindControl("lblProjName"), Label)

            For Each Item As ListItem In chklistProjectList.Items
                If (Item.Text.Trim() = lblProjName.Text.Trim()) Then

                    Item.Selected = False
                End If
            Next

            AddRowInGridview()

        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'functions for Error Handling	
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        ' Builds "User=<name>; Additional Info=<info>", prefixes the page name, and shows whatever
        ' text Services.ErrorHandlingService returns. If that step throws, the fallback writes a
        ' red heading and the second exception's full text straight into the response.
        Try
            Dim strError As StringBuilder = New StringBuilder

            strError.Append("User=" & Session("username"))

            ' When the extra info is empty, the Additional Info part is left out.
            If strAdditionalInfo.Length > 0 Then
                strError.Append("; Additional Info=" & strAdditionalInfo)
            End If

            lblMessage.Visible = True
            lblMessage.InnerText = Services.ErrorHandlingService(ex, "ContractorPaymentReport.aspx" & strError.ToString)


        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString)
        End Try
    End Sub
#End Region

#Region "EventCall"
    'this event calling for page load
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The base page's load logic runs before this page's own setup.
        MyBase.Page_Load(sender, e)

        Try
            ' Defaults and the project list are set only on the first request; on postbacks the
            ' ticks, dates and panel state come back from view state, so selections are kept.
            If Not IsPostBack Then

                ' The default range runs from 30 days before today to the day after today. Each
                ' Date is turned into text with the current culture, and btnPrint_Click parses it
                ' back the same way.
                txtFromDate.Text = Now.Date.AddDays(-30)
                txtToDate.Text = Now.Date.AddDays(1)
                'Calling Function For Get Project Name  
                GetProjectList()
                ' Type 3 matches the only case in SearchModalPop1_ItemSelected that writes a
                ' selection back to this control.
                SearchContractorPopUp.SearchType = 3
                SearchContractorPopUp.SetControlState(1)
                ' The aging options stay hidden until report type 4 is chosen.
                pnlAging.Visible = False
            End If

        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder

            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'reset button click
    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = ""

            ' Reset clears only the message and the contractor control's inner "txtsearch" box;
            ' dates, project ticks and report type are left as they are. If that inner control is
            ' not found, the assignment throws into the catch.
            Dim txtSearch As TextBox = DirectCast(SearchContractorPopUp.FindControl("txtsearch"), TextBox)
            txtSearch.Text = String.Empty
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder


            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'report type selectindex changed
    Protected Sub rbtnReoprtType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnReoprtType.SelectedIndexChanged
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = ""
            ' SelectedValue is a string, and VB converts it for the comparison with 4. Value 4 is
            ' the aging report, whose panel holds the detail and summary options.
            If rbtnReoprtType.SelectedValue = 4 Then
                pnlAging.Visible = True
            Else
                pnlAging.Visible = False
            End If
        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder
            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    Protected Sub imgbtnClose_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgbtnClose.Click
        Try
            ' Closing the project picker rebuilds the grid from the current ticks.
            AddRowInGridview()

        Catch ex As Exception
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder
            strError.Append("User=" & Session("username"))

            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

    'button click event calling for view report in crystal report from ViewContractorReport.aspx
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim strProjNo As String = ""
            Dim intProjectID As New List(Of Integer)
            Dim strProjectName As String = ""

            Dim strUrl As String
            Dim dtFromDate As Date
            Dim dtToDate As Date
            Dim FormulaName As String = ""
            ' The text is converted to Date implicitly; unparsable text throws before any script
            ' is registered, and the catch shows the error instead of opening a report.
            dtFromDate = txtFromDate.Text
            dtToDate = txtToDate.Text
            lblMessage.Visible = False
            lblMessage.InnerText = ""

            'getting the list of selected projects from checkboxlist and storing project numbers in list
            For intchklst As Integer = 0 To chklistProjectList.Items.Count - 1
                ' Every ticked item's value is parsed as an integer and collected for the
                ' comma-joined project list.
                If chklistProjectList.Items(intchklst).Selected Then
                    intProjectID.Add(CInt(chklistProjectList.Items(intchklst).Value))
                    strProjectName = chklistProjectList.Items(intchklst).ToString.Trim()
                End If
            Next
            ' For example, ticked projects with values 12 and 40 give "12,40". With nothing ticked
            ' the joined string has no content, so the message is shown and no window opens.
            strProjNo = String.Join(",", intProjectID.ToArray())
            If (strProjNo = "") Then
                lblMessage.Visible = True
                lblMessage.InnerText = "Select project"
                Exit Sub
            End If
            'report type 4 is aging report
            If rbtnReoprtType.SelectedValue = 4 Then

                ' The aging branch passes the encoded raw date texts, the contractor as Val of the
                ' selected value (0 when none or non-numeric) and the comma list of project
                ' numbers; the selection formula is not built on this branch. If neither aging
                ' option is checked, nothing opens.
                If rbtAgingD.Checked Then
                    strUrl = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=AgingDetails" & _
                                          "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & _
                                          "&ToDate=" & Server.UrlEncode(txtToDate.Text) & _
                                          "&Contractor=" & Val(SearchContractorPopUp.SelectedValue) & _
                                          "&ProjList=" & strProjNo & _
                                          "&SelectionFormulas=" & Server.UrlEncode(FormulaName.ToString) & _
                                          "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, " & _
                                           "top=0, left=0, width=1000, height=650');</script>"
                    ' The script is registered under key "r" and runs when the page reloads,
                    ' opening the viewer in a new 1000 by 650 window; only one branch runs per
                    ' click, so only one such script is emitted.
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strUrl)
                ElseIf rbtAgingSummery.Checked Then
                    strUrl = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=AgingSummery" & _
                                          "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & _
                                          "&ToDate=" & Server.UrlEncode(txtToDate.Text) & _
                                          "&Contractor=" & Val(SearchContractorPopUp.SelectedValue) & _
                                          "&ProjList=" & strProjNo & _
                                          "&SelectionFormulas=" & Server.UrlEncode(FormulaName.ToString) & _
                                          "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, " & _
                                           "top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strUrl)
                End If

            Else
                ' Other report types send a filter instead: the record date must fall between
                ' date(year,month,day) values taken from the two text boxes, and a contractor
                ' condition is added only when Val of the selection is nonzero.
                FormulaName = "{V_Contrating.R_Date} in date(" & Year(CDate(txtFromDate.Text)) & "," & _
                    Month(CDate(txtFromDate.Text)) & "," & Day(CDate(txtFromDate.Text)) & _
                    ") to date(" & Year(CDate(txtToDate.Text)) & "," & Month(CDate(txtToDate.Text)) & "," _
                    & Day(CDate(txtToDate.Text)) & ")"
                'for contractor
                If (Val(SearchContractorPopUp.SelectedValue) <> 0) Then
                    FormulaName = FormulaName & " and {V_Contrating.contno}=" & Val(SearchContractorPopUp.SelectedValue)
                End If
                'to select selected projects from checkbox list
                Dim strAll As String = ""
                ' strAll opens a parenthesis and joins each ticked value with "or". For values 12
                ' and 40 it becomes "({V_Contrating.proj_no}=12 or {V_Contrating.proj_no}= 40",
                ' and the closing parenthesis is added when it is appended to the filter.
                For intProjCount As Integer = 0 To chklistProjectList.Items.Count - 1
                    If chklistProjectList.Items(intProjCount).Selected Then
                        If strAll = "" Then
                            strAll = "({V_Contrating.proj_no}=" & chklistProjectList.Items(intProjCount).Value
                        Else
                            strAll = strAll & " or {V_Contrating.proj_no}= " & chklistProjectList.Items(intProjCount).Value
                        End If
                    End If
                Next
                'to check wheather projects selected or not
                If (strProjNo <> "") Then
                    ' The early exit above guarantees at least one project here, so the project
                    ' group is attached to the filter with "and".
                    FormulaName = FormulaName & " and " & strAll & ")"
                End If

                ' Values 1, 2 and 3 pick the PaymentSummery, PaymentDetail and DateTracking viewer
                ' files, each given the same encoded filter as sbSelectionFormula_payment; any
                ' other value opens nothing.
                If rbtnReoprtType.SelectedValue = 1 Then

                    strUrl = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=PaymentSummery" & _
                                      "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & _
                                      "&ToDate=" & Server.UrlEncode(txtToDate.Text) & _
                                      "&sbSelectionFormula_payment=" & Server.UrlEncode(FormulaName.ToString) & _
                                      "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, " & _
                                       "top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strUrl)
                ElseIf rbtnReoprtType.SelectedValue = 2 Then

                    strUrl = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=PaymentDetail" & _
                                      "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & _
                                      "&ToDate=" & Server.UrlEncode(txtToDate.Text) & _
                                      "&sbSelectionFormula_payment=" & Server.UrlEncode(FormulaName.ToString) & _
                                      "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, " & _
                                       "top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strUrl)
                ElseIf rbtnReoprtType.SelectedValue = 3 Then

                    strUrl = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=DateTracking" & _
                                      "&FromDate=" & Server.UrlEncode(txtFromDate.Text) & _
                                      "&ToDate=" & Server.UrlEncode(txtToDate.Text) & _
                                      "&sbSelectionFormula_payment=" & Server.UrlEncode(FormulaName.ToString) & _
                                      "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, " & _
                                       "top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strUrl)
                End If
            End If
        Catch ex As Exception
            ' Parse failures, bad project values and script-building errors all end here and
            ' surface through lblMessage.
            Dim strError As System.Text.StringBuilder = New System.Text.StringBuilder
            strError.Append("User=" & Session("username"))
            strError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub

#End Region

End Class
