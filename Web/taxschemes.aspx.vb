' Manages organization types and the service tax schemes under them through a two-level tree, one
' panel of edit fields for each level, and a set of account links for each scheme per company and
' bill mode. PopulateTreeview rebuilds the tree from the business layer. Select_Change fills the
' panels and stores the chosen ids in Session("OrganizationTypeID") and
' Session("ServiceTaxSchemeID"). The save handlers read those ids back, because page fields do not
' survive a postback. BindCompany and displayAccontlinkdata fill fifteen account dropdowns for the
' chosen company and the bill mode in rbBill. Every write that returns 1 rebuilds the tree and
' clears the text boxes.
Imports System.Web.Security
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Text
Imports BusinessLogicLayer
Imports System.Net
Imports System.Web.UI.DataVisualization.Charting
Imports System.Drawing.Color

Partial Public Class Taxschemes
    Inherits PageBase
    ''' <summary>
    ''' A new page instance is built on each request, so this business object and the fields below
    ''' start fresh every postback. Anything that must survive between requests goes through Session
    ''' or the controls' view state.
    ''' </summary>
    Dim objTaxSchemesBL As New TaxschemesBL
    Dim RootNode As System.Web.UI.WebControls.TreeNode
    Dim ChildNode As System.Web.UI.WebControls.TreeNode
    Dim ParentNode As System.Web.UI.WebControls.TreeNode
    Dim selectednode As System.Web.UI.WebControls.TreeNode
    Dim UserName As String
    Dim HostName As String
    ''' <summary>
    ''' Set only on the request that selects a type node. The save handlers read the id from Session
    ''' instead, and btnSaveOT declares a local variable of the same name.
    ''' </summary>
    Dim organizationTypeID As Integer
    Dim strConnectionString As String
    ''' <summary>
    ''' The base Page_Load runs first. The tree is built only on the first request; on postbacks the
    ''' TreeView restores its nodes from view state.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If (Not (IsPostBack)) Then
                PopulateTreeview()
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Logs the exception under the "TaxSchemes" prefix. Callers already pass user and company, so
    ''' for user u1 and company C the text reads "TaxSchemesUser=u1; Additional Info=User=u1;
    ''' Comp=C", with no space after the prefix.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim info As New StringBuilder
            info.Append("" & "User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then
                info.Append("; " & "Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "TaxSchemes" + info.ToString)

        Catch e As Exception
            ' If logging itself throws, the second exception's full text is written straight into
            ' the response under a red heading.
            Response.Write(("<h1 style=") + """font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1>" + " <br />" + e.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Builds three levels: a root at depth 0, organization types at depth 1 (value from column 0,
    ''' text from column 1), and each type's schemes at depth 2 (value from column 0, text from
    ''' column 2). Every call in this class uses the default 0 for both arguments.
    ''' </summary>
    Private Sub PopulateTreeview(Optional ByVal intParentNodeNo As Integer = 0, Optional ByVal intChildNodeNo As Integer = 0)
        Try


            Dim dtParent As New DataTable
            Dim dtChild As New DataTable

            ' Clearing first keeps a rebuild after a save or delete from duplicating nodes. It
            ' also drops the current selection.
            tvOrganizationType.Nodes.Clear()
            RootNode = New System.Web.UI.WebControls.TreeNode("Organization Type")
            tvOrganizationType.Nodes.AddAt(0, RootNode)
            RootNode.Expand()
            dtParent = objTaxSchemesBL.GetOrganizationTypeNodeList(intParentNodeNo, SessionManager.GUID)

            For Each objDRParent As DataRow In dtParent.Rows
                ParentNode = New System.Web.UI.WebControls.TreeNode(objDRParent(1).ToString())
                ParentNode.Value = objDRParent(0)
                Me.tvOrganizationType.Nodes(0).ChildNodes.Add(ParentNode)

            Next
            ' Issues one scheme query per organization type, so the number of round trips grows
            ' with the number of types.
            For Each tn As System.Web.UI.WebControls.TreeNode In tvOrganizationType.Nodes(0).ChildNodes

                Dim ParentNodeValue As Integer = CInt(tn.Value)
                dtChild = objTaxSchemesBL.GetServiceTaxSchemesNodeList(ParentNodeValue, intChildNodeNo, SessionManager.GUID)

                For Each objDRChild As DataRow In dtChild.Rows
                    ChildNode = New System.Web.UI.WebControls.TreeNode(objDRChild(2).ToString())
                    ChildNode.Value = objDRChild(0).ToString()
                    tn.ChildNodes.Add(ChildNode)

                Next

            Next

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Node depth picks the panel: 0 is the root, 1 an organization type, 2 a scheme. The ids
    ''' stored in Session here are the ones that btnSaveOT, btnSaveST and btnSaveSTAccLink read on
    ''' later postbacks.
    ''' </summary>
    Protected Sub Select_Change(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Mono raises SelectedNodeChanged also when the Close buttons clear the selection.
            If tvOrganizationType.SelectedNode Is Nothing Then Exit Sub

            Dim dtTax As New DataTable
            TabContainer1.Tabs(1).Enabled = True

            Dim dtChildChild As New DataTable

            selectednode = New System.Web.UI.WebControls.TreeNode
            selectednode = tvOrganizationType.SelectedNode
            txtDescriptionOT.Text = selectednode.Text
            divRightSide.Visible = True
            If (selectednode.Depth = 1) Then

                ' Called with the selected type's id in place of the 0 used by PopulateTreeview.
                ' Only the first returned row is read.
                dtChildChild = objTaxSchemesBL.GetOrganizationTypeNodeList(CType(selectednode.Value, Integer), SessionManager.GUID)
                pnlST.Visible = False
                pnlOT.Visible = True
                btnAddST.Visible = True
                btnDeleteOT.Visible = True
                ' Kept in Session because the field is lost when this request ends.
                organizationTypeID = CType(selectednode.Value, Integer)
                Session("OrganizationTypeID") = organizationTypeID

                ' An empty result or a DBNull Remark makes this line throw, and the catch below
                ' logs it before BindCompany runs.
                txtRemarkOT.Text = CType(dtChildChild.Rows(0).Item("Remark"), String)
            ElseIf (selectednode.Depth = 2) Then
                ' Both the parent type id and the scheme id are passed, and the first row supplies
                ' the remark and both contributions.
                dtTax = objTaxSchemesBL.GetServiceTaxSchemesNodeList(CType(selectednode.Parent.Value, Integer), CType(selectednode.Value, Integer), SessionManager.GUID)
                pnlOT.Visible = False
                pnlST.Visible = True
                btnDeleteST.Visible = True
                btnInvalidate.Visible = True
                lblServiceTaxSchemeName.Visible = True

                lblServiceTaxSchemeName.Text = selectednode.Parent.Text + "->" + selectednode.Text
                txtDescriptionST.Text = selectednode.Text

                txtRemarkST.Text = CType(dtTax.Rows(0).Item("Remark"), String)
                ' The "0" format shows the contribution with no decimal places, so a stored 12.00
                ' appears as 12.
                txtServiceProvider.Text = Format((dtTax.Rows(0).Item("ServiceProvider_Contribution")), "0")
                txtServiceReceiver.Text = Format((dtTax.Rows(0).Item("ServiceReceiver_Contribution")), "0")


                ' The parent type id is stored as well, so that a following btnSaveST saves the
                ' scheme under the same type.
                Session("ServiceTaxSchemeID") = selectednode.Value
                Session("OrganizationTypeID") = selectednode.Parent.Value
            ElseIf (selectednode.Depth = 0) Then
                pnlOT.Visible = True
                pnlST.Visible = False
                btnAddST.Visible = False
                btnDeleteOT.Visible = False
                txtDescriptionOT.Text = ""
                txtRemarkOT.Text = ""
                txtDescriptionST.Text = ""
                txtRemarkST.Text = ""

                Session("OrganizationTypeID") = 0
            End If
            ' Runs at every depth, so the company list and account links are reloaded on each
            ' selection, including a selection of the root.
            BindCompany()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Shows a swal popup titled with the ModuleName app setting, where MessageType is "error" or
    ''' "success".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")


        ' The message goes inside a single-quoted JavaScript string, so apostrophes and line
        ' breaks would end or break the literal. For example, "Can't save" + vbCrLf becomes "Cant
        ' save". Mono's SqlException.Message repeats the text after a line feed: the first line is kept.
        Message = Message.Split(CChar(vbLf))(0).Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace("'", String.Empty)

        Dim lscript As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)

        Dim Sb As New StringBuilder

        Sb.Append("<script language='javascript'>")
        Sb.Append(lscript)
        Sb.Append("</script>")

        ' ScriptManager registers a startup script only once per type and key in a request. Since
        ' the key is always "ajax", only the first message of a request is shown. The last
        ' argument is False because the script tags are already in the string.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", Sb.ToString(), False)

    End Sub

    ''' <summary>
    ''' Clears the six text boxes only. The dropdowns and the panel visibility are left as they are.
    ''' </summary>
    Protected Sub Reset()
        Try
            txtDescriptionOT.Text = ""
            txtDescriptionST.Text = ""
            txtRemarkST.Text = ""
            txtRemarkOT.Text = ""
            txtServiceProvider.Text = ""
            txtServiceReceiver.Text = ""
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Moves every account dropdown back to its first item, rebinds the companies (which adds no
    ''' "Select" entry), then loads the account links for whichever company ends up selected. The
    ''' SelectedIndex writes assume each list already holds at least one item.
    ''' </summary>
    Protected Sub BindCompany()
        Try

            ddlServiceTaxAcc_Provider.SelectedIndex = 0
            ddlCessTaxAcc_Provider.SelectedIndex = 0
            ddlHCessTaxAcc_Provider.SelectedIndex = 0
            ddlSBCTaxAcc_Provider.SelectedIndex = 0
            ddlServiceTaxAcc_Receiver.SelectedIndex = 0
            ddlCessTaxAcc_Receiver.SelectedIndex = 0
            ddlHCessTaxAcc_Receiver.SelectedIndex = 0
            ddlSBCTaxAcc_Receiver.SelectedIndex = 0
            ddlServiceTaxAcc_Provision.SelectedIndex = 0
            ddlCessTaxAcc_Provision.SelectedIndex = 0
            ddlHCessTaxAcc_Provision.SelectedIndex = 0
            ddlSBCTaxAcc_Provision.SelectedIndex = 0
            ddlkkcServiceProvider.SelectedIndex = 0
            ddlKKCServiceReceiver.SelectedIndex = 0
            ddlkkcServicetaxProvision.SelectedIndex = 0
            Dim CompanyData As DataTable = New DataTable
            CompanyData = objTaxSchemesBL.GetCompany(SessionManager.GUID)
            ddlCompany.DataSource = CompanyData
            ddlCompany.DataTextField = "name"
            ddlCompany.DataValueField = "company_no"
            ddlCompany.DataBind()
            displayAccontlinkdata()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' First refills each account list with the chosen company's accounts, then selects the stored
    ''' account ids. Any list with no stored link stays on "Select", the value 0 inserted by
    ''' BindAccountName.
    ''' </summary>
    Public Sub displayAccontlinkdata()
        Try

            ' Only direct children of the panel are visited, so a dropdown nested inside another
            ' container would not be filled. The company list is skipped so its own items and
            ' selection are kept.
            For Each ctrl As Control In pnlServiceTaxAccountLink.Controls
                If TypeOf (ctrl) Is DropDownList Then
                    If ctrl.ID.ToString <> "ddlCompany" Then
                        BindAccountName(CInt(ddlCompany.SelectedValue), CType(ctrl, DropDownList))
                    End If
                End If
            Next

            ' CInt(Nothing) is 0, so before any scheme is selected this asks for links of scheme
            ' 0.
            Dim ServiceTaxSchemeID As Integer = CInt(Session("ServiceTaxSchemeID"))
            Dim getdata As DataTable
            ' Any bill mode other than 2 reads the mode 1 links. The two branches differ only in
            ' the mode passed to GetAccountlinkdata.
            If (CDbl(rbBill.SelectedItem.Value) <> 2) Then
                getdata = objTaxSchemesBL.GetAccountlinkdata(CInt(ddlCompany.SelectedValue), ServiceTaxSchemeID, 1)
                If (getdata.Rows.Count > 0) Then
                    ' Setting SelectedValue to an id missing from the list throws. When that
                    ' happens the catch logs it, and the dropdowns after this one keep their
                    ' earlier selection.
                    ddlServiceTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Provider"))
                    ddlCessTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Provider"))
                    ddlHCessTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Provider"))
                    ddlSBCTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Provider"))
                    ddlServiceTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Receiver"))
                    ddlCessTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Receiver"))
                    ddlHCessTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Receiver"))
                    ddlSBCTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Receiver"))
                    ddlServiceTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Provision"))
                    ddlCessTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Provision"))
                    ddlHCessTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Provision"))
                    ddlSBCTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Provision"))
                    ddlkkcServiceProvider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Provider"))
                    ddlKKCServiceReceiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Receiver"))
                    ddlkkcServicetaxProvision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Provision"))
                End If
            Else
                getdata = objTaxSchemesBL.GetAccountlinkdata(CInt(ddlCompany.SelectedValue), ServiceTaxSchemeID, 2)
                If (getdata.Rows.Count > 0) Then
                    ddlServiceTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Provider"))
                    ddlCessTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Provider"))
                    ddlHCessTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Provider"))
                    ddlSBCTaxAcc_Provider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Provider"))
                    ddlServiceTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Receiver"))
                    ddlCessTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Receiver"))
                    ddlHCessTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Receiver"))
                    ddlSBCTaxAcc_Receiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Receiver"))
                    ddlServiceTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("ServiceTaxAcc_Provision"))
                    ddlCessTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("CessTaxAcc_Provision"))
                    ddlHCessTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("HCessTaxAcc_Provision"))
                    ddlSBCTaxAcc_Provision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("SBCTaxAcc_Provision"))
                    ddlkkcServiceProvider.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Provider"))
                    ddlKKCServiceReceiver.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Receiver"))
                    ddlkkcServicetaxProvision.SelectedValue = Convert.ToInt32(getdata.Rows(0)("KKCTaxAcc_Provision"))
                End If
            End If

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Opens an empty scheme panel under the selected type. Setting the scheme id to 0 makes the
    ''' next btnSaveST pass 0 to InsertUpdateScheme, and the delete and invalidate buttons stay
    ''' hidden until an existing scheme is chosen.
    ''' </summary>
    Protected Sub btnAddST_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddST.Click
        Try
            pnlST.Visible = True
            pnlOT.Visible = False
            txtDescriptionST.Text = ""
            txtRemarkST.Text = ""
            txtServiceProvider.Text = ""
            txtServiceReceiver.Text = ""
            btnDeleteST.Visible = False
            btnInvalidate.Visible = False
            Session("ServiceTaxSchemeID") = 0
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub

    Protected Sub btnSaveOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveOT.Click
        Try
            Dim result As Integer
            Dim organizationTypeID As Integer
            HostName = Dns.GetHostName()
            ' The type id comes from Session as set by Select_Change. If no node was ever
            ' selected, CInt(Nothing) gives 0.
            organizationTypeID = CInt(Session("OrganizationTypeID"))
            Dim organizationDescription As String
            Dim remark As String
            organizationDescription = txtDescriptionOT.Text 'Description of the Company
            remark = txtRemarkOT.Text
            If (organizationDescription = "") Then
                ShowMessage("Please enter Description", "error")
                Exit Sub
            Else
                ' The machine name from Dns.GetHostName and the session user are recorded with the
                ' change.
                result = objTaxSchemesBL.InsertUpdateOrganization(organizationTypeID, organizationDescription, remark, CStr(Session("username")), CStr(HostName), SessionManager.GUID)
                ' Any result other than 1 leaves the tree and fields unchanged and shows no
                ' message.
                If (result = 1) Then
                    ShowMessage("Record Saved Successfully!!!", "success")
                    PopulateTreeview()
                    Reset()
                End If
            End If
        Catch ex As Exception
            ShowMessage(ex.Message.ToString, "error")
        End Try

    End Sub
    ''' <summary>
    ''' Checks the description, then the provider share, then the receiver share, and stops at the
    ''' first empty one. It saves against the scheme and type ids held in Session.
    ''' </summary>
    Protected Sub btnSaveST_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveST.Click

        Try
            Dim result As Integer
            Dim organizationTypeID As Integer
            HostName = Dns.GetHostName()
            organizationTypeID = CInt(Session("OrganizationTypeID"))
            Dim remark As String
            Dim taxSchemeDescription As String, ServiceProviderContribution As String, ServiceReceiverContribution As String
            Dim ServiceTaxSchemeID As Integer
            ServiceTaxSchemeID = CInt(Session("ServiceTaxSchemeID"))
            remark = txtRemarkST.Text
            taxSchemeDescription = txtDescriptionST.Text 'description of the Tax Scheme
            If (taxSchemeDescription = "") Then
                ShowMessage("Please enter Description", "error")
                Exit Sub
            End If
            ServiceProviderContribution = txtServiceProvider.Text '%Tax to be contributed by provider
            If (ServiceProviderContribution = "") Then
                ShowMessage("Please enter Service Provider", "error")
                Exit Sub
            End If
            ServiceReceiverContribution = txtServiceReceiver.Text '%Tax to be contributed by Receiver
            If (ServiceReceiverContribution = "") Then
                ShowMessage("Please enter Service Receiver", "error")
                Exit Sub
            End If

            ' CInt on the share text rounds halves to even, so "12.5" is saved as 12 and "13.5" as
            ' 14. Text that is not a number throws, and the catch shows that message.
            result = objTaxSchemesBL.InsertUpdateScheme(ServiceTaxSchemeID, organizationTypeID, taxSchemeDescription, CInt(ServiceProviderContribution), CInt(ServiceReceiverContribution), remark, CStr(Session("username")), CStr(HostName), SessionManager.GUID)
            If (result = 1) Then
                ShowMessage("Record Saved Successfully!!!", "success")
                PopulateTreeview()
                Reset()
            End If
        Catch ex As Exception
            ShowMessage(ex.Message.ToString, "error")
        End Try

    End Sub


    ''' <summary>
    ''' Only an exact "No" in the posted confirm_value field cancels. A missing field gives Nothing,
    ''' which is not equal to "No", so the delete goes ahead.
    ''' </summary>
    Protected Sub btnDeleteOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteOT.Click
        Dim str As String = Request.Form("confirm_value")
        If str = "No" Then
            Exit Sub
        Else
            Try

                Dim result As Integer
                Dim organizationTypeID As Integer
                ' Uses the tree's current selection rather than Session. With no node selected
                ' this throws, and the catch shows the message.
                organizationTypeID = CInt(tvOrganizationType.SelectedNode.Value)


                result = objTaxSchemesBL.DeleteOrganization(CInt(organizationTypeID), CStr(Session("username")))
                If (result = 1) Then
                    PopulateTreeview()
                    Reset()
                End If
            Catch ex As Exception
                ShowMessage(ex.Message, "error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Follows the same confirm rule as btnDeleteOT_Click. The id comes from the selected node,
    ''' which Select_Change only places at depth 2 when this button is shown.
    ''' </summary>
    Protected Sub btnDeleteST_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteST.Click
        Dim str As String = Request.Form("confirm_value")
        If str = "No" Then
            Exit Sub
        Else
            Try

                Dim result As Integer
                Dim ServiceTaxSchemeID As Integer
                ServiceTaxSchemeID = CInt(tvOrganizationType.SelectedNode.Value)


                result = objTaxSchemesBL.DeleteTaxScheme(CInt(ServiceTaxSchemeID), CStr(Session("username")))
                If (result = 1) Then
                    PopulateTreeview()
                    Reset()
                End If
            Catch ex As Exception
                ShowMessage(ex.Message, "error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Passes 1 as the second argument to InvalidateTaxScheme. The result is not checked, so the
    ''' tree is rebuilt and the fields cleared whatever the call returns.
    ''' </summary>
    Protected Sub btnInvalidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInvalidate.Click
        Dim str As String = Request.Form("confirm_value")
        If str = "No" Then
            Exit Sub
        Else
            Try
                objTaxSchemesBL = New TaxschemesBL
                Dim result As Integer
                Dim ServiceTaxSchemeID As Integer
                ServiceTaxSchemeID = CInt(tvOrganizationType.SelectedNode.Value)
                result = objTaxSchemesBL.InvalidateTaxScheme(CInt(ServiceTaxSchemeID), 1, CStr(Session("username")))
                PopulateTreeview()
                Reset()

            Catch ex As Exception
                ShowMessage(ex.Message, "error")
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Saves all fifteen account links for one company, scheme and bill mode in a single call.
    ''' Dropdowns left on "Select" are sent as 0.
    ''' </summary>
    Protected Sub btnSaveSTAccLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSTAccLink.Click

        Dim ServiceTaxSchemeID As Integer
        Dim result As Integer = 0
        Dim BillMode As Integer = 0
        ' This records the logged-in user from Session("username"), as the other saves
        ' do.
        UserName = CStr(Session("username"))
        HostName = Dns.GetHostName()
        selectednode = New System.Web.UI.WebControls.TreeNode
        selectednode = tvOrganizationType.SelectedNode

        ' Only a scheme node at depth 2 can own account links. The Nothing test comes first so
        ' that OrElse never reads Depth from a missing node.
        If (selectednode Is Nothing OrElse CInt(selectednode.Depth) = 1 OrElse CInt(selectednode.Depth) = 0) Then
            ShowMessage("Please Select Proper node", "error")
            Exit Sub
        End If

        ' The scheme id comes from Session, as set by Select_Change, not from the selected node
        ' itself.
        ServiceTaxSchemeID = CInt(Session("ServiceTaxSchemeID"))
        BillMode = CInt(rbBill.SelectedValue)
        Try
            ' SelectedValue is an empty string when the company list has no items.
            If (ddlCompany.SelectedValue = "") Then
                ShowMessage("Please Select Company", "error")
                Exit Sub
            End If

            objTaxSchemesBL = New TaxschemesBL

            ' The argument order is fixed by InsertUpdateServiceTaxSchemesAcc and mixes the
            ' groups: it does not follow provider, receiver, provision per tax. Keep each dropdown
            ' in its own position when editing.
            result = objTaxSchemesBL.InsertUpdateServiceTaxSchemesAcc(CInt(ddlCompany.SelectedValue), CInt(ddlServiceTaxAcc_Provider.SelectedValue), CInt(ddlServiceTaxAcc_Receiver.SelectedValue), CInt(ddlServiceTaxAcc_Provision.SelectedValue), UserName, HostName, ServiceTaxSchemeID, CInt(ddlCessTaxAcc_Provider.SelectedValue), CInt(ddlHCessTaxAcc_Provider.SelectedValue), CInt(ddlCessTaxAcc_Receiver.SelectedValue), CInt(ddlHCessTaxAcc_Receiver.SelectedValue), CInt(ddlCessTaxAcc_Provision.SelectedValue), CInt(ddlHCessTaxAcc_Provision.SelectedValue), CInt(BillMode), CInt(ddlSBCTaxAcc_Provider.SelectedValue), CInt(ddlSBCTaxAcc_Receiver.SelectedValue), CInt(ddlSBCTaxAcc_Provision.SelectedValue),
                                                                          CInt(ddlkkcServiceProvider.SelectedValue), CInt(ddlKKCServiceReceiver.SelectedValue), CInt(ddlkkcServicetaxProvision.SelectedValue))
            If (result = 1) Then
                ShowMessage("Record Saved Successfully!!!", "success")
                ' Rebuilding the tree clears the selection, so a further link save needs the
                ' scheme to be selected again.
                PopulateTreeview()
                Reset()
            End If
        Catch ex As Exception
            ShowMessage(ex.Message, "error")
        End Try

    End Sub

    ''' <summary>
    ''' Hides the scheme panel and drops the selection.
    ''' </summary>
    Protected Sub btnCloseST_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCloseST.Click
        pnlST.Visible = False
        ' Clearing the selection lets a later click on the same node raise the selection change
        ' again.
        If tvOrganizationType.SelectedNode IsNot Nothing Then tvOrganizationType.SelectedNode.Selected = False
    End Sub
    Protected Sub btnCloseSTAccLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCloseSTAccLink.Click
        pnlST.Visible = False
        If tvOrganizationType.SelectedNode IsNot Nothing Then tvOrganizationType.SelectedNode.Selected = False
    End Sub
    Protected Sub btnCloseOT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCloseOT.Click
        pnlOT.Visible = False
        If tvOrganizationType.SelectedNode IsNot Nothing Then tvOrganizationType.SelectedNode.Selected = False
    End Sub
    ''' <summary>
    ''' Reloads every account list for the newly chosen company and shows that company's stored
    ''' links for the current bill mode.
    ''' </summary>
    Protected Sub ddlCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlCompany.SelectedIndexChanged
        displayAccontlinkdata()
    End Sub
    ''' <summary>
    ''' Binds one list to the company's accounts, with Name as text and Id as value. A "Select" item
    ''' with value 0 goes at the top, so index 0 always means no account.
    ''' </summary>
    Protected Sub BindAccountName(ByVal CompanyNo As Integer, ByVal dropdownlist As DropDownList)
        Try
            Dim AccCodeData As DataTable = New DataTable
            AccCodeData = objTaxSchemesBL.GetAccount(CompanyNo)
            ' An empty result leaves the list's current items untouched, and no "Select" item is
            ' added.
            If (AccCodeData.Rows.Count > 0) Then
                dropdownlist.DataSource = AccCodeData
                dropdownlist.DataTextField = "Name"
                dropdownlist.DataValueField = "Id"
                dropdownlist.DataBind()
                dropdownlist.Items.Insert(0, New ListItem("Select", "0"))
            End If
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Every account list goes back to "Select" first, so that choices from the previous mode do
    ''' not stay when the new mode has no stored row. displayAccontlinkdata then rebinds the lists
    ''' and applies the new mode's links.
    ''' </summary>
    Protected Sub rbBill_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbBill.SelectedIndexChanged

        Try
            ddlServiceTaxAcc_Provider.SelectedIndex = 0
            ddlCessTaxAcc_Provider.SelectedIndex = 0
            ddlHCessTaxAcc_Provider.SelectedIndex = 0
            ddlSBCTaxAcc_Provider.SelectedIndex = 0
            ddlServiceTaxAcc_Receiver.SelectedIndex = 0
            ddlCessTaxAcc_Receiver.SelectedIndex = 0
            ddlHCessTaxAcc_Receiver.SelectedIndex = 0
            ddlSBCTaxAcc_Receiver.SelectedIndex = 0
            ddlServiceTaxAcc_Provision.SelectedIndex = 0
            ddlCessTaxAcc_Provision.SelectedIndex = 0
            ddlHCessTaxAcc_Provision.SelectedIndex = 0
            ddlSBCTaxAcc_Provision.SelectedIndex = 0
            ddlkkcServiceProvider.SelectedIndex = 0
            ddlKKCServiceReceiver.SelectedIndex = 0
            ddlkkcServicetaxProvision.SelectedIndex = 0
            displayAccontlinkdata()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("" & "User=" & Session("username"))
            strAdditionalInfo.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)

        End Try

    End Sub

End Class
