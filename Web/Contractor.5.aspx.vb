' Code-behind for the contractor page: it saves a contractor's details, categories and remarks,
' deletes contractors, opens the GST registration control, and links the contractor to accounts in
' each company. The contractor number returned by the save is kept in hdContractorNo, and the
' delete, GST, account-grid and remark steps all read it from there. Saving the contractor
' therefore has to happen before any of those steps can work on a real record. The account grid is
' refilled through GetCompany, and each of its data rows is filled in gvAccountLink_RowDataBound.
' That handler reads chkHeader, ddlFixedGroup and dtErrorList, so those must be set before the
' grid is bound.
Imports System.Web.UI.WebControls
Imports DataAccessLayer
Imports System.Web.UI
Imports System.Web.UI.WebControls.WebControl
Imports System.Text
Imports System.Security.Cryptography
Imports Newtonsoft
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web
Imports System.Web.Mail
Partial Public Class Contractor
    Inherits PageBase

    ''' <summary>
    ''' Validates the form, then saves the contractor, its group, its categories and its remarks in
    ''' that order. Each later step uses the number that the save writes into hdContractorNo. Any
    ''' validation failure shows a message and returns before anything is written.
    ''' </summary>
    Protected Sub imgbtnSave_Click(sender As Object, e As System.EventArgs) Handles imgbtnSave.Click
        Try
            Dim dtduplicateContractor As New DataTable
            Dim objContractorDL As New DataAccessLayer.ContractorDL
            Dim objContractorBO As New HEntityFramework.Contractors
            ' A status change is detected by comparing the status loaded into hdContractorStatus
            ' with the dropdown. Only then is the user's process list checked. An empty list
            ' blocks the whole save, not just the status field.
            If Val(hdContractorStatus.Value) <> Val(ddlStatus.SelectedValue) Then
                Dim dt As New DataTable
                dt = Services.GetProcessListByUserId(Session("UserId"), 2, 0, 147)
                If dt.Rows.Count = 0 Then
                    ShowMessage("You do not have rights to change contractor status.", "error")
                    Exit Sub
                End If
            End If
            ' The organisation-type check decides hdisConfirm. When no row comes back, the flag is
            ' set to True. When rows do come back, the flag is left as it was. The flag is tested
            ' after the fields are copied across.
            dtduplicateContractor = objContractorDL.CheckContractorOrgType(Val(lblContractorNo.Text), Val(ddlOrgType.SelectedValue), SessionManager.GUID)

            If dtduplicateContractor.Rows.Count > 0 Then

            Else
                hdisConfirm.Value = True

            End If
            ' An empty contractor label means a new record. Only new records are checked for a
            ' duplicate name, and ContractorNo 0 is sent to InsertUpdateContractor. An existing
            ' record sends its shown number instead.
            If lblContractorNo.Text = String.Empty Then
                Dim dtDuplicateCheck As New DataTable
                dtDuplicateCheck = objContractorDL.CheckContractorIsExist(txtContractorNm.Text, SessionManager.GUID)
                If dtDuplicateCheck.Rows.Count > 0 Then
                    ShowMessage("Record Already Exists", "error")
                    Exit Sub
                End If
                objContractorBO.ContractorNo = 0
            Else
                objContractorBO.ContractorNo = lblContractorNo.Text
            End If
            objContractorBO.ContractorName = txtContractorNm.Text
            objContractorBO.OfficePhNo = txtPhoneOffice.Text
            objContractorBO.FaxNo = txtFaxNo.Text
            objContractorBO.OfficeAddress = txtAddressOffice.Text
            objContractorBO.ResiAddress = txtAddressRes.Text
            objContractorBO.ResiPhNo = txtPhoneRes.Text
            objContractorBO.MobileNo = txtMobile.Text
            objContractorBO.Email = txtEmail.Text
            objContractorBO.CSTNo = txtCSTNo.Text
            objContractorBO.LSTNo = txtSTNo.Text
            objContractorBO.Category1 = 0
            objContractorBO.Category2 = 0
            objContractorBO.CreditCapacity = Val(txtCreditCapacity.Text)
            objContractorBO.Grading = txtGrading.Text
            objContractorBO.PANNo = txtPanNo.Text
            objContractorBO.RegDate = txtRegDate.Text
            objContractorBO.ContactPerson1 = txtOwnerContactPerson.Text
            objContractorBO.Website = txtWebsite.Text
            objContractorBO.WCTNo = txtVATNo.Text
            objContractorBO.ShopActNo = txtShopActNo.Text.Trim
            objContractorBO.ShopActExpDate = txtExpirydate.Text
            objContractorBO.GroupID = ddlGroupName.SelectedValue
            objContractorBO.ContactPerson2 = txtContactPerson2.Text
            objContractorBO.PhoneNo1 = txtPhoneNo1.Text
            objContractorBO.PhoneNo2 = txtPhoneNo2.Text
            objContractorBO.ExciseCommisionRate = txtExciseCommisionarate.Text
            objContractorBO.ServiceTaxNature = txtServiceTaxNature.Text
            objContractorBO.ServiceTaxType = txtServiceTaxType.Text
            objContractorBO.ECCNo = txtECCNo.Text
            objContractorBO.OrganizationType = ddlOrgType.SelectedValue
            objContractorBO.Status = ddlStatus.SelectedValue
            objContractorBO.LBTNO = txtLBTNo.Text
            objContractorBO.TANNO = txtTanNo.Text
            objContractorBO.STExempAvail = ddlSTEA.SelectedValue
            objContractorBO.STNotification = txtSTNSerialNo.Text
            objContractorBO.ServiceTaxAssesse = txtServiceTaxAssesse.Text
            objContractorBO.PFCode = txtPFCODE.Text
            objContractorBO.ESIC = txtESICNo.Text
            objContractorBO.LWN = txtlabourWelfareNo.Text
            objContractorBO.PTRC = txtPTRCNo.Text
            objContractorBO.PTEC = txtPTECNo.Text
            objContractorBO.firmtype = ddlFirmtype.SelectedValue
            objContractorBO.CLlicence = txtCLLicenceNo.Text
            objContractorBO.BOCW = txtBOCWRegNo.Text
            objContractorBO.Web = 1
            objContractorBO.Status_Remarks = txtStatusRemark.Text.Trim()
            ' A positive organisation type is refused unless hdisConfirm is True. This check runs
            ' before InsertUpdateContractor, so a refused save writes nothing.
            If ddlOrgType.SelectedValue > 0 And hdisConfirm.Value = False Then
                ShowMessage("Record could not save.Change Organization Type", "error")
                Exit Sub
            End If
            ' The returned contractor number is stored in the hidden field. The group, category
            ' and remark calls below, and the success branch, all read this value, so it must be
            ' set first.
            hdContractorNo.Value = objContractorDL.InsertUpdateContractor(objContractorBO, SessionManager.GUID, Session("username"))
            ' The group link and the service-tax update run only when an organisation type is
            ' chosen and the save returned a positive number.
            If ddlOrgType.SelectedValue > 0 And hdContractorNo.Value > 0 Then
                Dim intgetGroupid As Integer = 0
                intgetGroupid = objContractorDL.InsertUpdateGroup(hdContractorNo.Value, ddlGroupName.SelectedValue, Session("username"))
                objContractorDL.UpdateContractorServiceTax(hdContractorNo.Value)
            End If

            ' The contractor's categories are deleted first, and only the checked items are
            ' inserted again. The saved set is therefore exactly what is ticked now. Unticking
            ' everything leaves no categories.
            objContractorDL.DeleteContractorCategory(hdContractorNo.Value, hdLibNo.Value)
            For Each chkitem As ListItem In chkCategoryids.Items
                If chkitem.Selected = True Then
                    objContractorDL.InsertContractorCategory(hdContractorNo.Value, chkitem.Value, SessionManager.GUID, Session("username"))
                End If
            Next
            ' Each remark row is saved with its header id, its detail id and the typed text. The
            ' fixed arguments 0 and 7 are passed unchanged.
            For Each row As GridViewRow In gvRemark.Rows
                Dim lblHeaderID As Label = DirectCast(row.FindControl("lblHeaderID"), Label)
                Dim lblDetailid As Label = DirectCast(row.FindControl("lblDetailid"), Label)
                Dim txtRemark As TextBox = DirectCast(row.FindControl("txtRemark"), TextBox)
                Dim hdparentid As HiddenField = DirectCast(row.FindControl("hdparentid"), HiddenField)

                ' A blank detail id is set to 0 before the conversion below, because
                ' Convert.ToInt32 throws on an empty string.
                If lblDetailid.Text = "" Then
                    lblDetailid.Text = 0
                End If

                ' Rows with parent id 0 are skipped. These are the heading rows that
                ' gvRemark_RowDataBound disables and whose text box it hides, so only child rows
                ' are saved.
                If Not hdparentid.Value = 0 Then
                    objContractorDL.InsertUpdateRemark(Convert.ToInt32(lblHeaderID.Text), Convert.ToInt32(lblDetailid.Text), txtRemark.Text, Now, Convert.ToInt32(hdContractorNo.Value), 0, Session("username"), SessionManager.GUID, 7)
                End If

            Next
            ' A positive contractor number counts as success. The page then reveals the GST and
            ' account controls, and copies the number into the labels and hidden fields used by
            ' those controls. The saved status becomes the new baseline for the next status-change
            ' check.
            If hdContractorNo.Value > 0 Then
                ShowMessage("Contracter Saved Successfully!!!", "success")
                iPercent.Visible = True
                imgbtnGstRegistration.Visible = True
                lblContractorNo.Text = hdContractorNo.Value
                hdAccountId.Value = hdContractorNo.Value
                lblAcountName.Text = txtContractorNm.Text

                btnSaveAcc.Visible = True
                hdContractorStatus.Value = ddlStatus.SelectedValue
            End If
        Catch ex As Exception
            ' The user and company names from the session are attached to the error record. The
            ' file logger records each step of the error handling, so it can be traced even if one
            ' of those calls fails.
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            Dim strCatchExp As String = ex.Message

            Dim objlogger As New Logger
            objlogger.WriteToFile("Contractor : Catch exception start")
            ShowMessage(strCatchExp, "error")
            objlogger.WriteToFile("Contractor : ShowMessage() execute")
            ExceptionHandler(ex, errorinfo.ToString())
            objlogger.WriteToFile("Contractor : ExceptionHandler execute")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form, reloads the contractor list and switches the view from the edit and group
    ''' panels back to the list panel.
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            ClearControls()
            BindContractorList()
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the GST registration control for the contractor in hdContractorNo, passing the
    ''' contractor reference type and search type 3. It only makes sense after a save has filled
    ''' that field.
    ''' </summary>
    Protected Sub ShowGSTRegister(sender As Object, e As System.EventArgs) Handles imgbtnGstRegistration.Click
        Try
            GSTRegistration1.SearchRef_Id = hdContractorNo.Value
            GSTRegistration1.SearchType = 3
            GSTRegistration1.SearchRef_Type = clsGSTRegistrationCommon.GSTRegistrationEnum.Contractor
            GSTRegistration1.ShowGST()
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only when a contractor number is loaded, so with no saved contractor nothing happens
    ''' and no message is shown. Errors here are shown to the user but are not passed to
    ''' ExceptionHandler.
    ''' </summary>
    Protected Sub imgbtnDelete_Click(sender As Object, e As System.EventArgs) Handles imgbtnDelete.Click

        Dim objContractorDL As New ContractorDL()
        Try
            If hdContractorNo.Value > 0 Then
                objContractorDL.DeleteContractor(hdContractorNo.Value, Session("username").ToString)
                ClearControls()
                ShowMessage("Record Deleted Successfully!!!", "success")
                BindContractorList()
            End If
        Catch ex As Exception
            ShowMessage(ex.Message, "error")
        End Try
    End Sub


    ''' <summary>
    ''' Styles heading rows, which are those with parent id 0. Each heading row is disabled, its
    ''' name is shown bold and coloured, and its remark box is hidden. The handler walks every row
    ''' already in gvRemark rather than only e.Row, so rows added earlier are styled again on each
    ''' call.
    ''' </summary>
    Protected Sub gvRemark_RowDataBound(sender As Object, e As GridViewRowEventArgs)
        Dim hdparentid As HiddenField
        Try
            For Each row As GridViewRow In gvRemark.Rows
                Dim lblDetailid As Label = DirectCast(row.FindControl("lblDetailid"), Label)
                Dim lblHeadername As Label = DirectCast(row.FindControl("lblHeadername"), Label)
                hdparentid = DirectCast(row.FindControl("hdparentid"), HiddenField)
                Dim txtRemark As TextBox = DirectCast(row.FindControl("txtRemark"), TextBox)

                If hdparentid.Value = 0 Then
                    row.Enabled = False
                    lblHeadername.Attributes.Add("style", "font-weight:bold;color:#18aacc")
                    txtRemark.Attributes.Add("style", "display:none")
                End If
            Next
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub

