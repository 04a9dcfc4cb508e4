' Code-behind for a contractor maintenance page that moves between panels (contractor list, add
' form, contractor groups and a supplier registration view) by setting their Visible flags on each
' button click. Contractor groups are edited inline in gvContractorGroupDetails: add from the
' footer row, then edit, update or delete, each followed by BindContractorGroup so the grid
' matches the database and the current EditIndex. Shared WebMethods answer page scripts with JSON
' strings or arrays built from ContractorDL queries, and several of them scope the query by
' SessionManager.GUID. Most event handlers catch exceptions and pass them to ExceptionHandler
' along with the session's user and company names.
Imports System.Web.Script.Services
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization
Imports System.Web.SessionState
Imports System.Data.SqlClient
Imports System.Text
Imports System.Net
Imports System.Web.UI.HtmlControls
Imports HEntityFramework.Utils
Imports System.Text.RegularExpressions

Partial Class Contractor
    Inherits PageBase
    Implements IRequiresSessionState


    ''' <summary>
    ''' Opens the add form with the list and group panels hidden, and hides the delete, GST and
    ''' account-save controls.
    ''' </summary>
    Protected Sub imgbtnNew_Click(sender As Object, e As EventArgs) Handles imgbtnNew.Click
        Try
            divAddContractor.Visible = True
            divContractorGroup.Visible = False
            divContractorList.Visible = False

            GetCompany()
            iTrash.Visible = False
            imgbtnDelete.Visible = False
            GetContractorGroup(SessionManager.GUID)
            iPercent.Visible = False
            imgbtnGstRegistration.Visible = False
            btnSaveAcc.Visible = False

            ' The attached-documents grid is loaded only when a contractor number above zero is
            ' held in the hidden field.
            If hdContractorNo.Value > 0 Then
                DocUpload1.DocRefID = hdContractorNo.Value
                DocUpload1.DocTypeID = hdDocTypeID.Value
                DocUpload1.DocType = hDDocType.Value
                DocUpload1.FillGrid()

            End If

            ' Binding emptyTable leaves the remarks grid with no data rows, and setting
            ' TableSection puts its header inside a thead element.
            gvRemark.DataSource = emptyTable
            gvRemark.DataBind()
            gvRemark.HeaderRow.TableSection = TableRowSection.TableHeader


        Catch ex As Exception
            ' The context string has the form "User=<name>; Comp=<company>" and is built from
            ' Session values.
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Shows only the contractor group panel, after binding its grid.
    ''' </summary>
    Protected Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click
        Try
            BindContractorGroup()
            divAddContractor.Visible = False
            divContractorGroup.Visible = True
            divContractorList.Visible = False
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Fills the contractor dropdown and the grid for the supplier registration panel.
    ''' </summary>
    Protected Sub btnregSupplier_Click(sender As Object, e As EventArgs) Handles btnregSupplier.Click
        Try
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = False
            divRegSupplier.Visible = True

            Dim objContractorDL As DataAccessLayer.ContractorDL
            Dim ddlContractorDT As DataTable
            objContractorDL = New DataAccessLayer.ContractorDL
            ddlContractorDT = objContractorDL.GetContractorList(SessionManager.GUID)
            ddlCont.DataSource = ddlContractorDT
            ddlCont.DataTextField = "Contnm"
            ddlCont.DataValueField = "Contno"
            ddlCont.DataBind()
            ' The "--Select--" item with value "0" is inserted after DataBind because DataBind
            ' replaces the item list. Inserted before it, the item would be lost.
            ddlCont.Items.Insert(0, New ListItem("--Select--", "0", True))
            ContGRidBind()
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub gvContractorGroupDetails_RowCancelingEdit(sender As Object, e As GridViewCancelEditEventArgs) Handles gvContractorGroupDetails.RowCancelingEdit
        Try
            ' An EditIndex of -1 leaves edit mode, and the grid must be rebound for the change to
            ' show.
            gvContractorGroupDetails.EditIndex = -1
            BindContractorGroup()
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub gvContractorGroupDetails_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvContractorGroupDetails.RowCommand
        Try
            ' Only the "AddNew" command, raised from the footer row, is handled here, and other
            ' commands are ignored.
            If e.CommandName = "AddNew" Then
                Dim txtGroupName As TextBox
                txtGroupName = CType(gvContractorGroupDetails.FooterRow.FindControl("txtGroupNameFooter"), TextBox)
                ' A name that is blank after trimming is not saved, and the grid is rebound with
                ' an error message.
                If txtGroupName.Text.Trim() <> "" Then
                    Try
                        ' A group id of 0 is passed for a new group, and the id that comes back is
                        ' kept in hdContrGrpno.
                        hdContrGrpno.Value = objContractorDL.InsertUpdateContractorGroup(0, txtGroupName.Text, SessionManager.GUID, Session("username"))
                    Catch exp As Exception
                        BindContractorGroup()
                        ShowMessage(exp.Message.ToString(), "error")
                        ' Returning here skips the success message when the save throws, and the
                        ' exception text is shown instead.
                        Return
                    End Try
                    BindContractorGroup()
                    ShowMessage("Record Saved Successfully!!!", "success")

                Else
                    BindContractorGroup()
                    ShowMessage("Enter Group Name", "error")
                End If

            End If
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub gvContractorGroupDetails_RowDeleting(sender As Object, e As GridViewDeleteEventArgs) Handles gvContractorGroupDetails.RowDeleting
        Try
            Dim ContractorGroupID As Integer
            ' Cont_GroupID is read from DataKeys, so the grid's DataKeyNames must include it.
            ' e.RowIndex refers to a row on the current page.
            ContractorGroupID = Convert.ToInt32(gvContractorGroupDetails.DataKeys(e.RowIndex).Values("Cont_GroupID").ToString())
            Dim contrGrpDAL As New DataAccessLayer.ContractorDL
            hdContrGrpno.Value = ContractorGroupID
            Dim dt As New DataTable
            If hdContrGrpno.Value > 0 Then
                dt = contrGrpDAL.CheckContractorGroupIsInUse(hdContrGrpno.Value, SessionManager.GUID)
                ' If any row comes back, the group is in use and is not deleted.
                If dt.Rows.Count > 0 Then
                    BindContractorGroup()
                    ShowMessage("Contractor Group in use, can't delete Contractor Group", "error")
                Else
                    contrGrpDAL.DeleteContractorGroup(hdContrGrpno.Value)
                    ' The hidden id is set back to 0 after deletion so that no later action acts
                    ' on the deleted group.
                    hdContrGrpno.Value = 0
                    ShowMessage("Record Deleted Successfully!!!", "success")
                    BindContractorGroup()
                End If

            End If
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub gvContractorGroupDetails_RowEditing(sender As Object, e As GridViewEditEventArgs) Handles gvContractorGroupDetails.RowEditing
        Try
            gvContractorGroupDetails.EditIndex = e.NewEditIndex
            BindContractorGroup()
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub gvContractorGroupDetails_RowUpdating(sender As Object, e As GridViewUpdateEventArgs) Handles gvContractorGroupDetails.RowUpdating
        Try
            Dim contrgrpid As Integer
            ' The key is converted to Int64 and then stored in an Integer, so a value outside the
            ' Int32 range throws here.
            contrgrpid = Convert.ToInt64(gvContractorGroupDetails.DataKeys(e.RowIndex).Values("Cont_GroupID").ToString())
            Dim row As GridViewRow
            Dim txtContractorName As TextBox
            Dim contrGrpDAL As DataAccessLayer.ContractorDL
            row = DirectCast(gvContractorGroupDetails.Rows(e.RowIndex), GridViewRow)
            ' "txtGroupName" is the edit-template textbox of the row being updated.
            txtContractorName = TryCast(row.FindControl("txtGroupName"), TextBox)

            contrGrpDAL = New DataAccessLayer.ContractorDL()
            Dim dt As New DataTable
            dt = contrGrpDAL.CheckContractorIsExist(txtContractorName.Text, SessionManager.GUID)
            ' Any matching row for the typed name stops the update with "Record Already
            ' Available". Edit mode ends on every path.
            If dt.Rows.Count > 0 Then
                gvContractorGroupDetails.EditIndex = -1
                BindContractorGroup()
                ShowMessage("Record Already Available", "error")
            Else
                Try
                    hdContrGrpno.Value = contrGrpDAL.InsertUpdateContractorGroup(contrgrpid, txtContractorName.Text, SessionManager.GUID, Session("username"))

                Catch exp As Exception
                    gvContractorGroupDetails.EditIndex = -1
                    BindContractorGroup()
                    ShowMessage(exp.Message.ToString(), "error")
                    Return

                End Try
                gvContractorGroupDetails.EditIndex = -1
                BindContractorGroup()
                ShowMessage("Record Updated Successfully!!!", "success")

            End If

        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Returns to the list panel, reloads the groups and calls Reset.
    ''' </summary>
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Try
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
            GetContractorGroup(SessionManager.GUID)
            Reset()
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub imgbtnCreateAccount_Click(sender As Object, e As EventArgs) Handles imgbtnCreateAccount.Click
    End Sub

    ''' <summary>
    ''' Registers client script that pins the gridview_style header cells at 40px from the top once
    ''' the window scrolls past the header's first recorded top. Below that point, the cells go back
    ''' into the table flow.
    ''' </summary>
    Private Sub FreezeHeaderRowUponScroll()
        Dim script As String = "
