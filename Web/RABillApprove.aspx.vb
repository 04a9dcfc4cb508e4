' Lets a user load one RA bill's line items into a paged grid, see its computed amounts and stored
' totals, and approve it once they pass a rights check. Two shared JSON page methods return
' work-order and RA-bill lists. The server code only reads the selection from the hidden fields
' hdProjNo, hdWONO and hdWONORABillNo. BindGrid is the hub: it fills the grid, the totals boxes,
' hdRef and hdfStatus, and stores a per-line tax breakdown in ViewState("dtTemp") for
' gvWorkOrder_RowDataBound to read while the grid binds. btnApprove_Click then relies on hdRef,
' hdfStatus and the grid rows left by an earlier BindGrid.
Imports System.Data
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports System.Text.RegularExpressions
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft

Partial Public Class RABillApprove
    Inherits PageBase

#Region "member variables"
    Dim oblSearchBl As New SearchBL()
    ''' <summary>
    ''' Script text gathered during the request; Page_PreRender appends SetChosen() to it and
    ''' registers the whole string as one startup script.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
#End Region

#Region "Page Event Handlers"

    ''' <summary>
    ''' Runs on every request, async postbacks included, so SetChosen() is re-run after each partial
    ''' update. Registration uses the fixed key "ajax", so this script is emitted once per request.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript &= "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' The pager index is reset to 1 only on the first GET. hdGUID and hdDocTypeID are rewritten on
    ''' every request, so client-side changes to them do not survive a postback.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ViewState("PagerPageIndex") = 1
            End If
            hdGUID.Value = SessionManager.GUID
            hdDocTypeID.Value = 3
        Catch ex As Exception
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            addinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addinfo.ToString)
        End Try
    End Sub

#End Region

#Region "WebMethod"
    ''' <summary>
    ''' Shared, so it can use only SessionManager and new objects, not page controls. It returns a
    ''' JSON string built by hand. On success Data is the first table serialized as an array of row
    ''' objects. On failure ErrorDesc is the exception message, serialized so that quotes in it stay
    ''' valid JSON. Because the return type is String, the client receives this text as a string
    ''' value and must parse it again.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetWONO(ByVal projNo As Integer) As String
        Try
            Dim dtWorkOrder As New DataSet
            Dim SearchBL As SearchBL = New SearchBL
            ' Only projNo and the session GUID come from the caller; the other arguments are
            ' fixed.
            dtWorkOrder = SearchBL.GetWorkOrderListFromWODetailUC(0, 0, projNo, "", SessionManager.GUID)
            Return "{""Result"":""Success"",""Data"":" + Newtonsoft.Json.JsonConvert.SerializeObject(dtWorkOrder.Tables(0)) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + Newtonsoft.Json.JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Same success/error envelope as GetWONO, but the data comes straight from RABillDL for the
    ''' given project, work order and Checked flag.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GetWONOANDRABillNo(ByVal projNo As Integer, ByVal WONo As Integer, ByVal Checked As Integer) As String
        Try
            Dim RABill As New RABillDL
            Dim dtTable As New DataTable
            dtTable = RABill.GetWONOAndRABillNO(projNo, WONo, Checked)
            Return "{""Result"":""Success"",""Data"":" + Newtonsoft.Json.JsonConvert.SerializeObject(dtTable) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + Newtonsoft.Json.JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function
