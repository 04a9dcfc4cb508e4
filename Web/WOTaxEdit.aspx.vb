' Lists the detail lines of a work order within a date range, lets the user edit each checked
' line's VAT and ST percentages, tax scheme, quantity and rate, and saves them with budget totals
' grouped per budget head; it also edits the work order's header accounts and labour percentages.
' The project, contractor and work order come from the hidden fields hdProjNo, hdContractor and
' hdWONo, which every load and save reads. Refresh binds the grid through InitialGridBind and
' BindGrid, then fills the header lists with FillDDList and selects the saved values with
' FillDDList_AsPerSavedAccounts, in that order. Saving lines goes from btnSave_Click through
' SaveData to the business layer, which also receives budget validation and consumption delegates.
Imports System.Data
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DataAccessLayer
Imports BusinessLogicLayer

Partial Public Class WOTaxEdit
    Inherits PageBase
    ''' <summary>
    ''' Script text registered once in PreRender; the shown code only appends the SetChosen call, so
    ''' each response re-runs that client function, partial postbacks included.
    ''' </summary>
    Private strRegisterClientScript As String = ""
    ''' <summary>
    ''' Reused holder: SaveData creates a new instance for each checked row, and btnSaveWO_Click
    ''' fills one with the header values.
    ''' </summary>
    Private objWOTEdit As HEntityFramework.WOTaxEdit
    Dim objWOTaxEditBL As New WOTaxEditBL
    Dim objWOTaxEditDL As New WOTaxEditDL

    Dim oblSearchBl As New SearchBL
    ''' <summary>
    ''' PreRender runs after the click handlers, so anything appended to strRegisterClientScript
    ''' during the request is still included here.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender

        strRegisterClientScript = strRegisterClientScript + "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub

    Protected Overrides Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not (IsPostBack) Then
                ' Seeds the pager index only on the first request; postbacks keep whatever
                ' ViewState holds.
                ViewState("PagerPageIndex") = 1
                ' The default range runs from 365 days back to tomorrow, so lines dated today fall
                ' inside it. The dd/MM/yyyy text is passed as is to GetWOTaxEdit in BindGrid.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-365), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(+1), "dd/MM/yyyy")
            End If

        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Central logger: the text sent on is "WOTaxEdit" followed directly by the user and the
    ''' caller's detail. If logging itself throws, the raw exception is written into the response
    ''' instead.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then
                strDetail.Append("; Additional Info=" & strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "WOTaxEdit" & strDetail.ToString())
        Catch exp As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exp.ToString())
        End Try
    End Sub

    ''' <summary> <c>ShowMessage</c>method to display message in sweet alerts</summary>
    ''' <param name="Message">Message to be shown</param>
    ''' <param name="MessageType">Type of message.[success/error]</param>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim strModuleName = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside a single-quoted JavaScript string, so backslashes are
        ' doubled and line breaks and apostrophes are removed; "Can't save" becomes "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces are literal braces for String.Format, producing an object literal holding
        ' title, text and type.
        Dim msg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", strModuleName, Message, MessageType)
        Dim sb As New System.Text.StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(msg)
        sb.Append("</script>")
        ' Script tags are added above, so addScriptTags is False; the fixed key lets only one
        ' message register per request.
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "showMessage", sb.ToString(), False)
    End Sub


    ''' <summary>
    ''' Resets the header lists to index 0, the "--Select--" item that FillDDList inserts even into
    ''' empty lists, and the WCT-on percentage to 0. The PF, ESI, cess and title boxes are left
    ''' unchanged.
    ''' </summary>
    Private Sub clearWo()
        Try
            ddlSTScheme.SelectedIndex = 0
            ddlTDSAccount.SelectedIndex = 0
            ddlWCTAccount.SelectedIndex = 0
            ddlState.SelectedIndex = 0
            txtWCTOnPer.Text = 0

        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one save request from every checked grid row and returns the business layer's
    ''' response. If a row's scheme tax lookup comes back empty, it returns a failure before
    ''' anything is sent. It has no Try, so conversion errors surface in btnSave_Click's handler.
    ''' </summary>
    Private Function SaveData() As HEntityFramework.BaseResponse
        Dim objBudgetHeadUtilityDL As New BudgetUtility

        Dim del_ValidateBudget As HEntityFramework.delValidateBudgetMultiple
        Dim del_ConsumeBudget As HEntityFramework.delConsumeBudgetMultiple

        ' The business layer receives these as delegates so it can check and then draw down
        ' budgets itself when IsPrBgtUsed is set.
        del_ValidateBudget = New HEntityFramework.delValidateBudgetMultiple(AddressOf BudgetUtility.funValidateBudget)
        del_ConsumeBudget = New HEntityFramework.delConsumeBudgetMultiple(AddressOf BudgetUtility.funConsumeBudget)

        Dim IsPrBgtUsed As Boolean = False
        Dim intProjNo As Integer = 0
        ' Convert.ToInt32 throws on an empty or non-numeric project id, which aborts the whole
        ' save.
        intProjNo = Convert.ToInt32(hdProjNo.Value)

        Dim objBudgetServiceNew As New BudgetService.BudgetServices
        Dim budget_response As BudgetService.BudgetLockResponse = objBudgetServiceNew.GetBudgetConfig(intProjNo, True)
        ' Budget locking applies only when the config call succeeds and the lock mode is
        ' WorkOrder; a failed call leaves IsPrBgtUsed False.
        If budget_response.IsSuccess Then

            If budget_response.Use_BudgetLock = BudgetService.cBudgetLock.WorkOrder Then
                IsPrBgtUsed = True
            Else
                IsPrBgtUsed = False
            End If
        End If
        Dim baseResponse = New HEntityFramework.BaseResponse()
        Dim objWoTaxEdit As HEntityFramework.clsWOTaxEdit
        Dim decTotalTax As Decimal
        Dim strthissql As String = ""
        Dim intTaxSchemeID As Integer = 0
        Dim objListWoDetail As New List(Of HEntityFramework.WBSBudgetTrans)
        objWoTaxEdit = New HEntityFramework.clsWOTaxEdit()
        Dim objWbsBudgetTransInfo As HEntityFramework.WBSBudgetTrans
        Dim strbudgets As StringBuilder
        Dim strbudgetHeadId As String
        Dim strBudgetAmount As String

        Dim lblWODetailId As Label
        Dim ddlTaxScheme As DropDownList
        Dim txtSp As TextBox
        Dim hdnbugId As HiddenField, hdTaskNo As HiddenField, hdnRate As HiddenField
        Dim hdnRmDetailId As HiddenField, txtQuantity As TextBox, txtRate As TextBox, txtVatPer As TextBox, txtVatOnPer As TextBox, txtSTPer As TextBox, txtSTOnPer As TextBox, decTaxableAmt As Double, intCountCheck As Integer, decAllTax As Double, decST As Double, decSTOn As Double, decVatPer As Double, decVatOnPer As Double
        Dim hdnContracotrId As HiddenField
        Dim hdnLRM_Id As HiddenField
        Dim hdnConversion_Factor As HiddenField
        Dim hdnLabour As HiddenField
        Dim hdfUnit_Commercial As HiddenField
        Dim blnHeadFound As Boolean

        ' Unchecked rows contribute nothing, neither to the detail list nor to the budget totals.
        For Each row As GridViewRow In gvWoTaxEdit.Rows
            Dim chkeckbox As CheckBox = row.FindControl("cbSelect")
            If chkeckbox.Checked Then
                objWbsBudgetTransInfo = New HEntityFramework.WBSBudgetTrans()
                hdnContracotrId = CType(row.FindControl("hdfContractor_Id"), HiddenField)
                hdnLRM_Id = CType(row.FindControl("hdfLRM_Id"), HiddenField)
                hdnConversion_Factor = CType(row.FindControl("hdfConversion_Factor"), HiddenField)
                hdfUnit_Commercial = CType(row.FindControl("hdfUnit_Commercial"), HiddenField)
                hdnLabour = CType(row.FindControl("hdfLabour"), HiddenField)
                hdnRmDetailId = CType(row.FindControl("hdfRMDetail_Id"), HiddenField)
                hdnRate = CType(row.FindControl("hdfRate"), HiddenField)
                txtRate = CType(row.FindControl("txtRate"), TextBox)
                txtQuantity = CType(row.FindControl("txtQuantity"), TextBox)
                txtVatPer = CType(row.FindControl("txtVatPer"), TextBox)
                txtVatOnPer = CType(row.FindControl("txtVatOnPer"), TextBox)
                txtSTPer = CType(row.FindControl("txtSTPer"), TextBox)
                txtSTOnPer = CType(row.FindControl("txtSTOnPer"), TextBox)

                lblWODetailId = CType(row.FindControl("lblWODetailId"), Label)

                ddlTaxScheme = CType(row.FindControl("ddlTaxScheme"), DropDownList)
                txtSp = CType(row.FindControl("txtSpecifications"), TextBox)
                hdnbugId = CType(row.FindControl("hdfBudgetHeadId"), HiddenField)

                hdTaskNo = CType(row.FindControl("hdfTaskNo"), HiddenField)

                ' A blank percentage field counts as 0. Val reads the leading number, so "12abc"
                ' gives 12 and "abc" gives 0.
                If txtSTOnPer.Text.Trim = String.Empty Then
                    decSTOn = 0
                Else
                    decSTOn = Val(txtSTOnPer.Text)
                End If
                If txtVatOnPer.Text.Trim = String.Empty Then
                    decVatOnPer = 0
                Else
                    decVatOnPer = Val(txtVatOnPer.Text)
                End If

                If txtVatPer.Text.Trim = String.Empty Then
                    decVatPer = 0
                Else
                    decVatPer = Val(txtVatPer.Text)
                End If
                If txtSTPer.Text.Trim = String.Empty Then
                    decST = 0
                Else
                    decST = Val(txtSTPer.Text)
                End If

                ' The taxable amount is quantity times rate; for example 10 × 250 = 2500.
                decTaxableAmt = Val(Val(txtQuantity.Text) * Val(Val(txtRate.Text)))
                decAllTax = decTaxableAmt

                ' Each of the two taxes is a percentage applied to a percentage share, so amount ×
                ' pct × onPct / 10000. For 2500 with VAT 5 on 100 that gives 125, and ST 12 on 50
                ' gives 150, for 2775. Both terms use the untaxed 2500.
                decAllTax = decAllTax + (decAllTax * Val(decVatPer) * Val(decVatOnPer) * 0.0001) + (decAllTax * Val(decST) * Val(decSTOn) * 0.0001)
                decTotalTax = 0.0
                ' Scheme taxes are computed on the taxable amount alone, not on the
                ' VAT/ST-inclusive figure. The "--Select--" item passes scheme 0.
                Dim dtTax As DataTable = objWOTaxEditBL.CalculateTaxWODEdit(Convert.ToInt32(ddlTaxScheme.SelectedValue), decTaxableAmt)
                ' An empty result abandons the whole save, including rows already processed,
                ' because nothing has been sent yet.
                If dtTax.Rows.Count = 0 Then
                    baseResponse.ClientMessage = "Calculation Tax Failed"
                    baseResponse.IsSuccess = False
                    Return baseResponse
                Else
                    ' The scheme result carries up to eight tax columns, Tax_1 to Tax_8, and they
                    ' are summed. Val turns a DBNull or blank column into 0.
                    decTotalTax = Val(dtTax.Rows(0)("Tax_1")) + Val(dtTax.Rows(0)("Tax_2")) + Val(dtTax.Rows(0)("Tax_3")) + Val(dtTax.Rows(0)("Tax_4")) + Val(dtTax.Rows(0)("Tax_5")) + Val(dtTax.Rows(0)("Tax_6")) + Val(dtTax.Rows(0)("Tax_7")) + Val(dtTax.Rows(0)("Tax_8"))
                End If

                ' Continuing the example, scheme taxes of 100 make the row's budget charge 2875.
                decAllTax = decAllTax + Convert.ToDouble(decTotalTax)

                ' Converts the row's budget head id; an empty hidden value throws here.
                objWbsBudgetTransInfo.BudgetHeaderId = Convert.ToInt32(hdnbugId.Value)
                objWbsBudgetTransInfo.Amount = decAllTax
                ' Rows are grouped by budget head. The first row of a head adds its own object,
                ' and later rows add their amount to the existing entry. Two rows on head 7 for
                ' 2875 and 1000 leave one entry of 3875.
                If (objListWoDetail.Count = 0) Then
                    objListWoDetail.Add(objWbsBudgetTransInfo)
                Else
                    blnHeadFound = False
                    For headi As Integer = 0 To objListWoDetail.Count - 1
                        If (objListWoDetail(headi).BudgetHeaderId = Convert.ToInt32(hdnbugId.Value)) Then
                            objListWoDetail(headi).Amount = objListWoDetail(headi).Amount + decAllTax
                            blnHeadFound = True
                        End If
                    Next
                    If Not blnHeadFound Then
                        objListWoDetail.Add(objWbsBudgetTransInfo)
                    End If
                End If

                ' Reset for each row, so the value added below is 0 on every row.
                intCountCheck = 0
                ' The list carries no keys, so the receiver reads entries by position. Inserting
                ' or reordering an entry shifts every value after it.
                Dim arrList As ArrayList
                arrList = New ArrayList()

                arrList.Add(hdnLRM_Id.Value)
                arrList.Add(hdnLabour.Value)

                arrList.Add(hdnContracotrId.Value)
                arrList.Add(txtRate.Text)
                arrList.Add(0)
                arrList.Add(Val(0))
                arrList.Add(2)
                arrList.Add(0)
                arrList.Add(intCountCheck)
                arrList.Add(1)
                arrList.Add(Session("username").ToString.Trim)
                arrList.Add(hdnConversion_Factor.Value)
                arrList.Add(hdfUnit_Commercial.Value)
                arrList.Add("Rate Edited from Work Order Tax Edit")
                arrList.Add(Val(0))
                arrList.Add(Val(Val(ddlTaxScheme.SelectedValue)))
                arrList.Add(hdnRate.Value)
                objWOTEdit = New HEntityFramework.WOTaxEdit
                ' Unlike the Val-parsed figures above, CType on the detail id, quantity, rate and
                ' RM detail id throws on blank or non-numeric text, which ends the save.
                objWOTEdit.WODetail_Id = CType(lblWODetailId.Text, Integer)
                ' Blank tax fields are stored as 0, matching the values used in the budget
                ' calculation.
                objWOTEdit.VAT = CType(If(txtVatPer.Text.Trim = String.Empty, "0", txtVatPer.Text.Trim), Decimal)
                objWOTEdit.VATON = CType(If(txtVatOnPer.Text.Trim = String.Empty, "0", txtVatOnPer.Text.Trim), Decimal)
                objWOTEdit.ST = CType(If(txtSTPer.Text.Trim = String.Empty, "0", txtSTPer.Text.Trim), Decimal)
                objWOTEdit.STON = CType(If(txtSTOnPer.Text.Trim = String.Empty, "0", txtSTOnPer.Text.Trim), Decimal)
                objWOTEdit.User_Name = Session("username").ToString.Trim
                objWOTEdit.Comp_Name = CType(Session("CompName"), String)
                objWOTEdit.TrailType = 1
                objWOTEdit.Tax_Scheme_Id = CInt(Val(ddlTaxScheme.SelectedValue))
                objWOTEdit.Seq_No = ""
                objWOTEdit.Qty = CType(txtQuantity.Text, Decimal)
                objWOTEdit.Rate = CType(txtRate.Text, Decimal)
                objWOTEdit.RMDetail_Id = CType(hdnRmDetailId.Value, Integer)
                objWOTEdit.Specifications = txtSp.Text
                objWOTEdit.arrList = arrList
                ' The budget head id goes in as its raw hidden-field string.
                objWOTEdit.WB_Id = hdnbugId.Value
                ' TotalTax holds only the scheme taxes from CalculateTaxWODEdit; the VAT and ST
                ' amounts appear only in the budget amount.
                objWOTEdit.TotalTax = decTotalTax
                objWoTaxEdit.WODetailList.Add(objWOTEdit)

            End If
        Next

        strbudgetHeadId = ""
        strBudgetAmount = ""

        Dim strComma As String = ","
        strbudgets = New StringBuilder()
        Dim strAmount As StringBuilder = New StringBuilder()
        ' Builds two parallel comma-separated lists from the grouped heads. Heads 7 and 9 with
        ' 3875 and 500 give "7,9" and "3875,500", and position links each head to its amount.
        For loop1 As Integer = 0 To objListWoDetail.Count - 1
            strbudgets.Append(objListWoDetail(loop1).BudgetHeaderId).Append(strComma)
            strAmount.Append(objListWoDetail(loop1).Amount).Append(strComma)
        Next

        ' Strips the trailing comma. With no grouped heads, both strings stay empty.
        If strbudgets.Length > 0 Then
            strbudgetHeadId = strbudgets.ToString()
            strbudgetHeadId = strbudgetHeadId.Remove(strbudgetHeadId.LastIndexOf(","))
            strBudgetAmount = strAmount.ToString()
            strBudgetAmount = strBudgetAmount.Remove(strBudgetAmount.LastIndexOf(","))
        End If

        objWoTaxEdit.BudgetHeadId = strbudgetHeadId
        objWoTaxEdit.BudgetAmount = strBudgetAmount
        ' One call sends every edited line together with the budget strings, the delegates and the
        ' lock flag.
        baseResponse = objWOTaxEditBL.InsertUpdateWOTaxEdit(objWoTaxEdit, del_ValidateBudget, del_ConsumeBudget, IsPrBgtUsed)
        Return baseResponse
    End Function
    ''' <summary>
    ''' Loads the current pager page into the grid and sets up each row's editable controls. Errors
    ''' are logged and leave the grid as it was.
    ''' </summary>
    Private Sub BindGrid()
        Try
            Dim intPOAmendment As Integer = 0
            Dim dtPerResult As DataTable
            ' An empty PO_AMENDMENT counts as 0, and so does a config with no rows. The value
            ' decides below whether quantity and rate can be edited.
            dtPerResult = objWOTaxEditDL.GetPurchaseConfig(hdProjNo.Value)
            If dtPerResult.Rows.Count > 0 Then
                If (String.IsNullOrEmpty(Convert.ToString(dtPerResult.Rows(0)("PO_AMENDMENT")))) Then
                    intPOAmendment = 0
                Else
                    intPOAmendment = Convert.ToInt32(Convert.ToString(dtPerResult.Rows(0)("PO_AMENDMENT")))
                End If
            End If

            ' The start index passed to the data layer is the pager's current page minus the
            ' pager's page-number offset.
            Dim intStartIndex As Integer = (GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference)
            Dim dsResult As DataSet = objWOTaxEditDL.GetWOTaxEdit(intStartIndex, GridViewPager.PagerDataContainerSize, txtFromDate.Text, txtToDate.Text, Val(hdProjNo.Value), Val(hdContractor.Value), Val(hdWONo.Value))

            Dim TotalRowCount As Integer = 0
            ' The second result table holds the total record count used for paging. The first
            ' table holds the page rows.
            If Not dsResult.Tables(1) Is Nothing AndAlso dsResult.Tables(1).Rows.Count > 0 Then
                TotalRowCount = dsResult.Tables(1).Rows(0)(0) ' Count Result (for Paging)
            End If

            ' The pager stays hidden unless the page returns rows.
            GridViewPager.Visible = False
            If Not dsResult Is Nothing Then
                If dsResult.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = TotalRowCount
                    gvWoTaxEdit.DataSource = dsResult.Tables(0)
                    gvWoTaxEdit.DataBind()

                    For Each row As GridViewRow In gvWoTaxEdit.Rows
                        ' The row's saved scheme id is read from the hidden-style label
                        ' lblddlataxScheme, because the dropdown is filled only after binding.
                        Dim drpTaxScheme As DropDownList = row.FindControl("ddlTaxScheme")
                        Dim lblTaxSchme As Label = row.FindControl("lblddlataxScheme")
                        Dim hdnWODetailStatus As HiddenField
                        hdnWODetailStatus = row.FindControl("hdfWOdetailStatus")
                        Dim rateDL As New DataAccessLayer.RateMasterDL
                        Dim dt As New DataTable()
                        ' The scheme list is fetched again for every grid row.
                        dt = rateDL.GetTaxScheme(SessionManager.GUID)
                        drpTaxScheme.DataSource = dt
                        drpTaxScheme.DataTextField = dt.Columns("Tax_Scheme_Name").ToString
                        drpTaxScheme.DataValueField = dt.Columns("Tax_Scheme_Id").ToString
                        drpTaxScheme.DataBind()
                        ' The "--Select--" entry with value 0 sits first, so a saved scheme of 0
                        ' or blank selects it. An id missing from the list makes the SelectedValue
                        ' assignment throw, the catch logs it, and later rows keep their defaults.
                        drpTaxScheme.Items.Insert("0", New ListItem("--Select--", "0"))

                        drpTaxScheme.SelectedValue = Val(lblTaxSchme.Text)
                        ' The scheme can be changed only when the line's status is 0 or 2.
                        If Convert.ToInt32(hdnWODetailStatus.Value) = 2 Or Convert.ToInt32(hdnWODetailStatus.Value) = 0 Then
                            drpTaxScheme.Enabled = True
                        Else
                            drpTaxScheme.Enabled = False
                        End If

                        Dim txtQty As TextBox = row.FindControl("txtQuantity")
                        Dim txtRate As TextBox = row.FindControl("txtRate")

                        ' Quantity and rate are editable only when PO_AMENDMENT is 2 or 3 and the
                        ' line's status is 2; otherwise they are read-only.
                        If intPOAmendment = 2 Or intPOAmendment = 3 Then
                            If Convert.ToInt32(hdnWODetailStatus.Value) = 2 Then
                                txtQty.Enabled = True
                                txtRate.Enabled = True
                            Else
                                txtQty.Enabled = False
                                txtRate.Enabled = False
                            End If
                        Else
                            txtQty.Enabled = False
                            txtRate.Enabled = False
                        End If
                    Next
                    ' Places the header in a thead element. It has to be set after each bind and
                    ' postback because the grid rebuilds its rows.
                    gvWoTaxEdit.HeaderRow.TableSection = TableRowSection.TableHeader

                    gvWoTaxEdit.Visible = True
                    ' Page count is the ceiling of records ÷ page size; 45 records at 20 per page
                    ' gives 2.25, so 3 pages.
                    Dim dblPageCount As Double = Convert.ToDouble(Decimal.Divide(TotalRowCount, GridViewPager.PagerDataContainerSize))
                    Dim intPageCount As Integer = CInt(Math.Ceiling(dblPageCount))
                    GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(dblPageCount))
                    GridViewPager.Visible = True
                Else
                    gvWoTaxEdit.DataSource = Nothing
                    gvWoTaxEdit.DataBind()
                End If
            End If
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the work order header lists and percentage boxes from the business layer for the
    ''' current work order, project and contractor.
    ''' </summary>
    Private Sub FillDDList()
        Try
            Dim objsearch As New SearchDL
            Dim dtStates As New DataTable

            dtStates = objsearch.GetStatewiseRegNos(Val(hdContractor.Value))
            ' Each list is cleared before binding so repeated refreshes don't duplicate items.
            ' "--Select--" is inserted at index 0 even when no data comes back.
            ddlState.Items.Clear()
            If dtStates.Rows.Count > 0 Then
                ddlState.DataSource = dtStates
                ddlState.DataTextField = dtStates.Columns("State").ToString
                ddlState.DataValueField = dtStates.Columns("State_Id").ToString
                ddlState.DataBind()
                ddlState.Items.Insert("0", New ListItem("--Select--", "0"))

            Else
                ddlState.Items.Insert("0", New ListItem("--Select--", "0"))
            End If
            ' The WCT_OnPer request returns one row carrying the WCT, PF, ESI, insurance and
            ' labour cess percentages and the title. With no row, the boxes keep their current
            ' text.
            Dim dtTable As DataTable = objWOTaxEditBL.GetDDList("WCT_OnPer", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            If dtTable.Rows.Count > 0 Then
                txtWCTOnPer.Text = dtTable.Rows(0)("WCT_On_Per")
                txtPFEmplPer.Text = dtTable.Rows(0)("PF_EMPL_PER")
                txtPFEmprPer.Text = dtTable.Rows(0)("PF_EMPR_PER")
                txtESIEmployee.Text = dtTable.Rows(0)("ESI_EMPL_PER")
                txtESIEmployer.Text = dtTable.Rows(0)("ESI_EMPR_PER")
                txtInsuranceESI.Text = dtTable.Rows(0)("INSURANCE_PER")
                txtLabourCessOn.Text = dtTable.Rows(0)("LABOUR_CESS_ONPER")
                txtLabourCess.Text = dtTable.Rows(0)("LABOUR_CESS_PER")
                txtWoTitle.Text = dtTable.Rows(0)("WO_Title")
            End If
            ' The TDS and WCT account lists share the account_name and account_no columns; only
            ' the request key differs.
            dtTable = objWOTaxEditBL.GetDDList("TDC_Account", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            ddlTDSAccount.Items.Clear()
            If dtTable.Rows.Count > 0 Then
                ddlTDSAccount.DataSource = dtTable
                ddlTDSAccount.DataTextField = dtTable.Columns("account_name").ToString
                ddlTDSAccount.DataValueField = dtTable.Columns("account_no").ToString
                ddlTDSAccount.DataBind()
                ddlTDSAccount.Items.Insert("0", New ListItem("--Select--", "0"))

            Else
                ddlTDSAccount.Items.Insert("0", New ListItem("--Select--", "0"))
            End If
            dtTable = objWOTaxEditBL.GetDDList("ServiceTax_Scheme", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            ddlSTScheme.Items.Clear()
            If dtTable.Rows.Count > 0 Then
                ddlSTScheme.DataSource = dtTable
                ddlSTScheme.DataTextField = dtTable.Columns("ServiceTax_Scheme").ToString
                ddlSTScheme.DataValueField = dtTable.Columns("ServiceTax_Scheme_ID").ToString
                ddlSTScheme.DataBind()
                ddlSTScheme.Items.Insert("0", New ListItem("--Select--", "0"))

            Else
                ddlSTScheme.Items.Insert("0", New ListItem("--Select--", "0"))
            End If

            dtTable = objWOTaxEditBL.GetDDList("WCT_Account", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            ddlWCTAccount.Items.Clear()
            If dtTable.Rows.Count > 0 Then
                ddlWCTAccount.DataSource = dtTable
                ddlWCTAccount.DataTextField = dtTable.Columns("account_name").ToString
                ddlWCTAccount.DataValueField = dtTable.Columns("account_no").ToString
                ddlWCTAccount.DataBind()
                ddlWCTAccount.Items.Insert("0", New ListItem("--Select--", "0"))

            Else
                ddlWCTAccount.Items.Insert("0", New ListItem("--Select--", "0"))
            End If
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Selects the values already saved against the work order. It must run after FillDDList,
    ''' because a SelectedValue needs the item to exist; a missing item throws, and the catch skips
    ''' every later step.
    ''' </summary>
    Private Sub FillDDList_AsPerSavedAccounts()
        Try

            Dim dtTable As DataTable = objWOTaxEditBL.GetDDList_AsPerSavedAccounts("ServiceTax_Scheme", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            If dtTable.Rows.Count > 0 Then
                ddlSTScheme.SelectedValue = dtTable.Rows(0)("ServiceTax_Scheme_ID").ToString
            End If

            dtTable = objWOTaxEditBL.GetDDList_AsPerSavedAccounts("WCT_Account", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            If dtTable.Rows.Count > 0 Then
                ddlWCTAccount.SelectedValue = dtTable.Rows(0)("account_no").ToString
            End If

            dtTable = objWOTaxEditBL.GetDDList_AsPerSavedAccounts("State", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            If dtTable.Rows.Count > 0 Then
                ' The state is selected only when the list holds real entries beyond the
                ' "--Select--" placeholder.
                If ddlState.Items.Count > 1 Then
                    ddlState.SelectedValue = dtTable.Rows(0)("State_ID").ToString
                End If
            End If

            dtTable = objWOTaxEditBL.GetDDList_AsPerSavedAccounts("TDC_Account", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))
            If dtTable.Rows.Count > 0 Then
                ddlTDSAccount.SelectedValue = dtTable.Rows(0)("account_no").ToString
            End If

            ' When saved labour percentages exist, they overwrite the defaults FillDDList just put
            ' in the boxes.
            dtTable = objWOTaxEditBL.GetDDList_AsPerSavedAccounts("LABOUR_PER", Val(hdWONo.Value), Val(hdProjNo.Value), Val(hdContractor.Value))

            If dtTable.Rows.Count > 0 Then
                txtPFEmprPer.Text = dtTable.Rows(0)("PF_Empr_Per").ToString
                txtESIEmployee.Text = dtTable.Rows(0)("ESI_Empl_Per").ToString
                txtESIEmployer.Text = dtTable.Rows(0)("ESI_Empr_Per").ToString
                txtLabourCessOn.Text = dtTable.Rows(0)("Labour_Cess_OnPer").ToString
                txtLabourCess.Text = dtTable.Rows(0)("Labour_Cess_Per").ToString
                txtInsuranceESI.Text = dtTable.Rows(0)("Insurance_Cess_Per").ToString
                txtPFEmplPer.Text = dtTable.Rows(0)("PF_Empl_Per").ToString
            End If

        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here: the grid binds first, FillDDList populates the header lists, and
    ''' FillDDList_AsPerSavedAccounts then selects the saved values in them.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(sender As Object, e As EventArgs) Handles imgbtnRefresh.Click
        Try
            InitialGridBind()
            FillDDList()
            FillDDList_AsPerSavedAccounts()
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try

            Dim bchecked As Boolean = True
            Dim intSelectedItems As Integer = 0
            ' Only counts the checked rows; SaveData rereads the same rows to build the request.
            For Each row As GridViewRow In gvWoTaxEdit.Rows
                Dim chkeckbox As CheckBox = row.FindControl("cbSelect")
                If chkeckbox.Checked Then
                    intSelectedItems = intSelectedItems + 1
                End If
            Next

            If intSelectedItems > 0 Then
                Dim baseResponse = SaveData()
                If baseResponse.IsSuccess Then
                    ' Rebinding from the first page reloads the saved values and clears the
                    ' checkboxes.
                    InitialGridBind()
                    ShowMessage("Record Saved Successfully!!!", "success")
                Else
                    ' The business layer's message gets its apostrophes removed again before
                    ' ShowMessage escapes it.
                    ShowMessage(baseResponse.ClientMessage.Replace("'", ""), "error")
                    Exit Sub
                End If
            Else
                ShowMessage("Please select Work Order!", "error")
                Exit Sub
            End If

        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    Protected Sub btnSaveWO_Click(sender As Object, e As EventArgs) Handles btnSaveWO.Click
        Try

            objWOTEdit = New HEntityFramework.WOTaxEdit

            objWOTEdit.WO_No = Val(hdWONo.Value)
            objWOTEdit.ServiceTax_Scheme_ID = Val(ddlSTScheme.SelectedValue)
            objWOTEdit.TDS_Account = Val(ddlTDSAccount.SelectedValue)
            objWOTEdit.WCT_AC_No = Val(ddlWCTAccount.SelectedValue)
            objWOTEdit.state = Val(ddlState.SelectedValue)
            objWOTEdit.PF_Empl_Per = Convert.ToDouble(txtPFEmplPer.Text.Trim)
            objWOTEdit.PF_Empr_Per = Convert.ToDouble(txtPFEmprPer.Text.Trim)
            objWOTEdit.Labour_Cess_OnPer = Convert.ToDouble(txtLabourCessOn.Text.Trim)
            objWOTEdit.Labour_Cess_Per = Convert.ToDouble(txtLabourCess.Text.Trim)
            objWOTEdit.ESI_Empl_Per = Convert.ToDouble(txtESIEmployee.Text.Trim)
            objWOTEdit.ESI_Empr_Per = Convert.ToDouble(txtESIEmployer.Text.Trim)
            objWOTEdit.Insurance_Cess_Per = Convert.ToDouble(txtInsuranceESI.Text.Trim)
            objWOTEdit.WO_Title = txtWoTitle.Text.Trim.ToString
            ' A blank WCT-on percentage becomes "0" so the Integer conversion below doesn't fail
            ' on empty text.
            If txtWCTOnPer.Text = "" Then
                txtWCTOnPer.Text = 0
            End If
            objWOTEdit.WCT_On_Per = CType(txtWCTOnPer.Text.Trim, Integer)
            Dim intResult As Integer
            intResult = objWOTaxEditBL.InsertUpdateSaveWODDL(objWOTEdit)

            ' The success message is shown without checking intResult.
            ShowMessage("Record Saved Successfully!!!", "success")
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    Protected Sub btnCancelWO_Click(sender As Object, e As EventArgs) Handles btnCancelWO.Click
        Try
            clearWo()
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one value into a column of every checked row. Values 1 to 4 write txtTaxValue,
    ''' formatted to two decimals, into the VAT, VAT-on, ST or ST-on box, so "12.5" becomes "12.50"
    ''' and "abc" becomes "0.00". Value 5 sets the tax scheme from hdNewTaxScheme.
    ''' </summary>
    Protected Sub imgbtnApplyAll_Click(sender As Object, e As EventArgs) Handles imgbtnApplyAll.Click
        Dim chk As CheckBox
        Dim row As GridViewRow
        Dim txtMaterialItemNo As TextBox


        Dim chkMtrApplyAll As CheckBox
        Dim MTRrow As GridViewRow
        Dim txtMtrItemNo As TextBox

        Dim chkLbrApplyAll As CheckBox
        Dim LBRrow As GridViewRow
        Dim txtLbrItemNo As TextBox

        Dim chkOtherApplyAll As CheckBox
        Dim Otherrow As GridViewRow
        Dim txtOtherItemNo As TextBox

        Dim chkTaxApplyAll As CheckBox
        Dim Taxrow As GridViewRow
        Dim drpDefaultTaxScheme As DropDownList

        Try
            ' Set again here because this postback changes the boxes without rebinding the grid.
            gvWoTaxEdit.HeaderRow.TableSection = TableRowSection.TableHeader

            ' The dropdown's string value is compared numerically. Value 0 is the unselected
            ' state, and any value above 5 does nothing.
            If ddlApplyAll.SelectedValue = 0 Then
                ShowMessage("Please Select Tax Type", "error")
                Exit Sub
            ElseIf ddlApplyAll.SelectedValue = 1 Then
                For Each row In gvWoTaxEdit.Rows
                    chk = row.FindControl("cbSelect")
                    If chk.Checked Then
                        txtMaterialItemNo = row.FindControl("txtVatPer")
                        txtMaterialItemNo.Text = String.Format("{0:F2}", Val(txtTaxValue.Text.Trim))
                    End If
                Next
            ElseIf ddlApplyAll.SelectedValue = 2 Then
                For Each MTRrow In gvWoTaxEdit.Rows
                    chkMtrApplyAll = MTRrow.FindControl("cbSelect")
                    If chkMtrApplyAll.Checked Then
                        txtMtrItemNo = MTRrow.FindControl("txtVatOnPer")
                        txtMtrItemNo.Text = String.Format("{0:F2}", Val(txtTaxValue.Text.Trim))
                    End If
                Next
            ElseIf ddlApplyAll.SelectedValue = 3 Then
                For Each LBRrow In gvWoTaxEdit.Rows
                    chkLbrApplyAll = LBRrow.FindControl("cbSelect")
                    If chkLbrApplyAll.Checked Then
                        txtLbrItemNo = LBRrow.FindControl("txtSTPer")
                        txtLbrItemNo.Text = String.Format("{0:F2}", Val(txtTaxValue.Text.Trim))
                    End If
                Next
            ElseIf ddlApplyAll.SelectedValue = 4 Then
                For Each Otherrow In gvWoTaxEdit.Rows
                    chkOtherApplyAll = Otherrow.FindControl("cbSelect")
                    If chkOtherApplyAll.Checked Then
                        txtOtherItemNo = Otherrow.FindControl("txtSTOnPer")
                        txtOtherItemNo.Text = String.Format("{0:F2}", Val(txtTaxValue.Text.Trim))
                    End If
                Next

            ElseIf ddlApplyAll.SelectedValue = 5 Then
                For Each Taxrow In gvWoTaxEdit.Rows
                    chkTaxApplyAll = Taxrow.FindControl("cbSelect")
                    If chkTaxApplyAll.Checked Then
                        drpDefaultTaxScheme = Taxrow.FindControl("ddlTaxScheme")
                        ' A scheme id that isn't in a row's list throws, and the catch stops the
                        ' remaining rows.
                        drpDefaultTaxScheme.SelectedValue = Val(hdNewTaxScheme.Value)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the pager asks for a page. Resetting EditIndex leaves no row in edit mode before
    ''' BindGrid loads the requested page.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvWoTaxEdit.EditIndex = -1
            BindGrid()
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the pager to its initial page size and first page, binds, then builds the pager.
    ''' PopulatePager comes after BindGrid because BindGrid sets the record count and the maximum
    ''' page index.
    ''' </summary>
    Private Sub InitialGridBind()
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strDetail As New StringBuilder
            strDetail.Append("User=" & Session("username"))
            strDetail.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strDetail.ToString)
        End Try
    End Sub
End Class
