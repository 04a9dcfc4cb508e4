' Code-behind for a contractor page. It fills lookup lists (group, organization type, status,
' library, category, fixed group) and grids from ContractorDL and RateMasterDL, loads one
' contractor record into the form's controls, and clears the form again. The lists must be bound
' before DisplayContractorDetails or GetContractorCategory sets a selection on them, because those
' methods choose among items that already exist. The methods share only the page controls, the
' Session values and SessionManager.GUID. Each method catches its own exceptions and passes them
' to ExceptionHandler without rethrowing, so a failure stops that method partway and leaves the
' controls it had not reached yet unchanged.
Imports DataAccessLayer
Imports HEntityFramework
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.Linq

Partial Public Class Contractor
    Inherits PageBase

    ''' <summary>
    ''' Reads one contractor through GetContractorDetails, using the given ID and the session GUID,
    ''' and copies each property into its control, trimmed. The steps run in order, so if a property
    ''' is Nothing, its .ToString or .Trim throws and the outer catch takes over. Every control
    ''' after that point keeps its old value. Note that the VAT box shows WCTNo and the ST box shows
    ''' LSTNo.
    ''' </summary>
    Private Sub DisplayContractorDetails(intContractorID As Integer)


        Try
            Dim objContractor As Contractors = New Contractors
            Dim objContractorBL As ContractorDL = New ContractorDL()
            objContractor = objContractorBL.GetContractorDetails(intContractorID, SessionManager.GUID)
            ' Once the group list is bound, an ID that is not among its items makes this
            ' assignment throw, which jumps straight to the outer catch. Only ddlOrgType below has
            ' its own guard against this.
            ddlGroupName.SelectedValue = objContractor.GroupID
            txtContractorNm.Text = objContractor.ContractorName.Trim
            lblContractorNo.Text = objContractor.ContractorNo.ToString().Trim
            txtOwnerContactPerson.Text = objContractor.ContactPerson1.Trim
            txtPhoneNo1.Text = objContractor.PhoneNo1.ToString().Trim
            txtContactPerson2.Text = objContractor.ContactPerson2.Trim
            txtPhoneNo2.Text = objContractor.PhoneNo2.ToString().Trim
            txtAddressOffice.Text = objContractor.OfficeAddress.ToString.Trim
            txtAddressRes.Text = objContractor.ResiAddress.ToString.Trim
            txtPhoneOffice.Text = objContractor.OfficePhNo.ToString().Trim
            txtPhoneRes.Text = objContractor.ResiPhNo.ToString().Trim
            txtMobile.Text = objContractor.MobileNo.ToString().Trim
            txtEmail.Text = objContractor.Email.ToString().Trim
            txtFaxNo.Text = objContractor.FaxNo.ToString().Trim
            txtWebsite.Text = objContractor.Website.ToString().Trim
            ' The Date is turned into text by implicit conversion, so its shape follows the
            ' current culture, unlike the explicit dd/MM/yyyy used for the expiry date below.
            txtRegDate.Text = objContractor.RegDate.Date
            txtGrading.Text = objContractor.Grading.ToString().Trim
            txtCreditCapacity.Text = objContractor.CreditCapacity.ToString().Trim
            txtCSTNo.Text = objContractor.CSTNo.ToString().Trim
            txtVATNo.Text = objContractor.WCTNo.ToString().Trim
            txtPanNo.Text = objContractor.PANNo.ToString().Trim
            txtSTNo.Text = objContractor.LSTNo.ToString().Trim
            txtServiceTaxNature.Text = objContractor.ServiceTaxNature.ToString().Trim
            txtServiceTaxType.Text = objContractor.ServiceTaxType.ToString().Trim
            txtECCNo.Text = objContractor.ECCNo.ToString().Trim
            txtExciseCommisionarate.Text = objContractor.ExciseCommisionRate.ToString().Trim
            txtServiceTaxAssesse.Text = objContractor.ServiceTaxAssesse.ToString().Trim
            txtShopActNo.Text = objContractor.ShopActNo.ToString().Trim
            ' DateTime.MinValue is treated as "no expiry date". A real date is written day first,
            ' so the fifth of March becomes 05/03 followed by the four-digit year.
            If objContractor.ShopActExpDate <> DateTime.MinValue Then
                txtExpirydate.Text = Format(objContractor.ShopActExpDate, "dd/MM/yyyy")
            Else
                ' This is the same fixed date string that Reset puts in this box.
                txtExpirydate.Text = "01/01/1901"
            End If
            ' This is the only list assignment with its own guard. An organization type that is
            ' not in ddlOrgType falls back to the "0" item that GetOrganizationType inserts, and
            ' the rest of the form keeps loading.
            Try
                ddlOrgType.SelectedValue = objContractor.OrganizationType
            Catch ex As Exception
                ddlOrgType.SelectedValue = 0
            End Try
            ddlStatus.SelectedValue = objContractor.Status
            txtLBTNo.Text = objContractor.LBTNO.ToString.Trim
            txtTanNo.Text = objContractor.TANNO.ToString.Trim

            ddlSTEA.SelectedValue = objContractor.STExempAvail
            ' This reads back the list's value, not the object's. Only value 2 enables the
            ' serial-number box; any other value disables it. The box is filled just below in
            ' either case.
            If ddlSTEA.SelectedValue = 2 Then
                txtSTNSerialNo.Enabled = True
            Else
                txtSTNSerialNo.Enabled = False
            End If

            ddlFirmtype.SelectedValue = objContractor.firmtype
            txtSTNSerialNo.Text = objContractor.STNotification.ToString.Trim

            txtPFCODE.Text = objContractor.PFCode.ToString.Trim
            txtESICNo.Text = objContractor.ESIC.ToString.Trim
            txtlabourWelfareNo.Text = objContractor.LWN.ToString.Trim
            txtPTECNo.Text = objContractor.PTEC.ToString.Trim
            txtPTRCNo.Text = objContractor.PTRC.ToString.Trim
            txtCLLicenceNo.Text = objContractor.CLlicence.ToString.Trim
            txtBOCWRegNo.Text = objContractor.BOCW.ToString.Trim
            ' Keeps a copy of the loaded status in a hidden field; ClearControls sets it back to
            ' "0".
            hdContractorStatus.Value = objContractor.Status
            txtStatusRemark.Text = objContractor.Status_Remarks.Trim
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Returns the entry fields to their starting values: text boxes emptied, lists set to "0" or
    ''' their first item, status set to 1, both date boxes given the fixed date string. Unlike
    ''' ClearControls, it leaves the hidden fields, category ticks, status remark and account grid
    ''' as they are.
    ''' </summary>
    Private Sub Reset()
        Try
            ddlGroupName.SelectedValue = 0
            txtContractorNm.Text = String.Empty
            lblContractorNo.Text = String.Empty
            txtOwnerContactPerson.Text = String.Empty
            txtPhoneNo1.Text = String.Empty
            txtContactPerson2.Text = String.Empty
            txtPhoneNo2.Text = String.Empty
            txtAddressOffice.Text = String.Empty
            txtAddressRes.Text = String.Empty
            txtPhoneOffice.Text = String.Empty
            txtPhoneRes.Text = String.Empty
            txtMobile.Text = String.Empty
            txtEmail.Text = String.Empty
            txtFaxNo.Text = String.Empty
            txtWebsite.Text = String.Empty
            ' This emptying is overwritten further down, where the box receives the fixed date
            ' string.
            txtRegDate.Text = String.Empty
            txtGrading.Text = String.Empty
            txtCreditCapacity.Text = String.Empty
            txtCSTNo.Text = String.Empty
            txtPanNo.Text = String.Empty
            txtSTNo.Text = String.Empty
            txtServiceTaxNature.Text = String.Empty
            txtServiceTaxType.Text = String.Empty
            txtECCNo.Text = String.Empty
            txtExciseCommisionarate.Text = String.Empty
            txtServiceTaxAssesse.Text = String.Empty
            txtShopActNo.Text = String.Empty
            txtExpirydate.Text = "01/01/1901"
            txtRegDate.Text = "01/01/1901"
            ddlOrgType.SelectedValue = 0
            ddlStatus.SelectedValue = 1
            ddlFixedGroup.SelectedValue = 0
            chkHeader.Checked = False
            txtLBTNo.Text = String.Empty
            txtTanNo.Text = String.Empty

            ddlSTEA.SelectedIndex = 0

            ddlFirmtype.SelectedIndex = 0
            txtSTNSerialNo.Text = String.Empty

            txtPFCODE.Text = String.Empty
            txtESICNo.Text = String.Empty
            txtlabourWelfareNo.Text = String.Empty
            txtPTECNo.Text = String.Empty
            txtPTRCNo.Text = String.Empty
            txtCLLicenceNo.Text = String.Empty
            txtBOCWRegNo.Text = String.Empty
            ' This runs last, so all fields are already cleared if the grid has no HeaderRow yet
            ' and this line throws into the catch.
            gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            ' Every method in this class builds the same context string, for example "User=u1;
            ' Comp=c1", from Session values that can be empty, and passes it with the exception to
            ' ExceptionHandler.
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Binds the library dropdown from RateMasterDL. The query uses SessionManager.GUID rather than
    ''' the GUID argument.
    ''' </summary>
    Private Sub GetLibraryList(ByVal GUID As Integer)
        Try
            Dim objarlib As RateMasterDL = New RateMasterDL()


            Dim dtLib As New DataTable

            dtLib = objarlib.GetLibraryList(SessionManager.GUID)

            ddlLibrary.DataSource = dtLib
            ddlLibrary.DataTextField = "Lib_Name"
            ddlLibrary.DataValueField = "Lib_No"
            ddlLibrary.DataBind()

            ' The "--Select--" item with value "0" is inserted after DataBind, because DataBind
            ' rebuilds the item list and would drop an item added earlier.
            ddlLibrary.Items.Insert(0, New ListItem("--Select--", "0"))

            ' Copies the selection right after the insert. When no item is marked selected, a
            ' DropDownList reports its first item, so this is normally "0".
            hdLibNo.Value = ddlLibrary.SelectedValue
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Binds the status list with no "--Select--" entry and selects value 1. If the data has no
    ''' status with ID 1, the assignment throws and the catch reports it.
    ''' </summary>
    Private Sub GetStatus()
        Try
            Dim objContractor As ContractorDL = New ContractorDL()

            Dim dtConStatus As New DataTable

            dtConStatus = objContractor.GetContractorStatus()

            ddlStatus.DataSource = dtConStatus
            ddlStatus.DataTextField = "Contractor_Status"
            ddlStatus.DataValueField = "Contractor_StatusId"
            ddlStatus.DataBind()

            ddlStatus.SelectedValue = 1

        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the category checkbox list for one library: existing items are removed, then one
    ''' item is added per row, with Category_name as text and Category_code as a string value.
    ''' Duplicate rows give duplicate items.
    ''' </summary>
    Private Sub GetCategoryList(ByVal LibNo As Integer)
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()

            Dim dtCategory As New DataTable

            dtCategory = objcontractor.GetCategoryList(LibNo)
            chkCategoryids.Items.Clear()
            For Each row As DataRow In dtCategory.Rows
                Dim item As New ListItem(row("Category_name").ToString(), row("Category_code").ToString())
                chkCategoryids.Items.Add(item)
            Next

        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Ticks the categories already assigned to a contractor. GetCategoryList must have filled
    ''' chkCategoryids first, because only existing items are examined.
    ''' </summary>
    Private Sub GetContractorCategory(ByVal LibNo As Integer, ByVal ContractorNo As Integer)
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()

            Dim dtCategory As New DataTable

            dtCategory = objcontractor.GetContractorCategory(LibNo, ContractorNo)

            ' If the contractor has no category rows, the loop is skipped and any ticks already on
            ' the list stay as they were, instead of being cleared.
            If dtCategory.Rows.Count > 0 Then
                For Each itm As ListItem In chkCategoryids.Items

                    ' The query scans every row once for each checkbox, so the cost grows as items
                    ' times rows. Field(Of Integer) requires Category_code to be an integer
                    ' column, and CType requires each item value to parse as an integer; otherwise
                    ' an exception goes to the catch.
                    Dim cat = From r In dtCategory.AsEnumerable()
                             Where r.Field(Of Integer)("Category_code") = CType(itm.Value, Integer)
                             Select r.Field(Of Integer)("Category_code")

                    ' Every visited item is set both ways. For example, with items 3, 5 and 7 and
                    ' assigned rows {5}, only 5 ends up ticked.
                    If cat.Any() Then
                        itm.Selected = True
                    Else
                        itm.Selected = False
                    End If

                Next

            End If
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the group dropdown from the session GUID, not from the argument, then puts
    ''' "--Select--"/"0" at the top. DisplayContractorDetails, Reset and ClearControls all rely on
    ''' that "0" item.
    ''' </summary>
    Private Sub GetContractorGroup(ByVal GUID As Integer)
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()

            Dim dtConGroup As New DataTable

            dtConGroup = objcontractor.GetContractorGroup(SessionManager.GUID)

            ddlGroupName.DataSource = dtConGroup
            ddlGroupName.DataTextField = "Cont_GroupName"
            ddlGroupName.DataValueField = "Cont_GroupID"
            ddlGroupName.DataBind()

            ddlGroupName.Items.Insert(0, New ListItem("--Select--", "0"))

        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Binds the organization types from the session GUID, then inserts "--Select--"/"0" and
    ''' selects it. That same item is the fallback DisplayContractorDetails uses for an unknown
    ''' type.
    ''' </summary>
    Private Sub GetOrganizationType(ByVal GUID As Integer)
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()

            Dim dtConOrgType As New DataTable

            dtConOrgType = objcontractor.GetOrganizationType(SessionManager.GUID)

            ddlOrgType.DataSource = dtConOrgType
            ddlOrgType.DataTextField = "Organization_Type"
            ddlOrgType.DataValueField = "Organization_Type_ID"
            ddlOrgType.DataBind()

            ddlOrgType.Items.Insert(0, New ListItem("--Select--", "0"))
            ddlOrgType.SelectedValue = 0
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
  
    ''' <summary>
    ''' Loads at most 5000 rows, starting at row 0, into the account-link grid. When no rows come
    ''' back, it binds emptyTable instead.
    ''' </summary>
    Private Sub GetCompany()
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()
            Dim dtAccount As DataTable = New DataTable
            Const StartRowIndex As Integer = 0
            Const MaximumRows As Integer = 5000
            dtAccount = objcontractor.GetCompany(SessionManager.GUID, StartRowIndex, MaximumRows)
            If dtAccount.Rows.Count > 0 Then
                gvAccountLink.DataSource = dtAccount
                gvAccountLink.DataBind()
                ' Setting TableSection to TableHeader makes the header row render inside a thead
                ' element. The same is done for the other grids.
                gvAccountLink.HeaderRow.TableSection = TableRowSection.TableHeader
            Else
                gvAccountLink.DataSource = emptyTable
                gvAccountLink.DataBind()
                gvAccountLink.HeaderRow.TableSection = TableRowSection.TableHeader
            End If
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the contractor-group grid. When there are no groups, it still shows the grid with one
    ''' message row instead of rendering nothing.
    ''' </summary>
    Private Sub BindContractorGroup()
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()
            Dim dtCont As New DataTable
            dtCont = objcontractor.GetContractorGroup(SessionManager.GUID)
            If dtCont.Rows.Count = 0 Then
                ' A blank row is added so that DataBind creates one grid row whose cells can be
                ' counted and replaced.
                dtCont.Rows.Add(dtCont.NewRow())
                gvContractorGroupDetails.DataSource = dtCont
                gvContractorGroupDetails.DataBind()
                ' The cell count of that row becomes the message cell's ColumnSpan. For example, a
                ' four-column grid gets one cell spanning 4 that holds the text.
                Dim rowscount As Integer = gvContractorGroupDetails.Rows(0).Cells.Count
                gvContractorGroupDetails.Rows(0).Cells.Clear()
                gvContractorGroupDetails.Rows(0).Cells.Add(New TableCell())
                gvContractorGroupDetails.Rows(0).Cells(0).ColumnSpan = rowscount
                gvContractorGroupDetails.Rows(0).Cells(0).Text = "Data not available"
            Else
                gvContractorGroupDetails.DataSource = dtCont
                gvContractorGroupDetails.DataBind()
            End If
            gvContractorGroupDetails.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Fills the fixed-group list from the third table (index 2) of the dataset returned by
    ''' GetAccountDetails.
    ''' </summary>
    Private Sub BindFixedGroupList()
        Try
            Dim objcontractor As ContractorDL = New ContractorDL()
            Dim dtCont As New DataSet
            dtCont = objcontractor.GetAccountDetails(SessionManager.GUID)
            ddlFixedGroup.DataSource = dtCont.Tables(2)
            ' For a plain column, DataColumn.ToString gives the column name, so these fields
            ' become the names Group_Name and group_no. A missing column returns Nothing and
            ' throws here, which goes to the catch.
            ddlFixedGroup.DataTextField = dtCont.Tables(2).Columns("Group_Name").ToString()
            ddlFixedGroup.DataValueField = dtCont.Tables(2).Columns("group_no").ToString()
            ddlFixedGroup.DataBind()
            ddlFixedGroup.Items.Insert(0, New ListItem("--Select--", "0"))
            ddlFixedGroup.SelectedValue = 0
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the whole form for a new entry. Beyond what Reset does, it also zeroes the contractor
    ''' and account hidden fields, unticks all categories, ticks both date checkboxes, rebinds the
    ''' account grid and clears the status remark.
    ''' </summary>
    Private Sub ClearControls()
        Try
            lblContractorNo.Text = ""
            txtAddressRes.Text = String.Empty
            txtAddressOffice.Text = String.Empty
            txtSTNo.Text = String.Empty
            txtContactPerson2.Text = String.Empty
            txtCreditCapacity.Text = String.Empty
            txtCSTNo.Text = String.Empty
            txtEmail.Text = String.Empty
            txtFaxNo.Text = String.Empty
            txtExciseCommisionarate.Text = String.Empty
            txtGrading.Text = String.Empty
            txtServiceTaxNature.Text = String.Empty
            txtServiceTaxType.Text = String.Empty
            txtMobile.Text = String.Empty
            txtOwnerContactPerson.Text = String.Empty
            txtPanNo.Text = String.Empty
            txtServiceTaxAssesse.Text = String.Empty
            txtPhoneNo1.Text = String.Empty
            txtPhoneOffice.Text = String.Empty
            txtPhoneRes.Text = String.Empty
            txtPhoneNo2.Text = String.Empty
            txtShopActNo.Text = String.Empty
            txtContractorName.Text = String.Empty
            txtVATNo.Text = String.Empty
            txtWebsite.Text = String.Empty
            ddlOrgType.SelectedValue = 0
            ddlStatus.SelectedValue = 1
            txtECCNo.Text = String.Empty
            hdContractorNo.Value = 0
            hdAccountId.Value = 0
            lblAcountName.Text = String.Empty
            txtContractorNm.Text = String.Empty


            ' Unticks every category while keeping the list's items, so GetCategoryList does not
            ' need to run again.
            For Each i As ListItem In chkCategoryids.Items
                i.Selected = False
            Next

            txtExpirydate.Text = "01/01/1900"
            txtRegDate.Text = "01/01/1900"
            chkExpdate.Checked = True
            chkRegDate.Checked = True
            ddlGroupName.SelectedValue = 0
            chkHeader.Checked = False
            ddlFixedGroup.SelectedValue = 0
            ddlOrgType.SelectedValue = 0
            ddlStatus.SelectedValue = 1
            txtLBTNo.Text = String.Empty
            txtTanNo.Text = String.Empty

            ddlSTEA.SelectedIndex = 0

            ddlFirmtype.SelectedIndex = 0
            txtSTNSerialNo.Text = String.Empty

            txtPFCODE.Text = String.Empty
            txtESICNo.Text = String.Empty
            txtlabourWelfareNo.Text = String.Empty
            txtPTECNo.Text = String.Empty
            txtPTRCNo.Text = String.Empty
            txtCLLicenceNo.Text = String.Empty
            txtBOCWRegNo.Text = String.Empty

            ' Rebinds the account-link grid from the data layer. An exception there is caught
            ' inside GetCompany, so the lines after it still run.
            GetCompany()
            hdContractorStatus.Value = "0"
            txtStatusRemark.Text = String.Empty
        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the success message through ShowMessage. Any exception raised here goes to the shared
    ''' handler with the user and company context.
    ''' </summary>
    Private Sub SaveTDSAcc()
        Try
            Dim objTdBRILETOR As ContractorDL = New ContractorDL()
            Dim TdSVOList As ArrayList = New ArrayList()

            ShowMessage("TDS Account Saved Successfully", "success")

        Catch ex As Exception
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
End Class