<script type=""text/javascript"">
var gridview_header_top_position = 0;
$(document).ready(function() {
 $(window).scroll(function() 
{
try{
 var jHeaderRow = $('table.gridview_style tr th');
if(gridview_header_top_position == 0)
 gridview_header_top_position = jHeaderRow.offset().top;

if ($(window).scrollTop() >= gridview_header_top_position) 
 {
 //Persist the value of the left, the width and save them in the attribute
jHeaderRow.each(function() {
 var jHeaderCell = $(this);
if(jHeaderCell.attr('orginal_left') == null) //Make sure the attribute is assigned in one time deal.
{
var left = jHeaderCell.offset().left;
var browserInfo = navigator.userAgent.toLowerCase();

//The overlapping border between adjacent cells occurs.
//There is no absolute solution for that. Must apply the workaround for each browser.
if(browserInfo.indexOf('firefox') > -1) //For FireFox
{
jHeaderCell.attr('orginal_left', left - 1); //Must substract 1 pixel for FireFox
 jHeaderCell.attr('orginal_width', jHeaderCell.width());
}
 else
if(browserInfo.indexOf('ie') > -1 || browserInfo.indexOf('chrome') > -1 || browserInfo.indexOf('opera') > -1)
{
jHeaderCell.attr('orginal_left', left);
 //For browswers Chrome, Opera: Add up 1 pixel for the header cell's width
 jHeaderCell.attr('orginal_width', jHeaderCell.width() + 1);
 }
else
{
jHeaderCell.attr('orginal_left', left);
jHeaderCell.attr('orginal_width', jHeaderCell.width());
}
}
});

jHeaderRow.each(function() {
var jHeaderCell = $(this);
//var left = jHeaderCell.offset().left;

jHeaderCell.css('position', 'fixed');
jHeaderCell.css('top', '40px');

//Restore the left and width after changing cell's position
jHeaderCell.css('left', jHeaderCell.attr('orginal_left') + 'px');
jHeaderCell.css('width', jHeaderCell.attr('orginal_width') + 'px');
});
}
else
{
jHeaderRow.css('position', ''); //Put it back where the orginal position belongs
jHeaderRow.css('top', gridview_header_top_position + 'px');
}
} catch(e) {alert(e);}
});
}); 
</script>
    "
        ' The key "script_scroll" lets the page emit this script once per request. False is passed
        ' because the string already contains its own script tags.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "script_scroll", script, False)
    End Sub

    ''' <summary>
    ''' Returns a JSON array of objects such as [{"Name":"Cash","Id":"12"}] built from the
    ''' Account_Name and Account_NO columns, and "[]" when no rows come back.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetAccounts(groupNo As Integer, companyId As Integer) As String
        Dim js As JavaScriptSerializer
        Dim ac As List(Of Account)
        Dim list As DataTable
        Dim st As String
        js = New JavaScriptSerializer()
        ac = New List(Of Account)()
        Dim objAccount As Account
        objAccount = New Account()
        list = New DataTable()

        Dim objNewBridgeDL As New DataAccessLayer.ContractorDL
        ' The middle argument is always passed as 0.
        list = objNewBridgeDL.GetAccounts(groupNo, 0, Val(companyId))
        For Each dr As DataRow In list.Rows
            objAccount = New Account()
            objAccount.Name = dr("Account_Name").ToString
            objAccount.Id = dr("Account_NO").ToString
            ac.Add(objAccount)
        Next
        st = js.Serialize(ac)
        Return st
    End Function

    Protected Sub imgSearchContractor_Click(sender As Object, e As ImageClickEventArgs) Handles imgSearchContractor.Click
        Try
            ' The pager is reset to its first page and initial size before GridSearch runs, so a
            ' new search never opens on a page left from an earlier search.
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            GridSearch()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            'To bind the search list when no of pages increases.
            Dim txtPageNumber As TextBox = CType(GridViewPager.FindControl("txtPageNumber"), TextBox)
            ' The page textbox is set to "1" so that it matches the reset pager.
            txtPageNumber.Text = "1"
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Clears the remark grid and the form, reloads the contractor list and shows only the list
    ''' panel.
    ''' </summary>
    Protected Sub btnbackContractor_Click(sender As Object, e As EventArgs)
        Try
            gvRemark.DataSource = emptyTable
            gvRemark.DataBind()
            gvRemark.HeaderRow.TableSection = TableRowSection.TableHeader
            ClearControls()
            BindContractorList()
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    Protected Sub btnbk_Click(sender As Object, e As EventArgs) Handles btnbk.Click
        ' Redirecting to the same URL turns the postback into a fresh GET, so view state and panel
        ' visibility start over. endResponse True stops the rest of this request.
        Response.Redirect(System.Web.HttpContext.Current.Request.Url.ToString(), True)
    End Sub

    ''' <summary>
    ''' Rebinds the supplier grid whenever another contractor is chosen in the dropdown.
    ''' </summary>
    Protected Sub ddlCont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCont.SelectedIndexChanged
        Try
            ContGRidBind()
        Catch ex As Exception
            Dim MsgStr As New StringBuilder()
            MsgStr.Append("User=" & Session("username"))
            MsgStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, MsgStr.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Maps each category row to a ProductDetails that carries only its code and name.
    ''' </summary>
    <WebMethod()>
    Public Shared Function BindCategory(Lib_Id As Integer) As ProductDetails()

        Dim DAL As New DataAccessLayer.ContractorDL
        Dim dt As New DataTable
        Dim pd As List(Of ProductDetails) = New List(Of ProductDetails)
        dt = DAL.GetCategoryList(Lib_Id)
        For Each row As DataRow In dt.Rows
            Dim Product As New ProductDetails()
            Product.m_Category_Code = row("Category_code").ToString()
            Product.Category_name = row("Category_name").ToString()
            pd.Add(Product)
        Next
        Return pd.ToArray()
    End Function

    <WebMethod()>
    Public Shared Function BindContractor() As ProductDetails()

        Dim DAL As New DataAccessLayer.ContractorDL
        Dim dt As New DataTable
        Dim pd As List(Of ProductDetails) = New List(Of ProductDetails)
        Dim drrow As DataRow
        dt = DAL.GetContractorGuidWise(SessionManager.GUID)
        ' The placeholder row sets columns 0 and 1 by position, while the loop below reads
        ' "Contno" and "Contnm" by name. This only lines up if those are the first two columns of
        ' the result, in that order.
        drrow = dt.NewRow()
        drrow(0) = "0"
        drrow(1) = "---Select-"
        dt.Rows.InsertAt(drrow, 0)
        For Each row As DataRow In dt.Rows
            Dim Product As New ProductDetails()
            Product.Contno = row("Contno").ToString()
            Product.Contnm = row("Contnm").ToString()
            pd.Add(Product)
        Next
        Return pd.ToArray()
    End Function

    <WebMethod()>
    Public Shared Function InsertUpdate(objGst As Object) As String
        Try


            Dim objNewBridgeDL As New DataAccessLayer.ContractorDL
            Dim objSerializer = New JavaScriptSerializer()
            ' ConvertToType turns the loosely typed object from the posted JSON into a
            ' ContractorGST.
            Dim objGst1 As HEntityFramework.ContractorGST = objSerializer.ConvertToType(Of HEntityFramework.ContractorGST)(objGst)

            Dim arr As System.Net.IPAddress() = Dns.GetHostAddresses(Dns.GetHostName())
            Dim ip As String = ""
            If arr.Length > 1 Then
                ip = arr(1).ToString()
            Else
                ip = arr(0).ToString()
            End If
            Dim strIpAddress As String = ip

            objNewBridgeDL.InsertUpdateGSTReg(objGst1)
            ' Returns JSON text and never throws. On failure, SerializeObject quotes and escapes
            ' the message, so a message with a quote such as bad "x" becomes "bad \"x\"" and the
            ' response stays valid JSON.
            Return "{""Result"":""Success""}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & Newtonsoft.Json.JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    ''' <summary>
    ''' Returns the rows that match the given PAN and contractor number as a JSON array of objects.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetContPAN(PAN As String, ContractorNo As String) As String

        Dim DAL As New DataAccessLayer.ContractorDL
        Dim dt As New DataTable
        dt = DAL.GetContPAN(PAN, ContractorNo)
        Dim jsonList As String = ConvertDataTableTojSonString(dt)
        Return jsonList
    End Function
    ''' <summary>
    ''' Turns each row into a dictionary keyed by column name. For example, columns A and B with one
    ''' row (1, "x") give [{"A":1,"B":"x"}], and a table with no rows gives "[]".
    ''' </summary>
    Public Shared Function ConvertDataTableTojSonString(dataTable As DataTable) As String
        Dim js As New JavaScriptSerializer()
        Dim tableList As New List(Of Dictionary(Of String, Object))()
        For Each dr As DataRow In dataTable.Rows
            Dim tRow As New Dictionary(Of String, Object)()
            For Each dc As DataColumn In dataTable.Columns
                tRow.Add(dc.ColumnName, dr(dc))
            Next
            tableList.Add(tRow)

        Next

        Dim json As String = js.Serialize(tableList)
        Return json

    End Function

    <WebMethod(EnableSession:=True)>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetPageList() As String
        Dim DAL As New DataAccessLayer.ContractorDL
        Dim dt As New DataTable
        ' The page number 106 is fixed here rather than taken from the caller.
        dt = DAL.GetPageList(106)
        ' Newtonsoft serializes a DataTable as an array with one object per row.
        Dim userrowsJSON As String = Newtonsoft.Json.JsonConvert.SerializeObject(dt)
        Return userrowsJSON

    End Function
    <WebMethod(EnableSession:=True)>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetControlsList(PageNo As String) As String
        Dim DAL As New DataAccessLayer.ContractorDL
        Dim dt As New DataTable
        ' Val parses the leading number of PageNo, so "12" gives 12 and text with no leading
        ' digits gives 0.
        dt = DAL.GetControlsList(Val(PageNo), SessionManager.GUID)
        Dim userrowsJSON As String = Newtonsoft.Json.JsonConvert.SerializeObject(dt)
        Return userrowsJSON
    End Function
    <WebMethod(EnableSession:=True)>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function SaveControls(objControls As Object) As Boolean
        Dim bSaveSuccess As Boolean = False
        Dim objSerializer = New JavaScriptSerializer()
        Dim blnSuccess As Boolean = False
        Dim objPageControlsList As PageControlsList = objSerializer.ConvertToType(Of PageControlsList)(objControls)
        Dim dt As New DataTable
        Dim Cdal As New DataAccessLayer.ContractorDL

        ' The array bound 1 creates two columns. Rows.Add below must supply CId and IsMandatory in
        ' that order to match them.
        dt.Columns.AddRange(New DataColumn(1) {New DataColumn("CId", GetType(Integer)), New DataColumn("IsMandatory", GetType(Boolean))})
        ' Each control in the posted list becomes one row, and an empty list sends an empty table.
        For Each pgCntrl As PageControls In objPageControlsList.PageControls

            With pgCntrl
                dt.Rows.Add(.CId, .IsMandatory)
            End With

        Next
        Dim iMaxCompId As Integer = Cdal.SaveControls(dt, SessionManager.GUID)
        If iMaxCompId > 0 Then
            bSaveSuccess = True
        End If
        Return bSaveSuccess
    End Function

    Protected Sub gvContractorList_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvContractorList.RowDataBound
        ' Highlights the search text inside the name and PAN labels of data rows. Header, footer
        ' and pager rows are skipped.
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim ContractorName As Label
            Dim PANNo As Label
            ContractorName = CType(e.Row.FindControl("lblContractorName"), Label)
            PANNo = CType(e.Row.FindControl("lblPANNo"), Label)

            If Not String.IsNullOrEmpty(txtContractorName.Text.Trim()) Then

                ' Regex.Escape makes the search text match literally, so "a.b" matches only "a.b".
                ' With IgnoreCase, a search for "build" in "Acme Builders" gives "Acme <span
                ' class='SearchTextHighlight'>Build</span>ers", keeping the label's own casing.
                ContractorName.Text = Regex.Replace(ContractorName.Text.Trim(), Regex.Escape(txtContractorName.Text.Trim()), New MatchEvaluator(AddressOf UpdateContractorText), RegexOptions.IgnoreCase)

            End If
            ' The PAN label is highlighted the same way through UpdatePANText, and only when the
            ' PAN search box is not blank.
            If Not String.IsNullOrEmpty(txtContractorPANNo.Text.Trim()) Then

                PANNo.Text = Regex.Replace(PANNo.Text.Trim(), Regex.Escape(txtContractorPANNo.Text.Trim()), New MatchEvaluator(AddressOf UpdatePANText), RegexOptions.IgnoreCase)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Wraps the matched text, in its original casing, in a span with the SearchTextHighlight
    ''' class.
    ''' </summary>
    Private Shared Function UpdateContractorText(ByVal matchContractorName As Match) As String
        Return String.Format("<span class='SearchTextHighlight'>{0}</span>", matchContractorName.Value)
    End Function

End Class
