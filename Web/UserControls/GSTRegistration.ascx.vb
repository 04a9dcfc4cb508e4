' Shows a modal popup that lists per-state GST registration rows for one contractor or supplier,
' and saves the edits made in it. ShowGST opens the popup, labels it by SearchType and fills the
' drop-down through BindDropDownList and GetSearchResult. It then preselects SearchRef_Id and runs
' the selection handler, which binds the grid and sets each row's checkboxes and enabled flags
' from hidden fields. imgSave_Click walks the same grid rows and sends each ticked row to the data
' layer, then shows a swal alert. The public properties live in ViewState so the popup's context
' survives postbacks.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text

Partial Class UserControls_GSTRegistration
    Inherits System.Web.UI.UserControl

#Region "All Property"
    ''' <summary>
    ''' Picks both the list GetSearchResult loads and the label ShowGST shows: 3 means contractors
    ''' and 11 means suppliers. An unset entry is Nothing, and CInt(Nothing) gives 0.
    ''' </summary>
    Public Property SearchType() As Integer
        Get
            Return CInt(ViewState("SearchType"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SearchType") = value
        End Set
    End Property


    ''' <summary>
    ''' ShowGST selects this Id in the drop-down after binding, so it must be an Id in the bound
    ''' list, or 0 for the "Select" item, which leaves the grid empty.
    ''' </summary>
    Public Property SearchRef_Id() As Integer
        Get
            Return CInt(ViewState("SearchRef_Id"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SearchRef_Id") = value
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged to SaveGSTRegister as its second argument for every saved row.
    ''' </summary>
    Public Property SearchRef_Type() As Integer
        Get
            Return CInt(ViewState("SearchRef_Type"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SearchRef_Type") = value
        End Set
    End Property
    ''' <summary>
    ''' Only BindDropDownList writes this and SelectedValue, right after inserting "Select", so they
    ''' then hold "Select" and 0.
    ''' </summary>
    Public Property SelectedText() As String
        Get
            Return CStr(ViewState("SelectedText"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedText") = value
        End Set
    End Property
    Public Property SelectedValue() As Integer
        Get
            Return CInt(ViewState("SelectedValue"))
        End Get
        Set(ByVal value As Integer)
            ViewState("SelectedValue") = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A page-instance field, so it holds the last search result only for the current request.
    ''' </summary>
    Dim objds As New DataSet

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
        End If
    End Sub

#Region "everytime bind when typing"

    ''' <summary>
    ''' Clears any old items, binds Name as text and Id as value, then puts a "Select" item with
    ''' value 0 at the top. If the result table has no rows, the list is emptied and no "Select"
    ''' item is added.
    ''' </summary>
    Public Sub BindDropDownList()
        Dim objbl As New BusinessLogicLayer.SearchBL

        Dim strType As String = CType(Session("RoleId"), String)
        Dim searchFor As String = ""
        Dim searchBy As Integer = 0
        objds = New DataSet
        objds = GetSearchResult()

        If Not objds Is Nothing Then
            If ddlSearchDropDown.Items.Count > 0 Then
                ddlSearchDropDown.DataSource = Nothing
                ddlSearchDropDown.DataBind()
            End If
            If objds.Tables.Count > 0 Then
                If objds.Tables(0).Rows.Count > 0 Then
                    ddlSearchDropDown.DataSource = objds
                    ddlSearchDropDown.DataTextField = "Name"
                    ddlSearchDropDown.DataValueField = "Id"
                    ddlSearchDropDown.DataBind()
                    ddlSearchDropDown.Visible = True
                    Dim strsele As String = "Select"
                    ' The Integer 0 becomes the item's value "0", which is what the index check in
                    ' the selection handler and CInt rely on.
                    ddlSearchDropDown.Items.Insert(0, New ListItem(strsele, 0))

                    ' After the rebind nothing is selected, so the drop-down reports index 0, the
                    ' "Select" item just inserted.
                    SelectedValue = CInt(ddlSearchDropDown.SelectedValue)
                    SelectedText = ddlSearchDropDown.SelectedItem.ToString
                Else
                    ddlSearchDropDown.DataSource = Nothing
                    ddlSearchDropDown.DataBind()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any SearchType other than 3 returns the new DataSet created here, which has no tables, so
    ''' BindDropDownList's table check binds nothing.
    ''' </summary>
    Public Function GetSearchResult() As DataSet
        Dim objCoupler As BusinessLogicLayer.SearchBL
        Dim objds As New DataSet

        objCoupler = New BusinessLogicLayer.SearchBL

        Select Case SearchType

            Case 3
                objds = objCoupler.GetContractorListUC("", SessionManager.GUID)

            Case 11

        End Select

        Return objds
    End Function

#End Region

    ''' <summary>
    ''' The list must be bound before SelectedValue is set, otherwise the Id could not match any
    ''' item.
    ''' </summary>
    Public Sub ShowGST()
        GSTModel.Style.Add("display", "block")
        GSTMask.Style.Add("display", "block")

        Select Case SearchType
            Case 3
                lblGSTRegisterName.InnerText = "Contractor"
            Case 11
                lblGSTRegisterName.InnerText = "Supplier"
        End Select
        BindDropDownList()
        ddlSearchDropDown.SelectedValue = SearchRef_Id
        ' Setting SelectedValue in code raises no SelectedIndexChanged, so the handler is called
        ' directly; it does not read sender or e.
        ddlSearchDropDown_SelectedIndexChanged(Nothing, Nothing)


    End Sub

    Protected Sub ddlSearchDropDown_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlSearchDropDown.SelectedIndexChanged
        Dim objdl As New DataAccessLayer.ContractorDL()
        Dim dt = New DataTable()
        Dim ds As New DataSet
        ' Index 0 is the "Select" item, so nothing is fetched for it and the grid is emptied.
        If ddlSearchDropDown.SelectedIndex > 0 Then
            ' Val turns the selected value text into a number, for example "12" into 12; the 2 is
            ' passed as a fixed second argument.
            dt = objdl.GetDataGSTRegister(Val(ddlSearchDropDown.SelectedValue), 2)
            dt.TableName = "StatewiseReg"


            gvGstRegister.DataSource = dt
            gvGstRegister.DataBind()
            gvGstRegister.HeaderRow.TableSection = TableRowSection.TableHeader
        Else
            gvGstRegister.DataSource = Nothing
            gvGstRegister.DataBind()
        End If


        ' The hidden fields carry the stored values for each state row. Example: Ref_Id "5",
        ' Registered "1", Composit "0" gives cb ticked, cbRegistered enabled and ticked, number,
        ' date and composite enabled, and composite unticked.
        For index As Integer = 0 To (gvGstRegister.Rows.Count - 1)


            Dim hdfRegistered As HiddenField
            Dim hdfComposit As HiddenField
            Dim hdfRef_Id As HiddenField
            Dim hdfState_Id As HiddenField

            hdfRegistered = gvGstRegister.Rows(index).FindControl("hdfRegistered")

            hdfComposit = gvGstRegister.Rows(index).FindControl("hdfComposit")
            hdfRef_Id = gvGstRegister.Rows(index).FindControl("hdfRef_Id")
            hdfState_Id = gvGstRegister.Rows(index).FindControl("hdfState_Id")

            Dim cbRegistered, cbComposite As CheckBox
            Dim cb As CheckBox
            Dim txtcmprsnRegNo As TextBox
            Dim txtcmprsnRegDate As TextBox
            Dim txtRemark As TextBox
            Dim txtAddress As TextBox

            cb = gvGstRegister.Rows(index).FindControl("cb")
            cbRegistered = gvGstRegister.Rows(index).FindControl("cbRegistered")
            cbComposite = gvGstRegister.Rows(index).FindControl("cbComposite")
            txtcmprsnRegNo = gvGstRegister.Rows(index).FindControl("txtRegisterNo")
            txtcmprsnRegDate = gvGstRegister.Rows(index).FindControl("txtRegisterDate")
            txtRemark = gvGstRegister.Rows(index).FindControl("txtRemark")
            txtAddress = gvGstRegister.Rows(index).FindControl("txtAddress")

            ' Re-enabled on every row first, because the Registered check below may disable it
            ' again.
            cbComposite.Enabled = True
            txtRemark.Enabled = True
            txtAddress.Enabled = True
            ' A Ref_Id of "0" marks a state with no saved registration, so the row starts unticked
            ' and Registered cannot be changed.
            If hdfRef_Id.Value = "0" Then

                cb.Checked = False
                cbRegistered.Enabled = False
            Else
                cb.Checked = True
                cbRegistered.Enabled = True

            End If
            ' Values other than "0" or "1" leave the checkboxes and enabled flags as they were set
            ' above.
            If hdfRegistered.Value = "0" Then

                cbRegistered.Checked = False
                txtcmprsnRegNo.Enabled = False
                txtcmprsnRegDate.Enabled = False
                cbComposite.Enabled = False

            ElseIf hdfRegistered.Value = "1" Then

                cbRegistered.Checked = True
                txtcmprsnRegNo.Enabled = True
                txtcmprsnRegDate.Enabled = True
                cbComposite.Enabled = True
            End If
            If hdfComposit.Value = "0" Then

                cbComposite.Checked = False

            ElseIf hdfComposit.Value = "1" Then

                cbComposite.Checked = True

            End If


        Next
    End Sub

    Public Sub calenderpositionset()
        If gvGstRegister.Rows.Count > 0 Then
            Dim calext As AjaxControlToolkit.CalendarExtender

            ' Walks from the last row back to at most six rows up: with 8 rows, index runs 8 to 3
            ' and touches rows 7 down to 2. With 3 rows, Math.Max(1, -2) is 1, so all three rows
            ' are touched.
            For index As Integer = gvGstRegister.Rows.Count To Math.Max(1, gvGstRegister.Rows.Count - 5) Step -1

                calext = gvGstRegister.Rows(index - 1).FindControl("CalendarExtender2")
                calext.PopupPosition = AjaxControlToolkit.CalendarPosition.TopLeft
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hides the popup with inline display:none, written to the style attribute itself (Mono's Style.Add keeps
    ''' the markup's parse of it, so it would leave view state's display:block); ShowGST sets display:block again.
    ''' </summary>
    Protected Sub lnkClose_Click(sender As Object, e As EventArgs) Handles lnkClose.Click
        GSTModel.Attributes("style") = "display:none"
        GSTMask.Attributes("style") = "display:none"
    End Sub

    ''' <summary>
    ''' Only rows whose cb is ticked are saved; unticked rows are skipped and nothing is removed
    ''' here.
    ''' </summary>
    Protected Sub imgSave_Click(sender As Object, e As EventArgs) Handles imgSave.Click
        For index As Integer = 0 To (gvGstRegister.Rows.Count - 1)


            Dim hdfRegistered As HiddenField
            Dim hdfComposit As HiddenField
            Dim hdfRef_Id As HiddenField
            Dim cbRegistered, cbComposite As CheckBox
            Dim cb As CheckBox
            Dim hdfState_Id As HiddenField
            Dim txtcmprsnRegNo As TextBox
            Dim txtcmprsnRegDate As TextBox
            Dim txtRemark As TextBox
            Dim txtAddress As TextBox
            hdfRegistered = gvGstRegister.Rows(index).FindControl("hdfRegistered")
            hdfComposit = gvGstRegister.Rows(index).FindControl("hdfComposit")
            hdfRef_Id = gvGstRegister.Rows(index).FindControl("hdfRef_Id")
            cb = gvGstRegister.Rows(index).FindControl("cb")
            cbRegistered = gvGstRegister.Rows(index).FindControl("cbRegistered")
            cbComposite = gvGstRegister.Rows(index).FindControl("cbComposite")
            hdfState_Id = gvGstRegister.Rows(index).FindControl("hdfState_Id")
            txtcmprsnRegNo = gvGstRegister.Rows(index).FindControl("txtRegisterNo")
            txtcmprsnRegDate = gvGstRegister.Rows(index).FindControl("txtRegisterDate")
            txtRemark = gvGstRegister.Rows(index).FindControl("txtRemark")
            txtAddress = gvGstRegister.Rows(index).FindControl("txtAddress")


            Dim objda As New DataAccessLayer.DataAccess
            Dim isRegister, isComposit As Integer
            Dim registerDate As String
            isRegister = 0
            isComposit = 0
            Dim isReg As Integer
            isReg = 0

            If cb.Checked = True Then
                If cbRegistered.Checked = True Then
                    isRegister = 1
                End If
                If cbComposite.Checked = True Then
                    isComposit = 1
                End If

                registerDate = ""
                If txtcmprsnRegDate.Text <> "" Then
                    ' Parses the text with the current culture and stores it back into a String,
                    ' again in current-culture form. Text that does not parse throws, which ends
                    ' the loop with earlier rows already saved.
                    registerDate = Convert.ToDateTime(txtcmprsnRegDate.Text)
                End If

                ' The registration number is trimmed and uppercased, so " ab12 " is stored as
                ' "AB12".
                objda.SaveGSTRegister(Val(ddlSearchDropDown.SelectedValue), SearchRef_Type, Val(hdfState_Id.Value), isRegister, isComposit, txtcmprsnRegNo.Text.Trim.ToUpper, registerDate, txtRemark.Text, 0, DateTime.Now, Session("username"), txtAddress.Text)

            End If
        Next
        ' Shown after the loop even when no row was ticked.
        ShowMessage("GST Registration Save Successfully", "success")
    End Sub
    Protected Sub ShowMessage(strTitle As String, strMessagetype As String)
        ' Backslashes are escaped and line breaks and single quotes are removed, so the text fits
        ' inside the single-quoted JavaScript string built below.
        strTitle = strTitle.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim strAlert = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", "", strTitle, strMessagetype)
        Dim Msgbuilder As New StringBuilder()

        Msgbuilder.Append("<script language='javascript'>")
        Msgbuilder.Append(strAlert)
        Msgbuilder.Append("</script>")
        ' Passing False means ScriptManager adds no script tags, which is why they are added by
        ' hand; a second registration with the same type and key "ajax" in one request is ignored.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", Msgbuilder.ToString, False)
    End Sub
End Class