#Region "Account Link"
    ''' <summary>
    ''' Fills one company row of the account grid. It shows the row's error message, fills the three
    ''' dropdowns, and loads the contractor's existing account for that company. It then decides the
    ''' apply checkbox and applies the chosen fixed group.
    ''' </summary>
    Protected Sub gvAccountLink_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvAccountLink.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim objbl As New DataAccessLayer.ContractorDL
                Dim dtCreditAccount As New DataTable
                Dim dtDebitAccount As New DataTable
                Dim dtAccountValue As New DataTable
                Dim lblCompanyID As Label = DirectCast(e.Row.FindControl("lblCompanyID"), Label)
                Dim ddlGroupName As DropDownList = DirectCast(e.Row.FindControl("ddlGroupName"), DropDownList)
                Dim lblAccountNo As Label = DirectCast(e.Row.FindControl("lblAccountNo"), Label)
                Dim lblFixedGroup As Label = DirectCast(e.Row.FindControl("lblFixedGroup"), Label)
                Dim lblFixedGrID As Label = DirectCast(e.Row.FindControl("lblFixedGrID"), Label)
                Dim lblGroupId As Label = DirectCast(e.Row.FindControl("lblGroupId"), Label)
                Dim chkApply As CheckBox = DirectCast(e.Row.FindControl("chkApply"), CheckBox)
                Dim lblAccount As Label = DirectCast(e.Row.FindControl("lblAccount"), Label)
                Dim ddlRetGroup As DropDownList = DirectCast(e.Row.FindControl("drpRetGroup"), DropDownList)
                Dim lblRentAccount As Label = DirectCast(e.Row.FindControl("lblRentAccount"), Label)
                Dim ddlTDSAccount As DropDownList = DirectCast(e.Row.FindControl("drpTDSAccount"), DropDownList)

                Dim lblError As Label = DirectCast(e.Row.FindControl("lblError"), Label)
                ' Only the first dtErrorList entry whose Company_no matches this row's company is
                ' shown. Both values go through Val, so a blank company id compares as 0.
                Dim idx As Integer = 0
                For idx = 0 To dtErrorList.Rows.Count - 1
                    If Val(dtErrorList.Rows(idx)("Company_no")) = Val(lblCompanyID.Text) Then
                        lblError.Text = Convert.ToString(dtErrorList.Rows(idx)("Error_Message"))
                        lblError.ToolTip = Convert.ToString(dtErrorList.Rows(idx)("Error_Message"))
                        Exit For
                    End If
                Next
                ' The TDS account list is fetched with the fixed arguments 0 and 30 for this row's
                ' company. A "--Select--" item with value "0" is then placed at index 0.
                dtDebitAccount = New DataTable
                dtDebitAccount = objbl.GetAccounts(0, 30, Val(lblCompanyID.Text))
                ddlTDSAccount.DataSource = dtDebitAccount
                ddlTDSAccount.DataTextField = dtDebitAccount.Columns("Account_Name").ToString()
                ddlTDSAccount.DataValueField = dtDebitAccount.Columns("Account_NO").ToString()
                ddlTDSAccount.DataBind()

                ddlTDSAccount.Items.Insert("0", New ListItem("--Select--", "0"))

                ' One query for the company's account groups fills both the group and
                ' retention-group dropdowns. Each dropdown gets its own "--Select--" item at index
                ' 0.
                dtCreditAccount = objbl.GetAccountGroupCompanyWise(Val(lblCompanyID.Text))
                ddlGroupName.DataSource = dtCreditAccount
                ddlGroupName.DataTextField = dtCreditAccount.Columns("Group_Name").ToString()
                ddlGroupName.DataValueField = dtCreditAccount.Columns("group_no").ToString()
                ddlGroupName.DataBind()

                ddlGroupName.Items.Insert("0", New ListItem("--Select--", "0"))

                ddlRetGroup.DataSource = dtCreditAccount
                ddlRetGroup.DataTextField = dtCreditAccount.Columns("Group_Name").ToString()
                ddlRetGroup.DataValueField = dtCreditAccount.Columns("group_no").ToString()
                ddlRetGroup.DataBind()

                ddlRetGroup.Items.Insert("0", New ListItem("--Select--", "0"))
                ' The account fields are reset before the lookup. A row with no stored account
                ' then shows no account and "--Select--", rather than values left over from
                ' binding.
                lblAccount.Text = String.Empty
                lblAccountNo.Text = 0
                lblFixedGrID.Text = 0
                lblFixedGroup.Text = String.Empty
                ddlGroupName.SelectedValue = 0
                ' The stored account is looked up only for a saved contractor. Only the first
                ' returned row is used. The stored group numbers must exist among the dropdown
                ' items for the selections to succeed.
                If Not hdContractorNo.Value = 0 Then
                    dtAccountValue = objbl.GetContractorAccount(hdContractorNo.Value, lblCompanyID.Text, SessionManager.GUID)
                    If dtAccountValue.Rows.Count > 0 Then
                        lblAccount.Text = dtAccountValue.Rows(0)("account_name").ToString()
                        lblAccountNo.Text = dtAccountValue.Rows(0)("Cr_Account_No").ToString()
                        lblFixedGrID.Text = dtAccountValue.Rows(0)("FixedGrID").ToString()
                        lblFixedGroup.Text = dtAccountValue.Rows(0)("FixedGrName").ToString()
                        ddlGroupName.SelectedValue = dtAccountValue.Rows(0)("group_no").ToString()
                        lblGroupId.Text = dtAccountValue.Rows(0)("group_no").ToString()
                        ddlRetGroup.SelectedValue = dtAccountValue.Rows(0)("Ret_group_no").ToString()
                        lblRentAccount.Text = dtAccountValue.Rows(0)("Ret_Account_name").ToString()
                        ddlTDSAccount.SelectedValue = dtAccountValue.Rows(0)("TDS_Account").ToString()
                    End If
                End If
                ' The group selection is set again from lblGroupId. For example, "12" gives Val 12
                ' and selects group 12. A blank label gives Val 0, which selects "--Select--".
                ddlGroupName.SelectedValue = Val(lblGroupId.Text)
                chkApply.Checked = False
                ' A row is marked to apply when it already has a group id. A row without one
                ' follows the header checkbox.
                If Not lblGroupId.Text.Trim() = "" Then
                    chkApply.Checked = True
                Else
                    If chkHeader.Checked Then
                        chkApply.Checked = True
                    Else
                        chkApply.Checked = False
                    End If
                End If
                ' With a fixed group chosen, the fixed group's number is always copied into the
                ' row. Its name is copied to the label only when the header box is ticked. For
                ' rows that are applied, the text of the selected group item is replaced with the
                ' fixed group's name, and the selected value stays the same.
                If chkHeader.Checked Then
                    If ddlFixedGroup.SelectedValue > 0 Then
                        dtAccountValue = objbl.GetFixedAccountGroupWise(ddlFixedGroup.SelectedValue, SessionManager.GUID)
                        If dtAccountValue.Rows.Count > 0 Then
                            lblFixedGroup.Text = dtAccountValue.Rows(0).Item("Group_Name").ToString()
                            lblFixedGrID.Text = dtAccountValue.Rows(0).Item("Group_No").ToString()
                            If chkApply.Checked Then
                                ddlGroupName.SelectedItem.Text = dtAccountValue.Rows(0).Item("Group_Name").ToString()
                            End If
                        End If
                    End If
                Else
                    If ddlFixedGroup.SelectedValue > 0 Then
                        dtAccountValue = objbl.GetFixedAccountGroupWise(ddlFixedGroup.SelectedValue, SessionManager.GUID)
                        If dtAccountValue.Rows.Count > 0 Then
                            lblFixedGrID.Text = dtAccountValue.Rows(0).Item("Group_No").ToString()
                            If chkApply.Checked Then
                                ddlGroupName.SelectedItem.Text = dtAccountValue.Rows(0).Item("Group_Name").ToString()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Cells 7 to 10 of the header and data rows are hidden each time a row is created. This
    ''' includes rows rebuilt on a postback, so any column shown later is hidden again when the grid
    ''' is recreated.
    ''' </summary>
    Protected Sub gvAccountLink_RowCreated(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvAccountLink.RowCreated
        Try
            If e.Row.RowType = DataControlRowType.DataRow Or e.Row.RowType = DataControlRowType.Header Then
                e.Row.Cells(7).Visible = False
                e.Row.Cells(8).Visible = False
                e.Row.Cells(9).Visible = False
                e.Row.Cells(10).Visible = False
            End If
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Shows column 10 for the clicked row and for every row in gvAccountLink.Rows. That collection
    ''' holds only data rows, so the header cell 10 is shown only when the clicked row is the header
    ''' itself.
    ''' </summary>
    Protected Sub gvAccountLink_RetTdsAccount(sender As Object, e As EventArgs)
        Try
            Dim imageBtn As ImageButton = DirectCast(sender, ImageButton)
            Dim row As GridViewRow = DirectCast(imageBtn.NamingContainer, GridViewRow)
            If row.RowType = DataControlRowType.DataRow Or row.RowType = DataControlRowType.Header Then
                row.Cells(10).Visible = True
                For Each grRow As GridViewRow In gvAccountLink.Rows
                    grRow.Cells(10).Visible = True
                Next
            End If
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only the page index is stored here. The grid shows the new page only when it is bound again.
    ''' </summary>
    Protected Sub gvAccountLink_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gvAccountLink.PageIndexChanging
        gvAccountLink.PageIndex = e.NewPageIndex
    End Sub


    ''' <summary>
    ''' The company grid is refilled only when a fixed group with a positive value is chosen.
    ''' Picking the zero item leaves the grid as it was.
    ''' </summary>
    Protected Sub ddlFixedGroup_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ddlFixedGroup.SelectedIndexChanged
        Try
            If ddlFixedGroup.SelectedItem.Value > 0 Then
                GetCompany()
            End If
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The grid is refilled on each toggle, because gvAccountLink_RowDataBound reads chkHeader to
    ''' decide which rows are applied and which fixed-group name they show.
    ''' </summary>
    Protected Sub chkHeader_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkHeader.CheckedChanged
        Try
            GetCompany()
        Catch ex As Exception
            Dim errorinfo As New StringBuilder
            errorinfo.Append("User=" & Session("username"))
            errorinfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, errorinfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Saves the account links, then reloads the fixed-group list before refilling the company
    ''' grid. This order matters because the grid's row binding reads ddlFixedGroup.
    ''' </summary>
    Protected Sub btnSaveAcc_Click(sender As Object, e As System.EventArgs) Handles btnSaveAcc.Click
        Try
            SaveContractorAcc()
            BindFixedGroupList()
            GetCompany()
            ShowMessage("Account Saved Successfully!!!", "success")
        Catch ex As Exception
            Dim strCatchExp As String
            ' When the error message contains that long run of spaces, only the text before its
            ' first "v" is shown. Otherwise the whole message is shown, trimmed. The error is
            ' shown only and is not passed to ExceptionHandler.
            If ex.Message.Contains("                     ") Then
                strCatchExp = (ex.Message.Split("v"))(0)
            Else
                strCatchExp = ex.Message.Trim

            End If
            ShowMessage(strCatchExp, "error")
        End Try
    End Sub


#End Region
End Class
