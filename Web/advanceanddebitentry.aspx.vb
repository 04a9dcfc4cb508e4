' Records contractor vouchers against a project's work order and shows the work order's billing
' figures. The project, work order, contractor and executed-by ids come from hidden fields and are
' read with Val, so an empty field counts as 0. The Refresh and New buttons load the work order
' figures and fill the dropdowns; a change of filter shows or hides the optional rows through
' FillExecby. GetPaymentAmount writes billed, paid and balance labels that Save later checks
' again. Save validates according to the selected filter, flips the sign where needed, inserts the
' voucher, and adds a detail row for invoices. The shared web methods return JSON strings for
' client script.
Imports DataAccessLayer
Imports BusinessLogicLayer
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft.Json

Partial Public Class AdvanceandDebitEntry
    Inherits PageBase
    ''' <summary>
    ''' Shared by imgbtnRefresh_Click and imgbtnNew_Click to load the advance voucher list; other
    ''' methods create their own local AdvanceAndDebitDL.
    ''' </summary>
    Dim objAdvanceDl As New AdvanceAndDebitDL
    Dim oblSearchBl As New SearchBL
#Region " Properties "
    ''' <summary>
    ''' Collects client script for this request; Page_PreRender appends SetChosen() and registers
    ''' the whole string once, as the last step before rendering.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
#End Region

#Region " Sub Routines "
    ''' <summary>
    ''' Values match those of the ddlFilter items. The string SelectedValue is compared with these
    ''' members through Visual Basic's implicit conversion. Values 8 to 12, 14 and 15 have no
    ''' member, so such a selection matches no branch below.
    ''' </summary>
    Private Enum AdvanceDebitFilters
        Debit = 1
        Credit = 2
        Advance_Sanction = 3
        Advance_Recovered = 4
        Retention_Release = 5
        Other_Securities = 6
        Payment_Release_Advice = 7
        Material_Advance = 13
        Invoice = 16
    End Enum
#End Region

#Region "PAGE LOAD"
    ''' <summary>
    ''' Runs after every event handler, so the chosen script is registered on every request and
    ''' after any script the handlers added to strRegisterClientScript.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ' The last argument True makes ScriptManager add the script tags itself. The key "ajax"
        ' allows a single registration per request.
        ScriptManager.RegisterStartupScript(Page, Me.GetType, "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' The base Page_Load runs first, so anything PageBase sets up is in place before the date and
    ''' tax scheme list are filled.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            ' This runs on postbacks too, after posted values have been loaded. Any date the user
            ' typed is replaced with today's date before an event handler reads txtDate, so Save
            ' always uses the current day as the voucher date.
            txtDate.Text = Format(Date.Now, "dd/MM/yyyy")
            ' The tax scheme list is rebuilt on every request, not only on first load.
            TaxScheme()
        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            ' ExceptionHandler prefixes "User=" again, so the logged text contains the user name
            ' twice.
            strAddInfo.Append("User=" & Session("username"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub
#End Region


#Region "AJAX"

    ''' <summary>
    ''' Page method for client script. A String return with a JSON response format is wrapped by
    ''' ASP.NET in a "d" property, so the client parses the returned text a second time to reach
    ''' Result and Data.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetAccountDetails(ProjNo As Integer) As String
        Try
            Dim oAdvDL As New AdvanceAndDebitDL
            Dim dtdebit As DataTable = oAdvDL.GetAccountSDetailFromProject(ProjNo)
            ' JsonConvert serializes a DataTable as an array of row objects, which becomes the
            ' Data member. The envelope itself is built by string concatenation.
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtdebit) + "}"
        Catch ex As Exception
            ' The message is serialized as well, so quotes and backslashes in it are escaped into
            ' a valid JSON string.
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function


    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetApproveRAbill(ProjNo As Integer) As String
        Try
            Dim oAdvDL As New AdvanceAndDebitDL
            ' Passes 0 for the work order and the contractor, the same arguments
            ' imgbtnRefresh_Click uses for its project-wide RA bill list.
            Dim dtracheck As DataTable = oAdvDL.GetApprovedRABills(ProjNo, 0, 0)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtracheck) + "}"

        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetWOtypeId(WONO As Integer) As String
        Try
            ' Refresh loads the work order before WOTYPE is read. WOTYPE is the value the server
            ' compares with 4 to decide whether the executed-by row is shown.
            Dim oWOH As New WOHeader(WONO)
            oWOH.Refresh()
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(oWOH.WOTYPE) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GEtREgisterSupplier(ContNo As Integer) As String
        Try
            Dim StrResult As String
            Dim oAdvDL As New AdvanceAndDebitDL
            ' ContNo is already an Integer; Val and CInt turn it into a string and back without
            ' changing its value. The session GUID is read even though the method is shared.
            Dim dtreg As DataTable = oAdvDL.GetRegisteredSuppliers_ForMatAdv(CInt(Val(ContNo)), SessionManager.GUID)
            StrResult = "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtreg) + "}"

            Return StrResult
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function
#End Region