#End Region
#Region "Show Message"
    ''' <summary>
    ''' Shows a popup through client script. The title comes from the ModuleName app setting; if
    ''' that setting is missing, String.Format writes an empty title.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim strModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside a single-quoted JavaScript string. Backslashes are doubled
        ' so they display literally, and line breaks and apostrophes are removed because either
        ' would end the literal.
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces are String.Format escapes that produce the literal braces of the object
        ' passed to swal.
        Dim strScript As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", strModuleName, Message, MessageType)
        Dim strScriptBuilder As StringBuilder = New StringBuilder
        strScriptBuilder.Append("<script language='javascript'>")
        strScriptBuilder.Append(strScript)
        strScriptBuilder.Append("</script>")
        ' The script tags are added by hand because addScriptTags is False. The key "showMessage"
        ' is fixed, so only the first message registered in a request is shown.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", strScriptBuilder.ToString, False)
    End Sub
#End Region

#Region "Exception handling"

    ''' <summary>
    ''' Logs through Services.ErrorHandlingService with "RABillApprove" placed directly before the
    ''' user text, with no separator. If logging itself throws, the error is written raw into the
    ''' response instead.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                addinfo.Append("; Additional Info=" + strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "RABillApprove" + addinfo.ToString())
        Catch exp As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exp.ToString())
        End Try
    End Sub

#End Region

#Region "Custom Method"
    ''' <summary>
    ''' Loads one page of bill lines and derives display amounts for each line. It builds the tax
    ''' breakdown table, binds the grid and pager, then fills the material amount and totals boxes
    ''' and opens the result panels. Every step sits in one Try, so an exception partway leaves the
    ''' controls only partly updated.
    ''' </summary>
    Private Sub BindGrid()
        Try
            Dim oCon As Integer   'Declare Variable
            Dim WANo As Integer
            Dim pages As Integer
            Dim ProjNo As Integer
            Dim oDataSet As DataSet
            Dim oRABillDL As New RABillDL()
            ProjNo = Val(hdProjNo.Value)
            Dim nLoop As Integer
            ' Converts the pager's current page into the page number passed to the data layer by
            ' subtracting the pager's offset property.
            nLoop = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' Val turns an empty or non-numeric hidden-field value into 0. Table 0 holds the lines
            ' and table 1 holds the total record count.
            oDataSet = oRABillDL.GetRABillDetails(nLoop, GridViewPager.PagerDataContainerSize, Val(hdWONORABillNo.Value), ProjNo, Val(hdWONO.Value), SessionManager.GUID) 'Get WorkOrder Record
            oCon = 0
            ' oCon stays 0 when table 1 has no rows, which gives zero pages below.
            If Not oDataSet.Tables(1) Is Nothing Then
                If oDataSet.Tables(1).Rows.Count > 0 Then
                    oCon = CType(oDataSet.Tables(1).Rows(0).Item(0), Integer)
                End If
            End If
            GridViewPager.Visible = False
            If oDataSet IsNot Nothing Then
                If oDataSet.Tables(0).Rows.Count > 0 Then
                    ' Columns added without a type are String columns, so the Decimal results
                    ' below are stored as text.
                    oDataSet.Tables(0).Columns.Add("PAmt")
                    oDataSet.Tables(0).Columns.Add("PREVRET")
                    oDataSet.Tables(0).Columns.Add("WCAMT")
                    oDataSet.Tables(0).Columns.Add("WCRET")
                    oDataSet.Tables(0).Columns.Add("WCWCT")
                    oDataSet.Tables(0).Columns.Add("WCSTAX")
                    oDataSet.Tables(0).Columns.Add("STReceiver")
                    oDataSet.Tables(0).Columns.Add("WCNETAMT")
                    For Each row As DataRow In oDataSet.Tables(0).Rows
                        Dim PqtyPer, PqtyPerr, WCAmt, RetPer, TaxPer, STPR, STPP, STPReceiver, NetCurPAmt As Decimal
                        ' A null PQTY is treated as 0 and also written back as 0, so the grid
                        ' shows 0 instead of a blank.
                        If row("PQTY") IsNot Nothing And Not IsDBNull(row("PQTY")) Then
                            PqtyPerr = row("PQTY")
                        Else
                            PqtyPerr = 0
                            row("PQTY") = 0
                        End If
                        ' PAmt is PQTY × Rate × Ps_Percent / 100; for example 10 × 50 × 80 / 100 =
                        ' 400.
                        PqtyPer = (PqtyPerr * row("Rate") * row("Ps_Percent")) / 100
                        ' PREVRET is Retaintion percent of PAmt: with Retaintion 5, 400 × 5 × 0.01
                        ' = 20.
                        RetPer = (PqtyPer * row("Retaintion")) * 0.01
                        ' Current work amount is Qty_completed × Rate × Ps_Percent / 100; for
                        ' example 20 × 50 × 80 × 0.01 = 800.
                        WCAmt = (row("Qty_completed") * row("Rate") * row("Ps_Percent")) * 0.01
                        ' TaxPer holds Retaintion percent of the current amount: 800 × 5 × 0.01 =
                        ' 40, stored in WCRET.
                        TaxPer = (WCAmt * row("Retaintion")) * 0.01
                        ' Two percentages are applied, hence 0.0001: with Work_tax 4 and
                        ' VAT_On_Per 50, 800 × 4 × 0.0001 × 50 = 16.
                        STPR = (WCAmt * row("Work_tax")) * 0.0001 * row("VAT_On_Per")
                        ' Provider share of service tax: with Service_Tax 10, Per_Provider 50 and
                        ' ST_On_Per 100, 800 × 0.1 × 0.5 × 1 = 40.
                        STPP = (WCAmt * (row("Service_Tax") / 100) * (row("Per_Provider") / 100)) * (row("ST_On_Per") / 100)
                        ' Same formula using Per_Receiver; this amount is shown but is not added
                        ' to the net.
                        STPReceiver = (WCAmt * (row("Service_Tax") / 100) * (row("Per_Receiver") / 100)) * (row("ST_On_Per") / 100)
                        ' Net is the current amount minus retention plus STPR and STPP: 800 − 40 +
                        ' 16 + 40 = 816. Other_Amt is left out here even though WCAMT includes it.
                        ' A DBNull in any field used here makes the late-bound arithmetic throw,
                        ' which ends BindGrid in its Catch.
                        NetCurPAmt = WCAmt - ((WCAmt * row("Retaintion")) * 0.01) + STPR + STPP
                        row("PAmt") = PqtyPer
                        row("PREVRET") = RetPer
                        row("WCAMT") = WCAmt + row("Other_Amt")
                        row("WCRET") = TaxPer
                        row("WCWCT") = STPR
                        row("WCSTAX") = STPP
                        row("STReceiver") = STPReceiver
                        row("WCNETAMT") = NetCurPAmt
                    Next
                    If oDataSet.Tables(0).Rows.Count > 0 Then
                        Dim dtTemp As New DataTable
                        'Add Colums to DataTable   
                        dtTemp.Columns.Add("WC_Id", GetType(Integer))
                        dtTemp.Columns.Add("TaxScheme_Name", GetType(String))
                        dtTemp.Columns.Add("Tax_Amt", GetType(Double))
                        dtTemp.Columns.Add("ProviderTax_Amt", GetType(Double))
                        dtTemp.Columns.Add("ReceiverTax_Amt", GetType(Double))
                        For Each row As DataRow In oDataSet.Tables(0).Rows
                            If row("Tax_Scheme_Name").ToString() <> "" Then
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T1_Name").ToString(), Convert.ToDouble(row("T1_Amt")), Convert.ToDouble(row("ProviderT1_Amt")), Convert.ToDouble(row("ReceiverT1_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T2_Name").ToString(), Convert.ToDouble(row("T2_Amt")), Convert.ToDouble(row("ProviderT2_Amt")), Convert.ToDouble(row("ReceiverT2_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T3_Name").ToString(), Convert.ToDouble(row("T3_Amt")), Convert.ToDouble(row("ProviderT3_Amt")), Convert.ToDouble(row("ReceiverT3_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T4_Name").ToString(), Convert.ToDouble(row("T4_Amt")), Convert.ToDouble(row("ProviderT4_Amt")), Convert.ToDouble(row("ReceiverT4_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T5_Name").ToString(), Convert.ToDouble(row("T5_Amt")), Convert.ToDouble(row("ProviderT5_Amt")), Convert.ToDouble(row("ReceiverT5_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T6_Name").ToString(), Convert.ToDouble(row("T6_Amt")), Convert.ToDouble(row("ProviderT6_Amt")), Convert.ToDouble(row("ReceiverT6_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T7_Name").ToString(), Convert.ToDouble(row("T7_Amt")), Convert.ToDouble(row("ProviderT7_Amt")), Convert.ToDouble(row("ReceiverT7_Amt")))
                                dtTemp.Rows.Add(Convert.ToInt32(row("WC_Id")), row("T8_Name").ToString(), Convert.ToDouble(row("T8_Amt")), Convert.ToDouble(row("ProviderT8_Amt")), Convert.ToDouble(row("ReceiverT8_Amt")))
                            End If
                        Next
                        ' Stored before DataBind below, because gvWorkOrder_RowDataBound reads
                        ' this table while each row is bound.
                        ViewState("dtTemp") = dtTemp
                    End If

                    ' The pager's record count comes from table 1, not from the number of rows on
                    ' this page.
                    GridViewPager.PagerRecordCount = oCon
                    gvRABillBrowse.DataSource = oDataSet.Tables(0)
                    gvRABillBrowse.DataBind()
                    ' Makes the header render inside a thead section.
                    gvRABillBrowse.HeaderRow.TableSection = TableRowSection.TableHeader

                    Dim PageCount As Double
                    ' Page count is rounded up: 45 records at 20 per page gives 2.25, so 3 pages.
                    ' A page size of 0 makes this Decimal division throw.
                    PageCount = CDec(oCon) / GridViewPager.PagerDataContainerSize
                    pages = Math.Ceiling(PageCount)

                    GridViewPager.PagerMaxPageIndex = Math.Ceiling(PageCount)
                    GridViewPager.Visible = True

                    WANo = 0
                    ' The first line's contno becomes the reference that btnApprove_Click passes
                    ' to ApproveRABill.
                    hdRef.Value = oDataSet.Tables(0).Rows(0)("contno")
                Else
                    ' With no lines the grid is emptied, the pager stays hidden, and hdRef keeps
                    ' its earlier value.
                    gvRABillBrowse.DataSource = Nothing
                    gvRABillBrowse.DataBind()
                End If
            End If

            Dim MatAmt As Decimal
            Dim dt As New DataTable
            ' MatAmt stays 0 when no row comes back.
            dt = oRABillDL.GetMatAmtForRABill(Val(hdWONORABillNo.Value))
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    Dim strVal As Decimal
                    ' Formatting with F2 and converting back rounds MatAmt to two decimals before
                    ' it is used in NET.
                    strVal = String.Format("{0:F2}", dt.Rows(0)("MatAmt"))
                    MatAmt = strVal
                    txtMaterialComposite.Text = MatAmt
                End If
            End If

            Dim dtTotal As New DataTable
            ' All totals come from the first returned row, and each is shown with two decimals.
            dtTotal = oRABillDL.GetTotals(ProjNo, Val(hdWONORABillNo.Value))
            If dtTotal IsNot Nothing Then
                If dtTotal.Rows.Count > 0 Then
                    txtTotalAmount.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Tot_amt"))
                    txtRetentino.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Ret_Amt"))
                    txtSTax.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Service_Tax"))
                    txtSTaxReceiver.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Service_Tax_Receiver"))
                    txtAdvRec.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Advance_Recovery"))
                    txtOthers.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Others"))
                    txtRemarks.Text = dtTotal.Rows(0)("Remark").ToString().Trim()
                    txtVAT.Text = String.Format("{0:F2}", dtTotal.Rows(0)("WCT_Amt"))
                    txtCredit.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Credits"))
                    txtDebit.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Debits"))
                    txtLessTDS.Text = String.Format("{0:F2}", dtTotal.Rows(0)("TDS_Amt"))
                    txtLessWctTds.Text = String.Format("{0:F2}", dtTotal.Rows(0)("WCT_TDS_Amt"))
                    txtMaterialBillCredit.Text = String.Format("{0:F2}", dtTotal.Rows(0)("mbill_amt"))
                    txtPTax.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Provider_Tax"))
                    Dim NET As Decimal
                    ' Net = Tot − Ret − Others + Credits − Debits + Advance_Recovery + WCT_Amt +
                    ' Service_Tax + MatAmt − TDS − WCT_TDS − Provider_Tax. Receiver_Tax and
                    ' mbill_amt are shown but not included. For example, 1000 − 50 + 20 + 40 − 10
                    ' − 5 − 40 = 955.
                    NET = Convert.ToDecimal((((dtTotal.Rows(0)("Tot_Amt") - dtTotal.Rows(0)("Ret_Amt") - dtTotal.Rows(0)("Others") + dtTotal.Rows(0)("Credits") - dtTotal.Rows(0)("Debits") + dtTotal.Rows(0)("Advance_Recovery") + dtTotal.Rows(0)("WCT_Amt") + dtTotal.Rows(0)("Service_Tax") + MatAmt) - dtTotal.Rows(0)("TDS_Amt") - dtTotal.Rows(0)("WCT_TDS_Amt")) - dtTotal.Rows(0)("Provider_Tax")))
                    txtNetAmount.Text = String.Format("{0:F2}", NET)
                    txtRTax.Text = String.Format("{0:F2}", dtTotal.Rows(0)("Receiver_Tax"))
                    ' Any Is_Approved value other than 0 is shown as Approved. hdfStatus carries
                    ' the raw value to btnApprove_Click.
                    lblStatus.Text = If(dtTotal.Rows(0)("Is_Approved") = 0, "UnApproved", "Approved")
                    hdfStatus.Value = dtTotal.Rows(0)("Is_Approved")
                    txtDate.Text = dtTotal.Rows(0)("Date")
                    txtDueDate.Text = dtTotal.Rows(0)("Due_Date")
                End If
            End If

            ' Shows the results, collapses the filter section, and expands the result and update
            ' sections.
            divGrid1.Visible = True
            gvRABillBrowse.Visible = True
            pnlApproveContent.Visible = True
            CollapsiblePanelExtenderFilter.Collapsed = True
            CollapsiblePanelExtenderFilter.ClientState = True
            CollapsiblePanelExtenderResult.Collapsed = False
            CollapsiblePanelExtenderResult.ClientState = False
            CollapsiblePanelExtenderUpdateStatus.Collapsed = False
            CollapsiblePanelExtenderUpdateStatus.ClientState = False
        Catch ex As Exception
            Dim StrAddlInfo As New StringBuilder
            StrAddlInfo.Append("User=" & Session("username"))
            StrAddlInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, StrAddlInfo.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fires once per grid row during DataBind in BindGrid. It uses ViewState("dtTemp"), so it
    ''' depends on that table being stored before the bind. For data rows it adds lblTotalTaxP into
    ''' Label9 and appends one four-cell row per matching tax entry to the row's tbldetailsTax
    ''' table. An exception is logged for that row only, and binding continues with the next row.
    ''' </summary>
    Protected Sub gvWorkOrder_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvRABillBrowse.RowDataBound
        Try
            Dim dt As DataTable
            Dim dtTemp As DataTable = CType(ViewState("dtTemp"), DataTable)
            dt = New DataTable
            If e.Row.RowType = DataControlRowType.DataRow Then

                ' When no line has a tax scheme, Label9 is not summed and no breakdown rows are
                ' added.
                If dtTemp.Rows.Count > 0 Then
                    Dim WCId As Label = CType(e.Row.FindControl("lblWcID"), Label)
                    Dim TotTaxP As Label = CType(e.Row.FindControl("lblTotalTaxP"), Label)
                    Dim TotTaxPAmount As Label = CType(e.Row.FindControl("Label9"), Label)
                    ' Both label texts are parsed as Double; empty or non-numeric text throws a
                    ' FormatException.
                    TotTaxPAmount.Text = Convert.ToString(Convert.ToDouble(TotTaxPAmount.Text) + Convert.ToDouble(TotTaxP.Text))
                    ' WCId.Text is placed straight into the filter expression, so it must be a
                    ' number. This Select only checks that a match exists; the LINQ query below
                    ' builds the table that is actually rendered.
                    Dim dr() As DataRow = dtTemp.Select("WC_Id =" & WCId.Text)
                    If dr.Length > 0 Then
                        Dim dtFilter As DataTable = dtTemp.AsEnumerable().Where(Function(r) r.Field(Of Integer)("WC_Id") = Convert.ToInt32(WCId.Text)).CopyToDataTable()
                        dt = dtFilter
                        Dim table As HtmlTable = CType(e.Row.FindControl("tbldetailsTax"), HtmlTable)
                        table.Attributes.Add("Class", "table-custom-class layout-column- table table-striped table-hover tbodyOverflow GridHorScroll")
                        For Each dRow As DataRow In dt.Rows
                            Dim row As New HtmlTableRow
                            Dim cell As HtmlTableCell
                            ' Cell order is scheme name, tax amount, provider tax, receiver tax;
                            ' all four cells get the same CSS classes.
                            For i As Integer = 1 To 4
                                cell = New HtmlTableCell
                                If (i = 1) Then
                                    cell.InnerText = dRow("TaxScheme_Name").ToString()
                                End If
                                If (i = 2) Then
                                    cell.InnerText = dRow("Tax_Amt").ToString()
                                End If
                                If (i = 3) Then
                                    cell.InnerText = dRow("ProviderTax_Amt").ToString()
                                End If
                                If (i = 4) Then
                                    cell.InnerText = dRow("ReceiverTax_Amt").ToString()
                                End If
                                cell.Attributes.Add("Class", "alignleft flex-25")
                                row.Cells.Add(cell)
                            Next
                            table.Rows.Add(row)
                        Next

                    End If
                End If
            End If
        Catch ex As Exception
            Dim StrAddlInfo As New StringBuilder
            StrAddlInfo.Append("User=" & Session("username"))
            StrAddlInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, StrAddlInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Approval is refused unless the rights lookup for the session user and project returns at
    ''' least one row. It also stops if the bill is already approved or if the grid has no rows.
    ''' </summary>
    Protected Sub btnApprove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApprove.Click
        Try
            Dim PSCheckB As DataTable
            PSCheckB = New DataTable
            PSCheckB = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), 38)

            If PSCheckB.Rows.Count = 0 Then
                ShowMessage("You do not have rights to Approve RA Bill.", "error")
                Exit Sub
            End If

            Dim oRABillDL As New RABillDL()
            Dim result As ArrayList = New ArrayList()
            ' hdfStatus was set by the last BindGrid. It is not refreshed after a successful
            ' approval, because the grid is not rebound here.
            If hdfStatus.Value = 1 Then
                ShowMessage("Bill Already Approved", "error")
            Else
                If gvRABillBrowse.Rows.Count > 0 Then
                    ' The amounts are read back from the text boxes. Text that Convert.ToDecimal
                    ' cannot parse throws, and the exception is logged by the Catch.
                    result = oRABillDL.ApproveRABill(hdRef.Value, 2, Val(hdProjNo.Value), Val(hdWONORABillNo.Value), Convert.ToDecimal(txtOthers.Text), Convert.ToDecimal(txtSTax.Text), Convert.ToDecimal(txtVAT.Text), Convert.ToDecimal(txtSTaxReceiver.Text), txtRemarks.Text, Session("username")) 'Approve the VoucherResult
                    ' result(0) selects the outcome. True means an error message in result(1). "2"
                    ' means a message that is cleaned before display. Anything else means success,
                    ' with the voucher in result(2).
                    If result(0) = True Then
                        Dim ff As String = System.Text.RegularExpressions.Regex.Replace(result(1), "[^A-Za-z0-9\-/]", " ")
                        ShowMessage("" + result(1).Trim + "", "error")
                    ElseIf result(0) = "2" Then
                        Dim count As Integer
                        Dim splitstr As String = System.Convert.ToString(result(1))
                        ' When the message contains a backslash, only the text before the first
                        ' line break is shown.
                        count = splitstr.Split("\"c).Length()
                        If (count > 1) Then
                            Dim msg As String = System.Convert.ToString(result(1)).Trim.Substring(0, System.Convert.ToString(result(1)).Trim.IndexOf(Environment.NewLine))
                            ' Replaces every character other than letters, digits, hyphen and
                            ' slash with a space, so the text fits inside ShowMessage's script
                            ' literal.
                            Dim strItemName1 As String = System.Text.RegularExpressions.Regex.Replace(msg, "[^A-Za-z0-9\-/]", " ")
                            ShowMessage("" & strItemName1 & "", "error")
                        Else
                            Dim strItemName As String = System.Text.RegularExpressions.Regex.Replace(result(1), "[^A-Za-z0-9\-/]", " ")
                            ShowMessage("" & strItemName & "", "error")
                        End If
                    Else
                        ShowMessage("" & "Voucher " & result(2) & " Approved Successfully", "success")
                        ' The budget-consumed record is added only on the success path, after
                        ' approval.
                        oRABillDL.AddRABillBudgetConsumed(Val(hdWONORABillNo.Value), Session("username"), Session("CompName")) ' Add RABill Budget Consumed
                    End If
                Else
                    ShowMessage("Data Not Present. RABill Not Approved", "error")
                End If
            End If
        Catch ex As Exception
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            addinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addinfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the pager asks for a new page. It resets the edit row, then rebinds through
    ''' BindGrid.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer

        Try
            gvRABillBrowse.EditIndex = -1
            BindGrid()
            ' HeaderRow exists only when the bind produced rows. With an empty grid this line
            ' throws, and the exception is logged by the Catch.
            gvRABillBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            addinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addinfo.ToString)
        End Try
    End Sub

#Region "Refresh Button"
    ''' <summary>
    ''' Resets the page size and goes to the first page before binding. BindGrid runs before
    ''' PopulatePager so that PagerRecordCount and PagerMaxPageIndex are already set.
    ''' </summary>
    Private Sub InitialGridBind()
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            addinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addinfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing while the first RA bill entry is selected.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgbtnRefresh.Click
        Try

            If ddlRABillNo.SelectedIndex <> 0 Then
                ' The approve panel and grid are cleared first. BindGrid makes the panel visible
                ' again only if it reaches its last steps without an exception.
                pnlApproveContent.Visible = False
                gvRABillBrowse.DataSource = Nothing
                gvRABillBrowse.DataBind()
                BindGrid()
                ' The header is moved into thead only when rows exist, because HeaderRow is
                ' Nothing for an empty grid.
                If gvRABillBrowse.Rows.Count > 0 Then
                    gvRABillBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                End If
            End If

        Catch ex As Exception
            Dim addinfo As New StringBuilder
            addinfo.Append("User=" & Session("username"))
            addinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, addinfo.ToString)
        End Try
    End Sub
#End Region
End Class
