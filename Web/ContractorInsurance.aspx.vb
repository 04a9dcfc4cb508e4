' Records insurance policies for a contractor and project, and produces filtered insurance reports
' either in a popup report window or as Excel files. On first load the page fills the date boxes
' with today, sets the person count and hdDocID to 0, and binds the contractor, project and policy
' type lists. Changing the project binds that contractor and project's policy numbers; choosing a
' policy number reloads its details and points DocUpload1 at that record. Saving sends the chosen
' or typed policy number to Insurance_Details_InsertUpdate and keeps the returned id in hdDocID,
' which ties save, selection, New and the document grid together. Errors in the handlers are
' logged through ExceptionHandler with the session user and company, except the Excel export,
' which reports them to client script.
Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration

Partial Class ContractorInsurance
    Inherits PageBase

    ''' <summary>
    ''' Business-layer search object that supplies the contractor and project lists; the field is
    ''' created anew with each page instance, so with each request.
    ''' </summary>
    Dim oblSearchBl As New BusinessLogicLayer.SearchBL
    ''' <summary>
    ''' Data-layer object used for policy numbers, policy types, the details of a single policy and
    ''' the Excel export data.
    ''' </summary>
    Dim objContractor As New DataAccessLayer.ContractorDL
    ''' <summary>
    ''' The base Page_Load runs first. Defaults are set only on the first request, so values the
    ''' user typed survive postbacks.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ' AddDays(0) leaves the date unchanged; "dd/MM/yyyy" gives a zero-padded day, then
                ' month, then a four-digit year, which is the form the date boxes start with.
                txtFromDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtprintfromdate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtprinttodate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtnoofperson.Text = 0
                ' hdDocID of 0 means no saved record yet, so the first save in typed-policy mode
                ' sends 0 as the document id.
                hdDocID.Value = 0

                ' Policy numbers are not bound here because they depend on both the contractor and
                ' the project selection; ddlproject_SelectedIndexChanged binds them later.
                BindContractor()
                BindProject()
                BindPolicyType()
            End If

        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Builds "Contractor Insurance" followed by "User=..." and, when strAdditionalInfo is
    ''' non-empty, the extra text, then passes that with the exception to
    ''' Services.ErrorHandlingService. If logging itself throws, that second exception's text is
    ''' written straight into the response under a red heading.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strb As New StringBuilder
            strb.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strb.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Contractor Insurance" & strb.ToString())
        Catch exe As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exe.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Shows a client-side swal popup whose title comes from the ModuleName app setting;
    ''' MessageType is passed through as the popup type, such as "error" or "success".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim moduleName As String = ConfigurationManager.AppSettings("ModuleName")

        ' The message ends up inside a single-quoted JavaScript string, so backslashes are
        ' doubled, line breaks are removed and single quotes are dropped. For example, "Can't
        ' save" followed by a CR/LF becomes "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)

        Dim builder As StringBuilder
        ' The doubled braces are literal braces under String.Format; only {0}, {1} and {2} are
        ' replaced.
        Dim msg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", moduleName, Message, MessageType)

        builder = New StringBuilder
        builder.Append("<script language='javascript'>")
        builder.Append(msg)
        builder.Append("</script>")

        ' Registered through ScriptManager so the popup also runs after a partial postback;
        ' addScriptTags is False because the builder already wraps the call in script tags.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", builder.ToString(), False)
    End Sub

    ''' <summary>
    ''' Fills ddlContracting from table 0 of GetContractorListUC, called with an empty first
    ''' argument and the session GUID, using columns Name and Id.
    ''' </summary>
    Public Sub BindContractor()
        Try
            Dim dsContractor As New DataSet
            dsContractor = oblSearchBl.GetContractorListUC("", SessionManager.GUID)
            ddlContracting.Items.Clear()
            ddlContracting.DataSource = dsContractor.Tables(0)
            ddlContracting.DataTextField = "Name"
            ddlContracting.DataValueField = "Id"
            ddlContracting.DataBind()
            ' The placeholder is inserted after DataBind because binding replaces the existing
            ' items; its value "0" is what the other handlers treat as nothing selected.
            ddlContracting.Items.Insert(0, New ListItem("--Select--", "0"))
        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as BindContractor, but the lookup also receives the session user name.
    ''' </summary>
    Public Sub BindProject()
        Try
            Dim dsProject As New DataSet
            dsProject = oblSearchBl.GetProjectistUC("", Session("username"), SessionManager.GUID)
            ddlproject.Items.Clear()
            ddlproject.DataSource = dsProject.Tables(0)
            ddlproject.DataTextField = "Name"
            ddlproject.DataValueField = "Id"
            ddlproject.DataBind()
            ddlproject.Items.Insert(0, New ListItem("--Select--", "0"))

        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current contractor and project selections, so both must already be chosen. It
    ''' passes 0 for the last two arguments, where ddlpolicyNo_SelectedIndexChanged passes the
    ''' policy type and the chosen document id.
    ''' </summary>
    Public Sub BindPolicyNo()
        Try
            Dim dsPolicyNo As New DataSet
            dsPolicyNo = objContractor.GetPolicyNo_ContProjWise(ddlContracting.SelectedValue, ddlproject.SelectedValue, 0, 0)
            ddlpolicyNo.Items.Clear()
            ddlpolicyNo.DataSource = dsPolicyNo.Tables(0)
            ddlpolicyNo.DataTextField = "policy_no"
            ' The list value is Doc_id rather than the policy number, so a selected item carries
            ' the id of the stored record that a save updates.
            ddlpolicyNo.DataValueField = "Doc_id"
            ddlpolicyNo.DataBind()
            ddlpolicyNo.Items.Insert(0, New ListItem("--Select--", "0"))


        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Clears the list before the fetch, so a failed lookup leaves it empty rather than stale;
    ''' GetPolicyTypes is called with 1 and the session GUID.
    ''' </summary>
    Public Sub BindPolicyType()
        Try
            Dim dsPolicyType As New DataSet
            ddlpolicytype.Items.Clear()
            dsPolicyType = objContractor.GetPolicyTypes(1, SessionManager.GUID)
            ddlpolicytype.DataSource = dsPolicyType.Tables(0)
            ddlpolicytype.DataTextField = "Policy_Type"
            ddlpolicytype.DataValueField = "PolicyType_Id"
            ddlpolicytype.DataBind()
            ddlpolicytype.Items.Insert(0, New ListItem("--Select--", "0"))


        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only a project change rebinds policy numbers, so the list reflects whichever contractor is
    ''' selected at the moment the project changes.
    ''' </summary>
    Protected Sub ddlproject_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            BindPolicyNo()
        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Works in two modes. When ddlpolicyNo is visible, an existing policy is chosen from the list;
    ''' otherwise the policy number is typed in txtPolicyno, the mode that imgbtnNew_Click switches
    ''' on.
    ''' </summary>
    Protected Sub imgbtnsave_Click(sender As Object, e As EventArgs) Handles imgbtnsave.Click
        Try
            Dim intDcotNo As Integer
            intDcotNo = Nothing
            Dim str_PolicyNo As String

            If ddlpolicyNo.Visible = True Then
                ' Val("") is 0, so the first test already covers an empty selection; both sides of
                ' Or are evaluated.
                If Val(ddlpolicyNo.SelectedValue) = 0 Or ddlpolicyNo.SelectedValue = "" Then
                    ShowMessage("Please Select Policy No", "error")
                    Return
                Else
                    str_PolicyNo = ddlpolicyNo.SelectedItem.Text
                    ' The list value is the record's Doc_id, so this save updates the chosen
                    ' record.
                    intDcotNo = ddlpolicyNo.SelectedValue
                End If
            Else
                If txtPolicyno.Text = "" Then
                    ShowMessage("Please Enter Policy No", "error")
                    Return
                Else
                    str_PolicyNo = txtPolicyno.Text
                    ' Both IIf branches yield the numeric value of hdDocID: 0 before the first
                    ' save of a typed policy, and after that the id returned by the previous save,
                    ' so repeated saves go to the same record.
                    intDcotNo = IIf(Val(hdDocID.Value) = 0, 0, Val(hdDocID.Value))
                End If
            End If

            Dim ObjConBL As New DataAccessLayer.ContractorDL
            Dim intres As Integer
            intres = Nothing
            ' The from date goes as text, while the to date is parsed with Convert.ToDateTime
            ' under the server culture; unparseable text throws and ends in the catch without a
            ' success message. CInt(Val(...)) turns "abc" into 0 and "12.6" into 13.
            intres = ObjConBL.Insurance_Details_InsertUpdate(intDcotNo, ddlContracting.SelectedValue, ddlproject.SelectedValue, str_PolicyNo, txtFromDate.Text, Convert.ToDateTime(txtToDate.Text), CInt(Val(txtnoofperson.Text)), txtlocation.Text, ddlworkingstatus.SelectedValue, txtremark.Text, ddlpolicytype.SelectedValue)
            ' The returned id is kept so the next save and the document control refer to this
            ' record.
            hdDocID.Value = intres
            ' In list mode the selection handler has already pointed DocUpload1 at the record, so
            ' only typed-policy mode repoints it here. CInt throws on an empty or non-numeric
            ' hidden value, which also ends in the catch.
            If txtPolicyno.Visible = True Then
                DocUpload1.DocRefID = CInt(hdDocID.Value)
                DocUpload1.DocTypeID = CInt(hdDocTypeID.Value)
                DocUpload1.DocType = hDDocType.Value
                DocUpload1.FillGrid()

            End If
            ShowMessage("Record Saved Successfully!!!", "success")

        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads the details of the chosen policy into the edit fields, or resets them when the
    ''' placeholder is chosen.
    ''' </summary>
    Protected Sub ddlpolicyNo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlpolicyNo.SelectedIndexChanged
        Try
            Dim dsind As New DataSet
            ' SelectedValue is a string; VB converts it to a number for the comparison, so the
            ' "--Select--" value "0" takes this branch. This branch leaves hdDocID and the
            ' document grid as they were.
            If ddlpolicyNo.SelectedValue = 0 Then
                txtFromDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
                txtlocation.Text = ""
                txtnoofperson.Text = "0"
                ddlworkingstatus.SelectedValue = 0
                txtremark.Text = ""
                hdDocTypeID.Value = 0
            Else
                ' Only the first row of table 0 is used; the query is narrowed by contractor,
                ' project, policy type and the selected Doc_id.
                dsind = objContractor.GetPolicyNo_ContProjWise(ddlContracting.SelectedValue, ddlproject.SelectedValue, ddlpolicytype.SelectedValue, ddlpolicyNo.SelectedValue)
                Dim dtstart As New DateTime
                ' Each field is copied only when the table has a row and the column's text is
                ' non-empty, so a DBNull value (whose ToString is "") keeps the value already
                ' shown.
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Policy_Start").ToString() <> "" Then
                    ' The string is converted to DateTime under the current culture, and
                    ' ToShortDateString also follows that culture, which can differ from the
                    ' dd/MM/yyyy text set on load.
                    dtstart = dsind.Tables(0).Rows(0)("Policy_Start").ToString()
                    txtFromDate.Text = dtstart.ToShortDateString()
                End If
                Dim dtend As New DateTime
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Policy_End").ToString() <> "" Then
                    dtend = dsind.Tables(0).Rows(0)("Policy_End").ToString()
                    txtToDate.Text = dtend.ToShortDateString()
                End If
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Persons").ToString() <> "" Then
                    txtnoofperson.Text = dsind.Tables(0).Rows(0)("Persons").ToString()
                End If
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Work_Status").ToString() <> "" Then
                    ' The stored Work_Status number must match an item value in ddlworkingstatus
                    ' for the selection to be set.
                    ddlworkingstatus.SelectedValue = Convert.ToInt32(dsind.Tables(0).Rows(0)("Work_Status").ToString())
                End If
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Location").ToString() <> "" Then
                    txtlocation.Text = dsind.Tables(0).Rows(0)("Location").ToString()
                End If
                If dsind.Tables(0) IsNot Nothing AndAlso dsind.Tables(0).Rows.Count > 0 AndAlso dsind.Tables(0).Rows(0)("Remark").ToString() <> "" Then
                    txtremark.Text = dsind.Tables(0).Rows(0)("Remark").ToString()
                End If

                ' The policy's Doc_id becomes the current record, so a later save updates it and
                ' DocUpload1 lists its documents.
                hdDocID.Value = ddlpolicyNo.SelectedValue
                DocUpload1.DocRefID = CInt(hdDocID.Value)
                DocUpload1.DocTypeID = CInt(hdDocTypeID.Value)
                DocUpload1.DocType = hDDocType.Value
                DocUpload1.FillGrid()
            End If

        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form to typed-policy mode for a new record: fields are reset, hdDocID goes to 0
    ''' so the next save sends 0 as the id, and the document grid is refilled for id 0. The
    ''' contractor and project selections are kept.
    ''' </summary>
    Protected Sub imgbtnNew_Click(sender As Object, e As EventArgs) Handles imgbtnNew.Click
        Try
            txtFromDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
            txtToDate.Text = Format(DateTime.Now.AddDays(0), "dd/MM/yyyy")
            ' Both lists are emptied; the policy type list is rebound at the end of the method,
            ' but the policy number list stays hidden and empty.
            ddlpolicyNo.Items.Clear()
            ddlpolicytype.Items.Clear()
            txtlocation.Text = ""
            txtnoofperson.Text = "0"
            ddlworkingstatus.SelectedValue = 0
            hdDocID.Value = 0
            DocUpload1.DocRefID = CInt(hdDocID.Value)
            DocUpload1.DocTypeID = CInt(hdDocTypeID.Value)
            DocUpload1.DocType = hDDocType.Value

            DocUpload1.FillGrid()
            txtremark.Text = ""
            ddlpolicyNo.Visible = False
            txtPolicyno.Visible = True

            Dim dsPolicyType As New DataSet
            dsPolicyType = objContractor.GetPolicyTypes(1, SessionManager.GUID)

            ' Both the server property and the client state are set so that the panels render
            ' collapsed after this postback.
            CollapsiblePanelExtender1.Collapsed = True
            CollapsiblePanelExtender1.ClientState = True
            CollapsiblePanelExtender2.ClientState = True
            CollapsiblePanelExtender2.Collapsed = True
            BindPolicyType()
        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' rbdstartend value 0 filters the date range on Policy_Start; any other value filters on
    ''' Policy_End. Within each, the IsExeceedReportLimit setting chooses between an encrypted link
    ''' to the external ReportingUrl and the local ViewContractorReport.aspx page.
    ''' </summary>
    Protected Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            Dim stb01 As String
            Dim sqlQueryStringVal As String = ""
            If rbdstartend.SelectedValue = 0 Then
                Dim urlMsg As New URLMessage()
                ' And evaluates both sides. A missing setting gives Convert.ToBoolean(Nothing),
                ' which is False, so the local page is used; text that is not a boolean throws and
                ' is logged.
                If ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing And System.Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then

                    ' The selection formula uses {Table.Field} names with EQ, GS and LES operators
                    ' in this branch, and =, >= and < in the local-page branch.
                    sqlQueryStringVal = "{Insurance_Details.Cont_no} EQ " & Convert.ToInt32(ddlContracting.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & " AND {Insurance_Details.Proj_no}  EQ " & Convert.ToInt32(ddlproject.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.PolicyType_Id} EQ " & Convert.ToInt32(ddlpolicytype.SelectedValue)
                    ' Each print date is parsed under the server culture and split into year,
                    ' month and day for an inclusive date(...) to date(...) range; text that is
                    ' not a valid date throws and the popup is not opened.
                    sqlQueryStringVal = sqlQueryStringVal & " AND ({Insurance_Details.Policy_Start}) in date(" & Convert.ToDateTime(txtprintfromdate.Text).Year & "," & Convert.ToDateTime(txtprintfromdate.Text).Month & " ," & Convert.ToDateTime(txtprintfromdate.Text).Day & ") to date(" & Convert.ToDateTime(txtprinttodate.Text).Year & "," & Convert.ToDateTime(txtprinttodate.Text).Month & " ," & Convert.ToDateTime(txtprinttodate.Text).Day & ")"

                    ' A working status of -1 adds no filter; any other value is matched exactly.
                    If ddlprintworkingStatus.SelectedValue = -1 Then
                    Else
                        sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.Work_Status} EQ " & Convert.ToInt32(ddlprintworkingStatus.SelectedValue)
                    End If

                    ' Policy status -1 adds no filter. 0 keeps policies whose end date is set and
                    ' on or after today, 1 those whose end date is set and before today, and 2
                    ' those with no end date.
                    If ddlPringPolicystatus.SelectedValue = -1 Then
                    Else
                        If ddlPringPolicystatus.SelectedValue = 0 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End})  EQ  False " & " " & "And" & " " & "{Insurance_Details.Policy_End}  GS  date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 1 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End})  EQ  False" & " " & "And {Insurance_Details.Policy_End} LES date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 2 Then
                            sqlQueryStringVal = sqlQueryStringVal & " And IsNull({Insurance_Details.Policy_End})  EQ  True"
                        End If
                    End If

                    ' Val takes the leading numeric part of the session GUID, so the report is
                    ' limited to rows whose Contractor.GUID equals that number.
                    sqlQueryStringVal = sqlQueryStringVal & "  AND {Contractor.GUID}  EQ " & Val(SessionManager.GUID)

                    ' The whole parameter string, with the formula and display names, is encrypted
                    ' by URLMessage.Encrypt and appended to the ReportingUrl setting.
                    Dim Url = urlMsg.Encrypt("FileName=ContractorInsurance&SelectionFormulas=" & sqlQueryStringVal.ToString() & "&GUID=" & SessionManager.GUID & "&ContractorName=" & ddlContracting.SelectedItem.ToString() & "&ProjName=" & ddlproject.SelectedItem.ToString() & "&PolicyStatus=" & ddlPringPolicystatus.SelectedItem.ToString() & "&WorkStatus=" & ddlprintworkingStatus.SelectedItem.ToString())
                    Dim ReportUrl = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                    Dim FinalReportUrl = ReportUrl & Url
                    ' JavaScriptStringEncode keeps quotes in the URL from ending the window.open
                    ' string literal; the script key "r" with the page type means one popup
                    ' registration per request.
                    stb01 = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode(FinalReportUrl) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", stb01)
                Else

                    ' Same filters as above, in the local page's syntax with =, >= and <.
                    sqlQueryStringVal = "{Insurance_Details.Cont_no}=" & Convert.ToInt32(ddlContracting.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & " AND {Insurance_Details.Proj_no} =" & Convert.ToInt32(ddlproject.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.PolicyType_Id}=" & Convert.ToInt32(ddlpolicytype.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & " AND ({Insurance_Details.Policy_Start}) in date(" & Convert.ToDateTime(txtprintfromdate.Text).Year & "," & Convert.ToDateTime(txtprintfromdate.Text).Month & " ," & Convert.ToDateTime(txtprintfromdate.Text).Day & ") to date(" & Convert.ToDateTime(txtprinttodate.Text).Year & "," & Convert.ToDateTime(txtprinttodate.Text).Month & " ," & Convert.ToDateTime(txtprinttodate.Text).Day & ")"

                    If ddlprintworkingStatus.SelectedValue = -1 Then
                    Else
                        sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.Work_Status}=" & Convert.ToInt32(ddlprintworkingStatus.SelectedValue)
                    End If

                    If ddlPringPolicystatus.SelectedValue = -1 Then
                    Else
                        If ddlPringPolicystatus.SelectedValue = 0 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End}) = False " & " " & "And {Insurance_Details.Policy_End} >= date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 1 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End}) = False" & " " & "And {Insurance_Details.Policy_End} < date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 2 Then
                            sqlQueryStringVal = sqlQueryStringVal & " And IsNull({Insurance_Details.Policy_End}) = True"
                        End If
                    End If

                    sqlQueryStringVal = sqlQueryStringVal & "  AND {Contractor.GUID} = " & Val(SessionManager.GUID)

                    ' Each parameter value is URL-encoded first, so an ampersand or equals sign in
                    ' a contractor or project name cannot split the query string, and then the
                    ' whole URL is JavaScript-encoded for the window.open literal.
                    stb01 = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode("ViewContractorReport.aspx?FileName=ContractorInsurance" & "&SelectionFormulas=" & Server.UrlEncode(sqlQueryStringVal.ToString()) & "&ContractorName=" & Server.UrlEncode(ddlContracting.SelectedItem.ToString()) & "&ProjName=" & Server.UrlEncode(ddlproject.SelectedItem.ToString()) & "&PolicyStatus=" & Server.UrlEncode(ddlPringPolicystatus.SelectedItem.ToString()) & "&WorkStatus=" & Server.UrlEncode(ddlprintworkingStatus.SelectedItem.ToString())) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"

                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", stb01)
                End If
            Else
                Dim urlMsg As New URLMessage()
                If ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing And System.Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                    sqlQueryStringVal = "{Insurance_Details.Cont_no} EQ " & Convert.ToInt32(ddlContracting.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & "AND {Insurance_Details.Proj_no} EQ " & Convert.ToInt32(ddlproject.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & "And {Insurance_Details.PolicyType_Id} EQ " & Convert.ToInt32(ddlpolicytype.SelectedValue)
                    ' In this branch the print date range applies to Policy_End instead of
                    ' Policy_Start; the other filters are the same as in the Policy_Start branch.
                    sqlQueryStringVal = sqlQueryStringVal & "AND ({Insurance_Details.Policy_End}) in date(" & Convert.ToDateTime(txtprintfromdate.Text).Year & "," & Convert.ToDateTime(txtprintfromdate.Text).Month & " ," & Convert.ToDateTime(txtprintfromdate.Text).Day & ") to date(" & Convert.ToDateTime(txtprinttodate.Text).Year & "," & Convert.ToDateTime(txtprinttodate.Text).Month & " ," & Convert.ToDateTime(txtprinttodate.Text).Day & ")"

                    If ddlprintworkingStatus.SelectedValue = -1 Then
                    Else
                        sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.Work_Status} EQ " & Convert.ToInt32(ddlprintworkingStatus.SelectedValue)
                    End If

                    If ddlPringPolicystatus.SelectedValue = -1 Then
                    Else
                        If ddlPringPolicystatus.SelectedValue = 0 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End})  EQ  False " & " " & "And" & " " & "{Insurance_Details.Policy_End} GS  date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 1 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End})  EQ  False" & " " & "And {Insurance_Details.Policy_End}  LES date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 2 Then
                            sqlQueryStringVal = sqlQueryStringVal & " And IsNull({Insurance_Details.Policy_End})  EQ  True"
                        End If
                    End If

                    sqlQueryStringVal = sqlQueryStringVal & " AND {Contractor.GUID}  EQ " & Val(SessionManager.GUID)

                    Dim Url = urlMsg.Encrypt("FileName=ContractorInsurance&SelectionFormulas=" & sqlQueryStringVal.ToString() & "&GUID=" & SessionManager.GUID & "&ContractorName=" & ddlContracting.SelectedItem.ToString() & "&ProjName=" & ddlproject.SelectedItem.ToString() & "&PolicyStatus=" & ddlPringPolicystatus.SelectedItem.ToString() & "&WorkStatus=" & ddlprintworkingStatus.SelectedItem.ToString())
                    Dim ReportUrl = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                    Dim FinalReportUrl = ReportUrl & Url
                    stb01 = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode(FinalReportUrl) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", stb01)
                Else
                    sqlQueryStringVal = "{Insurance_Details.Cont_no}=" & Convert.ToInt32(ddlContracting.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & "AND {Insurance_Details.Proj_no} =" & Convert.ToInt32(ddlproject.SelectedValue)
                    sqlQueryStringVal = sqlQueryStringVal & "And {Insurance_Details.PolicyType_Id}=" & Convert.ToInt32(ddlpolicytype.SelectedValue)
                    ' Local-page form of the Policy_End range filter.
                    sqlQueryStringVal = sqlQueryStringVal & "AND ({Insurance_Details.Policy_End}) in date(" & Convert.ToDateTime(txtprintfromdate.Text).Year & "," & Convert.ToDateTime(txtprintfromdate.Text).Month & " ," & Convert.ToDateTime(txtprintfromdate.Text).Day & ") to date(" & Convert.ToDateTime(txtprinttodate.Text).Year & "," & Convert.ToDateTime(txtprinttodate.Text).Month & " ," & Convert.ToDateTime(txtprinttodate.Text).Day & ")"

                    If ddlprintworkingStatus.SelectedValue = -1 Then
                    Else
                        sqlQueryStringVal = sqlQueryStringVal & " And {Insurance_Details.Work_Status}=" & Convert.ToInt32(ddlprintworkingStatus.SelectedValue)
                    End If

                    If ddlPringPolicystatus.SelectedValue = -1 Then
                    Else
                        If ddlPringPolicystatus.SelectedValue = 0 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End}) = False " & " " & "And {Insurance_Details.Policy_End} >= date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 1 Then
                            sqlQueryStringVal = sqlQueryStringVal & "And IsNull({Insurance_Details.Policy_End}) = False" & " " & "And {Insurance_Details.Policy_End} < date(" & Now.Date.Year & "," & Now.Date.Month & "," & Now.Date.Day & ")"
                        End If
                        If ddlPringPolicystatus.SelectedValue = 2 Then
                            sqlQueryStringVal = sqlQueryStringVal & " And IsNull({Insurance_Details.Policy_End}) = True"
                        End If
                    End If

                    sqlQueryStringVal = sqlQueryStringVal & " AND {Contractor.GUID} = " & Val(SessionManager.GUID)

                    stb01 = "<script language ='javascript' type ='text/javascript'>window.open('" & HttpUtility.JavaScriptStringEncode("ViewContractorReport.aspx?FileName=ContractorInsurance" & "&SelectionFormulas=" & Server.UrlEncode(sqlQueryStringVal.ToString()) & "&ContractorName=" & Server.UrlEncode(ddlContracting.SelectedItem.ToString()) & "&ProjName=" & Server.UrlEncode(ddlproject.SelectedItem.ToString()) & "&PolicyStatus=" & Server.UrlEncode(ddlPringPolicystatus.SelectedItem.ToString()) & "&WorkStatus=" & Server.UrlEncode(ddlprintworkingStatus.SelectedItem.ToString())) & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"

                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", stb01)
                End If
            End If
        Catch ex As Exception
            Dim addInfo As New StringBuilder
            addInfo.Append("User=" & Session("username"))
            addInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Exports the filtered insurance rows as Excel files, one per page of data. The outcome always
    ''' goes to client script as JSON, because the registration comes after the Try block; an
    ''' exception only changes the message.
    ''' </summary>
    Protected Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Dim exportExcelResp As New ExportExcelResponse()
        Try
            Dim lstresponcexcellist As New List(Of ExportExcelFileList)
            Dim strMessage = ""
            Dim switch = False
            Dim dsExcl As DataSet
            ' The first call asks for page 1; table 0 of the result carries Total_Pages,
            ' ReportFileName and LogoFilePath, and table 2 carries the rows.
            Dim currentpage As Integer = 1
            dsExcl = objContractor.ExpRpt_InsuranceDetails(Convert.ToInt32(ddlContracting.SelectedValue), Convert.ToInt32(ddlproject.SelectedValue), Convert.ToInt32(ddlpolicytype.SelectedValue), Convert.ToDateTime(txtprintfromdate.Text), Convert.ToDateTime(txtprinttodate.Text), Val(ddlprintworkingStatus.SelectedValue), Val(ddlPringPolicystatus.SelectedValue), Val(SessionManager.GUID), ddlContracting.SelectedItem.ToString(), ddlproject.SelectedItem.ToString(), ddlPringPolicystatus.SelectedItem.ToString(), ddlprintworkingStatus.SelectedItem.ToString(), currentpage)


            ' No rows on page 1 gives the "No Record" response without creating a file.
            If dsExcl.Tables(2) IsNot Nothing AndAlso dsExcl.Tables(2).Rows.Count > 0 Then
                Dim TotalPages As Integer = CInt(dsExcl.Tables(0).Rows(0)("Total_Pages").ToString())
                Dim responcexcellist As New ExportExcelFileList()
                Dim arrRetvalues As New ArrayList()
                ' The tick count makes file names from different clicks distinct; each name is
                ' ReportFileName, then the ticks, "_" and the page number as five digits, so page
                ' 1 becomes "_00001" and page 12 becomes "_00012".
                Dim tiek As String = DateTime.Now.Ticks.ToString()
                If TotalPages = 1 Then
                    ' As used here, element 0 of the returned list is the success flag, element 1
                    ' the created file name and element 2 the error message.
                    arrRetvalues = CustomSpreadsheetService.CreateExcelDocument(dsExcl, dsExcl.Tables(0).Rows(0)("ReportFileName").ToString() & tiek + "_" + currentpage.ToString("D5"), dsExcl.Tables(0).Rows(0)("LogoFilePath").ToString())
                    If arrRetvalues(0) = True Then
                        switch = True
                        responcexcellist.FileNmae = "Temp/" & arrRetvalues(1)
                        lstresponcexcellist.Add(responcexcellist)
                    Else
                        switch = False
                        strMessage = arrRetvalues(2)
                    End If
                Else
                    ' The counter runs from 0, so page currentpage + 1 is requested, and page 1 is
                    ' fetched again. The loop stops at the first file that fails; a page whose
                    ' table 2 is empty is skipped and switch is left unchanged.
                    For currentpage = 0 To TotalPages - 1
                        responcexcellist = New ExportExcelFileList()
                        dsExcl = objContractor.ExpRpt_InsuranceDetails(Convert.ToInt32(ddlContracting.SelectedValue), Convert.ToInt32(ddlproject.SelectedValue), Convert.ToInt32(ddlpolicytype.SelectedValue), Convert.ToDateTime(txtprintfromdate.Text), Convert.ToDateTime(txtprinttodate.Text), Val(ddlprintworkingStatus.SelectedValue), Val(ddlPringPolicystatus.SelectedValue), Val(SessionManager.GUID), ddlContracting.SelectedItem.ToString(), ddlproject.SelectedItem.ToString(), ddlPringPolicystatus.SelectedItem.ToString(), ddlprintworkingStatus.SelectedItem.ToString(), currentpage + 1)

                        If dsExcl.Tables(2) IsNot Nothing AndAlso dsExcl.Tables(2).Rows.Count > 0 Then
                            arrRetvalues = CustomSpreadsheetService.CreateExcelDocument(dsExcl, dsExcl.Tables(0).Rows(0)("ReportFileName").ToString() & tiek + "_" + (currentpage + 1).ToString("D5"), dsExcl.Tables(0).Rows(0)("LogoFilePath").ToString())
                            If arrRetvalues(0) = True Then
                                switch = True
                                responcexcellist.FileNmae = "Temp/" & arrRetvalues(1)
                                lstresponcexcellist.Add(responcexcellist)
                            Else
                                switch = False
                                strMessage = arrRetvalues(2)
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' switch holds the result of the last file attempted, so after a failure the list
                ' of files already made is not returned and only the failure message is sent.
                If switch Then
                    exportExcelResp.IsSuccess = True
                    exportExcelResp.ExportExcelFileList = lstresponcexcellist
                Else
                    exportExcelResp.IsSuccess = False
                    exportExcelResp.ClientMessage = strMessage
                End If
            Else
                exportExcelResp.ClientMessage = "No Record"
                exportExcelResp.IsSuccess = False
            End If
        Catch ex As Exception
            ' The exception message is passed to the client instead of going through
            ' ExceptionHandler.
            exportExcelResp.IsSuccess = False
            exportExcelResp.ClientMessage = ex.Message.ToString()
        End Try
        ' The response object is serialized with Newtonsoft.Json and passed to the client function
        ' ExportExcelCodeBehind; addScriptTags is True because only the bare call is supplied.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", "ExportExcelCodeBehind(" & Newtonsoft.Json.JsonConvert.SerializeObject(exportExcelResp) & ")", True)
    End Sub
    ''' <summary>
    ''' Shape of the JSON handed to ExportExcelCodeBehind; the property names become the JSON keys.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
        Public Property TotalPages As Integer
    End Class
    ''' <summary>
    ''' The property is serialized under the key FileNmae as spelled, and each value is a path
    ''' starting with "Temp/".
    ''' </summary>
    Public Class ExportExcelFileList
        Public Property FileNmae As String
    End Class
End Class