#Region "Sub Routine"
    ''' <summary>
    ''' Fills the tax scheme list that Save passes to ContVoucherDetail_Insert for invoices, showing
    ''' Tax_Scheme_Name and keeping Tax_Scheme_Id as the value.
    ''' </summary>
    Sub TaxScheme()
        Dim obj As New RateMasterDL
        Dim dt As New DataTable
        dt = obj.GetTaxScheme(SessionManager.GUID)
        ddlTaxScheme.Items.Clear()
        Common.BindDropDown(ddlTaxScheme, dt, "Tax_Scheme_Name", "Tax_Scheme_Id", 0, 0)
    End Sub

    ''' <summary>
    ''' Fills the state list for the contractor in hdContractor. An empty field gives Val 0. Called
    ''' from imgbtnRefresh_Click.
    ''' </summary>
    Sub State()
        Dim obj As New SearchDL
        Dim dt As New DataTable
        dt = obj.GetStatewiseRegNos(Val(hdContractor.Value))
        ddlstate.Items.Clear()
        Common.BindDropDown(ddlstate, dt, "State", "State_Id", 0, 0)


    End Sub

    ''' <summary>
    ''' Central logger for page errors. It prepends the session user and the page name, then hands
    ''' both to the error service.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strbAddInfo As New System.Text.StringBuilder
            strbAddInfo.Append("User=" & Session("username"))

            If strAdditionalInfo.Length > 0 Then
                strbAddInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If
            ' The page name and the info text are joined with no separator between them.
            Services.ErrorHandlingService(ex, "AdvancedAndDebit.aspx" & strbAddInfo.ToString)
        Catch exErrorRaiser As Exception
            ' If the logging service itself throws, the failure is written straight into the
            ' response as a red heading followed by the exception text, so it is never raised to
            ' the caller.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exErrorRaiser.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows a swal alert through a startup script. Because the key "showMessage" is fixed, only
    ''' the first message registered in a request is emitted.
    ''' </summary>
    Protected Sub ShowMessage(Message As String, MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' The text must fit inside a single-quoted JavaScript literal. Backslashes are doubled,
        ' and line breaks and single quotes are removed; for example "Can't save" becomes "Cant
        ' save". ModuleName and MessageType are inserted as they are.
        Message = Message.Replace("\", "\\").Replace(vbNewLine, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim alert As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim msgScript As New System.Text.StringBuilder
        msgScript.Append("<script language='javascript'>")
        msgScript.Append(alert)
        msgScript.Append("</script>")
        ScriptManager.RegisterStartupScript(Page, Me.GetType, "showMessage", msgScript.ToString, False)
    End Sub

    ''' <summary>
    ''' Sets up the entry rows for the filter selected in ddlFilter. Every optional row is hidden
    ''' and the type list disabled first, then only the rows the chosen filter needs are shown
    ''' again.
    ''' </summary>
    Private Sub FillExecby()
        Try
            Dim objAdvanceDl As New AdvanceAndDebitDL
            Dim dtCredit, dtDebit, dtsd, dtra, dtPra As DataTable
            ddlDebitCreditType.Enabled = False
            liAdvance.Visible = False
            liTaxScheme.Visible = False
            liTotalTax.Visible = False
            liSacCode.Visible = False
            listate.Visible = False
            ' Debit, Credit and Advance_Sanction each load their own debit/credit type list.
            ' Invoice reuses the Debit list. All other filters leave the list disabled.
            Select Case ddlFilter.SelectedValue
                Case AdvanceDebitFilters.Debit
                    dtDebit = objAdvanceDl.LoadDebitCreditType(AdvanceDebitFilters.Debit)
                    Common.BindDropDown(ddlDebitCreditType, dtDebit, "DrCr_Type", "DrCrType_Id", 0, 0)
                    ddlDebitCreditType.Enabled = True
                Case AdvanceDebitFilters.Credit
                    dtCredit = objAdvanceDl.LoadDebitCreditType(AdvanceDebitFilters.Credit)
                    Common.BindDropDown(ddlDebitCreditType, dtCredit, "DrCr_Type", "DrCrType_Id", 0, 0)
                    ddlDebitCreditType.Enabled = True
                Case AdvanceDebitFilters.Advance_Sanction
                    dtsd = objAdvanceDl.LoadDebitCreditType(AdvanceDebitFilters.Advance_Sanction)
                    Common.BindDropDown(ddlDebitCreditType, dtsd, "DrCr_Type", "DrCrType_Id", 0, 0)
                    ddlDebitCreditType.Enabled = True
                Case AdvanceDebitFilters.Invoice
                    dtra = objAdvanceDl.LoadDebitCreditType(AdvanceDebitFilters.Debit)
                    Common.BindDropDown(ddlDebitCreditType, dtra, "DrCr_Type", "DrCrType_Id", 0, 0)
                    ddlDebitCreditType.Enabled = True
            End Select

            If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                ' Limits RA bills to the current work order and contractor. The contractor is
                ' passed as the raw hidden-field text, not through Val.
                dtPra = objAdvanceDl.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), hdContractor.Value)
                ' Text comes from raBill_Srno and the value from ra_Billno. GetPaymentAmount and
                ' Save read the value as the RA bill number.
                Common.BindDropDown(ddlRabill, dtPra, "raBill_Srno", "ra_Billno", 0, 0)
                liRABill.Visible = True
            Else
                ddlRabill.Items.Clear()
                liRABill.Visible = False
            End If

            If ddlFilter.SelectedValue = AdvanceDebitFilters.Invoice Then
                liTaxScheme.Visible = True
                liTotalTax.Visible = True
                liSacCode.Visible = True
                listate.Visible = True
            End If

            If ddlFilter.SelectedValue = AdvanceDebitFilters.Advance_Recovered Then
                liAdvance.Visible = True
            End If

            ' Only Advance_Sanction, Retention_Release and Payment_Release_Advice need a bank. For
            ' the others the bank is reset to "0" while hidden, so Save sends bank 0 for them.
            If ddlFilter.SelectedValue = AdvanceDebitFilters.Advance_Sanction Or ddlFilter.SelectedValue = AdvanceDebitFilters.Retention_Release Or ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                liBank.Visible = True
            Else
                ddlBank.SelectedValue = 0
                liBank.Visible = False
            End If
        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the work order labels and the RA bill labels. Save's Payment_Release_Advice check
    ''' reads lbl_BalBillAmt_ra, so that label must be current before saving.
    ''' </summary>
    Private Sub GetPaymentAmount()
        Try
            Dim objAdvanceDl As New AdvanceAndDebitDL
            Dim dBilledAmount As Double
            Dim dPaidAmount As Double
            Dim contno As Integer
            ' A nonzero Val converts to True, so the figures are computed only when a project is
            ' set; otherwise every label is blanked.
            If Val(hdProjNo.Value) Then
                ' The contractor filter for the billed amount is applied only when the executed-by
                ' row is visible and an executed-by id is set; otherwise contno stays 0.
                If Val(Val(hdExecby.Value)) <> 0 And liExecutedby.Visible Then
                    contno = Val(hdExecby.Value)
                End If
                dBilledAmount = objAdvanceDl.GetBilledAmount_wo(Val(hdProjNo.Value), Val(hdWONo.Value), contno)
                lbl_BilledAmount_wo.Text = Format(dBilledAmount, "0.00")
                dPaidAmount = objAdvanceDl.GetPaidAmount_wo(Val(hdProjNo.Value), Val(hdWONo.Value))
                ' Paid amounts are shown negated. A stored -2500 displays as "2500.00".
                lbl_PaidAmount_wo.Text = Format(dPaidAmount * -1, "0.00")
                ' This is true whenever any value is selected, including "0", because "0" differs
                ' from "". Only an empty RA list takes the Else branch.
                If Val(ddlRabill.SelectedValue) <> 0 Or ddlRabill.SelectedValue <> "" Then
                    dBilledAmount = objAdvanceDl.GetBilledAmount_ra(Val(hdProjNo.Value), Val(hdWONo.Value), ddlRabill.SelectedValue)
                    lbl_BilledAmount_ra.Text = Format(dBilledAmount, "0.00")
                    dPaidAmount = objAdvanceDl.GetPaidAmount_ra(Val(hdProjNo.Value), Val(hdWONo.Value), ddlRabill.SelectedValue)
                    lbl_PaidAmount_ra.Text = Format(dPaidAmount * -1, "0.00")
                Else
                    lbl_BilledAmount_ra.Text = ""
                    lbl_PaidAmount_ra.Text = ""
                    lbl_BalBillAmt_ra.Text = ""
                End If
                ' Balances are computed from the formatted label text. Billed "10000.00" minus
                ' paid "2500.00" gives "7500.00".
                lbl_BalBillAmt_wo.Text = Format(Val(lbl_BilledAmount_wo.Text) - Val(lbl_PaidAmount_wo.Text), "0.00")
                ' After the Else branch both RA labels are empty, so this line sets the RA balance
                ' to "0.00" rather than leaving it blank.
                lbl_BalBillAmt_ra.Text = Format(Val(lbl_BilledAmount_ra.Text) - Val(lbl_PaidAmount_ra.Text), "0.00")
            Else
                lbl_BilledAmount_wo.Text = ""
                lbl_PaidAmount_wo.Text = ""
                lbl_BalBillAmt_wo.Text = ""

                lbl_BilledAmount_ra.Text = ""
                lbl_PaidAmount_ra.Text = ""
                lbl_BalBillAmt_ra.Text = ""
            End If
        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub

#End Region

#Region "Event Handling"
    ''' <summary>
    ''' Reloads everything that depends on the project and work order in the hidden fields. It
    ''' resets the optional rows, binds state, bank and project-wide RA bills, then shows the work
    ''' order amounts and narrows the lists by work order type.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(sender As Object, e As EventArgs) Handles imgbtnRefresh.Click
        Try
            liTaxScheme.Visible = False
            liTotalTax.Visible = False
            liSacCode.Visible = False
            listate.Visible = False
            liBank.Visible = False
            liRABill.Visible = False
            liAdvance.Visible = False
            ddladvanceTaken.Items.Clear()
            Dim dtDebitAccount, dtRAchk As DataTable
            Dim objAdvDl As New AdvanceAndDebitDL
            State()
            dtDebitAccount = objAdvDl.GetAccountSDetailFromProject(Val(hdProjNo.Value))
            Common.BindDropDown(ddlBank, dtDebitAccount, "Account_Name", "Account_No", 0, 0)

            dtRAchk = objAdvDl.GetApprovedRABills(Val(hdProjNo.Value), 0, 0)
            Common.BindDropDown(ddlRabill, dtRAchk, "raBill_Srno", "ra_Billno", 0, 0)


            Dim objWO As New WOHeader(Val(hdWONo.Value))
            objWO.Refresh()
            Lbl_WoLabAmt.Text = objWO.Tot_LabAmt
            Lbl_AdvBal.Text = objWO.GetAdvance_Current_Balance
            ' Negative advance balances are shown as 0.
            If Val(Lbl_AdvBal.Text) < 0 Then
                Lbl_AdvBal.Text = 0
            End If
            ' The "####.00" format drops a leading zero, so 0.5 shows as ".50" and 1234.5 shows as
            ' "1234.50".
            Lbl_MaxAdv.Text = Format(objWO.GetAdvance_Max_Allowed(Val(hdProjNo.Value)), "####.00")
            If Val(Lbl_MaxAdv.Text) < 0 Then
                Lbl_MaxAdv.Text = 0
            End If
            Lbl_NetRet.Text = objWO.NetRetention
            Dim WOTYPE As Integer = objWO.WOTYPE

            Dim obj As New ReportsDL
            Lbl_ExecBy.Text = "Exectued by Contractor"
            ' For type 4 the executed-by row is shown and the advance list starts with a single
            ' "Rs-0" item. The executed-by contractor then comes from hdExecby as set on the
            ' client.
            If objWO.WOTYPE = 4 Then
                liExecutedby.Visible = True
                ddladvanceTaken.Items.Clear()
                ddladvanceTaken.Items.Insert(0, New ListItem("Rs-0", "0"))

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                    Dim dtRAchk2 As New DataTable
                    dtRAchk2 = objAdvDl.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), Val(hdExecby.Value))
                    Common.BindDropDown(ddlRabill, dtRAchk2, "raBill_Srno", "ra_Billno", 0, 0)
                End If
            Else
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                    Dim dtRAchkWO As DataTable = objAdvDl.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), 0)
                    Common.BindDropDown(ddlRabill, dtRAchkWO, "raBill_Srno", "ra_Billno", 0, 0)
                End If
                Me.liExecutedby.Visible = False
                Dim dtadv As New DataTable
                Dim oWOH As New WOHeader(Val(hdWONo.Value))
                ' For every other type, hdExecby is overwritten with the work order's own
                ' contractor. That makes the block after GetPaymentAmount run again with that
                ' contractor whenever it is positive.
                oWOH.BindWOHeader()
                hdExecby.Value = oWOH.WoContractor

                dtadv = objAdvanceDl.Getadvancevoucherlist(Val(hdProjNo.Value), (Val(hdWONo.Value)), Val((hdExecby.Value)))
                ddladvanceTaken.Items.Clear()
                If dtadv.Rows.Count <> 0 Then
                    ddladvanceTaken.DataSource = dtadv
                    ddladvanceTaken.DataTextField = "CVoucher_Name"
                    ddladvanceTaken.DataValueField = "CVoucher_Id"

                    ddladvanceTaken.DataBind()

                Else
                    ' With no advance vouchers a blank item with value "0" is added. If the later
                    ' block runs, it replaces this item with "Rs-0".
                    ddladvanceTaken.Items.Insert(0, New ListItem("", "0"))


                End If

            End If
            GetPaymentAmount()
            ' Repeats the RA bill and advance voucher binding with the final hdExecby and
            ' recomputes the amounts. When this block runs, its lists are the ones left on the
            ' page.
            If Val(hdExecby.Value) > 0 Then
                Dim objAdvanceDl1 As New AdvanceAndDebitDL
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                    Dim dtRAchk3 As DataTable
                    dtRAchk3 = objAdvanceDl1.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), Val(hdExecby.Value))
                    Common.BindDropDown(ddlRabill, dtRAchk3, "raBill_Srno", "ra_Billno", 0, 0)
                End If

                Dim dtadv1 As New DataTable
                ddladvanceTaken.Items.Clear()
                dtadv1 = objAdvanceDl.Getadvancevoucherlist(Val(hdProjNo.Value), (Val(hdWONo.Value)), Val((hdExecby.Value)))
                If dtadv1.Rows.Count <> 0 Then

                    ddladvanceTaken.DataSource = dtadv1
                    ddladvanceTaken.DataTextField = "CVoucher_Name"
                    ddladvanceTaken.DataValueField = "CVoucher_Id"
                    ddladvanceTaken.DataBind()
                Else
                    ddladvanceTaken.Items.Insert(0, New ListItem("Rs-0", "0"))

                End If
                GetPaymentAmount()
            End If
            ' Calls the client function setExecBy after the page loads, through Page.ClientScript
            ' rather than ScriptManager.
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "myScript", "setExecBy();", True)

        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new voucher. It reloads the advance list and work order figures,
    ''' expands both panels, clears the inputs, resets the filter and bank, and re-enables Save,
    ''' which a successful save disables.
    ''' </summary>
    Protected Sub imgbtnNew_Click(sender As Object, e As EventArgs) Handles imgbtnNew.Click
        Try
            Dim objAdvDl As New AdvanceAndDebitDL
            Dim dtadv As New DataTable

            ' The "Rs-0" item is inserted before any DataBind. DataBind replaces the list items,
            ' so "Rs-0" remains only when there is no executed-by id or no voucher rows.
            ddladvanceTaken.Items.Insert(0, New ListItem("Rs-0", "0"))

            If Val(hdExecby.Value) <> 0 Then
                dtadv = objAdvanceDl.Getadvancevoucherlist(Val(hdProjNo.Value), Val(hdWONo.Value), Val((hdExecby.Value)))
                If dtadv.Rows.Count <> 0 Then

                    ddladvanceTaken.DataSource = dtadv
                    ddladvanceTaken.DataTextField = "CVoucher_Name"
                    ddladvanceTaken.DataValueField = "CVoucher_Id"
                    ddladvanceTaken.DataBind()
                End If
            End If
            Dim objWO As New WOHeader(Val(hdWONo.Value))
            objWO.Refresh()
            Lbl_WoLabAmt.Text = objWO.Tot_LabAmt
            Lbl_AdvBal.Text = objWO.GetAdvance_Current_Balance
            If Val(Lbl_AdvBal.Text) < 0 Then
                Lbl_AdvBal.Text = 0
            End If
            Lbl_MaxAdv.Text = Format(objWO.GetAdvance_Max_Allowed(Val(hdProjNo.Value)), "####.00")
            If Val(Lbl_MaxAdv.Text) < 0 Then
                Lbl_MaxAdv.Text = 0
            End If
            Lbl_NetRet.Text = objWO.NetRetention
            Dim WOTYPE As Integer = objWO.WOTYPE

            Dim obj As New ReportsDL

            Lbl_ExecBy.Text = "Exectued by Contractor"
            If objWO.WOTYPE = 4 Then
                liExecutedby.Visible = True
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                    Dim dtRAchk2 As DataTable
                    dtRAchk2 = objAdvDl.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), Val(hdExecby.Value))
                    Common.BindDropDown(ddlRabill, dtRAchk2, "raBill_Srno", "ra_Billno", 0, 0)
                End If


            Else
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then
                    Dim dtRAchk As DataTable = objAdvDl.GetApprovedRABills(Val(hdProjNo.Value), Val(hdWONo.Value), 0)
                    Common.BindDropDown(ddlRabill, dtRAchk, "raBill_Srno", "ra_Billno", 0, 0)
                End If
                Me.liExecutedby.Visible = False
                Dim dtadv1 As New DataTable
                Dim oWOH As New WOHeader(Val(hdWONo.Value))
                oWOH.BindWOHeader()
                hdExecby.Value = oWOH.WoContractor
            End If

            ' Both collapsible panels are opened on the server and in their client state, so the
            ' summary and the entry area are visible after a reset.
            CollapsiblePanelExtenderSummary.Collapsed = False
            CollapsiblePanelExtenderSummary.ClientState = False
            CollapsiblePanelExtenderEntry.Collapsed = False
            CollapsiblePanelExtenderEntry.ClientState = False
            ' Recomputed after the executed-by value is final, so the balance labels match the
            ' current contractor.
            GetPaymentAmount()
            Txt_Amt.Text = ""
            Txt_Nar.Text = ""
            Txt_Remark.Text = ""
            ddlFilter.SelectedValue = 0
            ddlBank.SelectedValue = 0
            ddlDebitCreditType.Items.Clear()
            imgbtnSave.Enabled = True
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "myScript", "setExecBy();", True)


        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reselecting an RA bill only recomputes the billed, paid and balance labels; Save relies on
    ''' lbl_BalBillAmt_ra.
    ''' </summary>
    Protected Sub ddlRabill_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlRabill.SelectedIndexChanged
        Try
            GetPaymentAmount()

        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The filter rows are set up only once a work order is chosen. Without one the user gets an
    ''' error and the chosen dropdowns are re-initialised on the client.
    ''' </summary>
    Protected Sub ddlFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlFilter.SelectedIndexChanged
        Try
            If Val(hdWONo.Value) <> 0 Then
                FillExecby()
            Else
                ShowMessage("Please Select Work Order", "error")
                ScriptManager.RegisterClientScriptBlock(Page, Me.GetType(), "scr", "javascript:SetChosen();", True)
            End If
        Catch ex As Exception
            Dim strAddInfo As New System.Text.StringBuilder
            strAddInfo.Append("User=" & Session("username"))
            strAddInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAddInfo.ToString)
        End Try
    End Sub

    Protected Sub imgbtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnSave.Click

        Try
            Dim intAdvancetkn As Integer = 0
            Dim dtvoucher As New DataTable
            ' Without a session user nothing is validated or saved.
            If Not IsNothing(Session("username")) Then
                Dim strRaBillText As String = ""
                Dim RaBillNo As Long = 0

                ' When the executed-by row is visible, a contractor must be picked before any
                ' voucher is saved.
                If liExecutedby.Visible And Val(hdExecby.Value) = 0 Then
                    ShowMessage("Please Select Executed by Contractor For Open Work Order", "error")
                    Exit Sub
                End If

                Dim intCredit As Integer
                Dim intVType As Integer
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Debit Then '1
                    intVType = AdvanceDebitFilters.Debit
                    Dim objWo As New WOHeader(Val(hdWONo.Value))
                    objWo.Refresh()
                    ' A debit may not exceed balance plus total retention, net retention and other
                    ' securities. Balance 5000, retention 1000, net retention 500 and securities 0
                    ' allow up to 6500, so 7000 is rejected.
                    If objWo.GetWO_Balance() + objWo.WO_Tot_Retention + objWo.NetRetention + objWo.OtherSecurities < Val(Txt_Amt.Text) Then
                        ShowMessage("This debit is higher than the work balance amount", "error")
                        Exit Sub
                    End If
                End If
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Credit Then  '2
                    intVType = AdvanceDebitFilters.Credit
                    Dim objWo As New WOHeader(Val(hdWONo.Value))
                    objWo.Refresh()
                    ' A credit must be strictly below the balance. With a balance of 5000, an
                    ' amount of 5000 is rejected and 4999 passes.
                    If Val(Txt_Amt.Text) >= objWo.GetWO_Balance() Then
                        ShowMessage("This credit is higher or equal to the work order balance amount", "error")
                        Exit Sub
                    End If
                End If
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Advance_Sanction Then '3
                    intVType = AdvanceDebitFilters.Advance_Sanction

                    Dim objWo As New WOHeader(Val(hdWONo.Value))
                    objWo.Refresh()
                    Dim intProjectNo As Integer = Val(hdProjNo.Value)
                    ' An advance sanction needs a matching process row for this user and project,
                    ' looked up with the arguments 14 and 213.
                    dtvoucher = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), 213)
                    If dtvoucher.Rows.Count = 0 Then
                        ShowMessage("You do not have authority to add Contractor Advance voucher.", "error")
                        Exit Sub
                    End If
                    If Val(Txt_Amt.Text) > objWo.GetAdvance_Max_Allowed(intProjectNo) Then
                        ShowMessage("This Advance should less than maximum allowed advance.", "error")
                        Exit Sub
                    End If
                    If ddlBank.SelectedValue = "0" Then
                        ShowMessage("Select Bank Account", "error")
                        Exit Sub
                    End If
                End If

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Advance_Recovered Then '4
                    Dim dblamt As String = Nothing
                    Dim amt1 As String = Nothing
                    Dim valuesplit() As String = Nothing
                    Dim intAdvnacetaken As Integer = 0
                    ' The amount of the selected advance is taken from its display text: the text
                    ' is split on periods and the fourth and fifth pieces are joined with a
                    ' period. Text with fewer than five pieces throws, and the Catch shows the
                    ' exception message.
                    dblamt = ddladvanceTaken.SelectedItem.ToString

                    ' The "0" item ("Rs-0" or blank) counts as amount 0, so any positive recovery
                    ' fails the check below.
                    If ddladvanceTaken.SelectedValue <> 0 Then

                        Dim splitstring As Char() = {"."c}
                        valuesplit = dblamt.Split(splitstring)
                        amt1 = valuesplit(3) + "." + valuesplit(4)
                    Else
                        amt1 = "0"
                    End If
                    If Convert.ToDouble(Convert.ToDecimal(amt1)) < Convert.ToDouble(Txt_Amt.Text) Then
                        ShowMessage("Advance Recover Amount is greater than Balance Amount", "error")
                        Exit Sub
                    End If


                    intVType = AdvanceDebitFilters.Advance_Recovered
                    intAdvancetkn = ddladvanceTaken.SelectedValue

                    ' The work order is loaded with the chosen advance id, so the current balance
                    ' checked below refers to that advance.
                    Dim objWo As New WOHeader(Val(hdWONo.Value), Val(intAdvancetkn))
                    objWo.Refresh()
                    Dim dblAdvAmt As Double = objWo.GetAdvance_Current_Balance

                    ' The magnitude is compared, so a negative entry is checked the same way as
                    ' its positive value.
                    If Math.Abs(Val(Txt_Amt.Text)) > dblAdvAmt Then
                        ShowMessage("This Recovery is Higher to the Balance Advance amount", "error")
                        Exit Sub
                    End If
                    If Val(intAdvancetkn) = 0 Then
                        ShowMessage("Please select the Advance for recovery", "error")
                        Exit Sub
                    End If

                End If
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Retention_Release Then '5
                    intVType = AdvanceDebitFilters.Retention_Release

                    Dim objWo As New WOHeader(Val(hdWONo.Value))
                    objWo.Refresh()
                    ' A retention release may not exceed net retention plus the unbilled debit
                    ' balance. With 3000 and 500, the most that can be released is 3500.
                    If Val(Txt_Amt.Text) > objWo.NetRetention + objWo.Debit_UnBilled_Balance Then
                        ShowMessage("Cannot release more retention than balance retention with advance balance and debit notes present against the work order.", "error")
                        Exit Sub
                    End If
                    If ddlBank.SelectedValue = "0" Then
                        ShowMessage("Select Bank Account", "error")
                        Exit Sub
                    End If
                End If
                If ddlFilter.SelectedValue = AdvanceDebitFilters.Other_Securities Then '6
                    intVType = AdvanceDebitFilters.Other_Securities
                End If

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Material_Advance Then  '13
                    intVType = AdvanceDebitFilters.Material_Advance
                    If Val(hdExecby.Value) <= 0 Then
                        ShowMessage("Please Select Registered Supplier", "error")
                        Exit Sub
                    End If
                    intCredit = Val(hdExecby.Value)
                End If

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Then  '7
                    ' Same rights lookup as Advance_Sanction, with 215 in place of 213.
                    dtvoucher = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), 215)

                    If dtvoucher.Rows.Count = 0 Then
                        ShowMessage("YYou do not have right to add Payment Release Advice voucher.", "error")
                        Exit Sub
                    End If

                    intVType = AdvanceDebitFilters.Payment_Release_Advice

                    If ddlRabill.SelectedValue = "0" Then
                        ShowMessage("Please Select ra Bill", "error")
                        Exit Sub
                    End If

                    ' Compares with the RA balance label from the last GetPaymentAmount call, not
                    ' with a fresh database figure.
                    If Val(Txt_Amt.Text) > Val(lbl_BalBillAmt_ra.Text) Then
                        ShowMessage("Amount Realease Can not greater than billed Amount", "error")
                        Exit Sub
                    End If

                    If ddlBank.SelectedValue = "0" Then
                        ShowMessage("Please Select Bank", "error")
                        Exit Sub
                    End If
                    ' RaBillNo stays 0 for every filter except Payment_Release_Advice.
                    RaBillNo = ddlRabill.SelectedValue
                End If

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Invoice Then  '16
                    intVType = AdvanceDebitFilters.Invoice
                End If

                ' The credit party is the executed-by contractor when one is set, otherwise the
                ' work order contractor.
                If Val(hdExecby.Value) = 0 Then
                    intCredit = hdContractor.Value
                Else
                    intCredit = Val(hdExecby.Value)

                End If

                ' Debit, Advance_Recovered, Payment_Release_Advice and Invoice are stored as
                ' negative amounts. An entry of 1500 becomes -1500 and is written back into the
                ' textbox, so the insert below reads the negated value. The other types stay
                ' positive.
                If (ddlFilter.SelectedValue = AdvanceDebitFilters.Debit Or ddlFilter.SelectedValue = AdvanceDebitFilters.Advance_Recovered Or ddlFilter.SelectedValue = AdvanceDebitFilters.Payment_Release_Advice Or ddlFilter.SelectedValue = AdvanceDebitFilters.Invoice) And Val(Txt_Amt.Text) > 0 Then
                    Txt_Amt.Text = -Val(Txt_Amt.Text)
                End If

                Dim objadv As New AdvanceAndDebitDL
                Dim vDate As String = txtDate.Text
                Dim intBank As Integer = 0
                Dim intDrGrp As Integer = 0
                Dim intDrCrGrp As Integer

                If ddlBank.SelectedValue <> "" Then
                    intBank = ddlBank.SelectedValue
                End If

                ' An empty type list, as left by filters without a type, saves type 0.
                If ddlDebitCreditType.SelectedValue = "" Then
                    intDrCrGrp = 0
                Else
                    intDrCrGrp = ddlDebitCreditType.SelectedValue
                End If

                Dim strv As List(Of String)
                ' The first item of the returned list is used as the key of the new voucher for
                ' the detail row, and the second as the voucher number shown to the user.
                strv = objadv.ContVoucher_Insert(0, intVType, vDate, Val(hdContractor.Value), "", Val(Txt_Amt.Text), Txt_Nar.Text.Trim, Val(hdWONo.Value), 0, 0, Txt_Remark.Text.Trim, Val(hdProjNo.Value), Session("username"), intCredit, intDrCrGrp, intBank, RaBillNo, intAdvancetkn)

                If ddlFilter.SelectedValue = AdvanceDebitFilters.Invoice Then
                    ' An invoice also gets a detail row carrying the same negated amount, the
                    ' chosen tax scheme and the SAC code.
                    objadv.ContVoucherDetail_Insert(CInt(strv.Item(0)), 0, Val(Txt_Amt.Text), 0, 0, Val(ddlTaxScheme.SelectedValue), txtSacCode.Text)
                End If
                ShowMessage("Record Saved Successfully!!! Voucher No is " + strv.Item(1), "success")
                ' Blocks a second save of the same entry; imgbtnNew_Click enables the button
                ' again.
                imgbtnSave.Enabled = False

            End If
            ' Runs after a save and also when there is no session user, but not after an Exit Sub.
            imgbtnSave.Visible = True
        Catch ex As Exception
            ' Unlike the other handlers, Save shows the exception message to the user and does not
            ' log it through ExceptionHandler.
            ShowMessage(ex.Message.ToString, "error")
        End Try
    End Sub
#End Region


End Class
