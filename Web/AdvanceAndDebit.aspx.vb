' Code-behind for a page that lists contractor vouchers in a filtered, paged grid and lets the
' user approve, delete or print the rows, plus two page methods that return JSON to client script.
' On first load the page sets a default date window and hides every action button. Refresh and
' pager events both go through BindGrid, which reads the filters from text boxes, check boxes and
' hidden fields, queries AdvanceAndDebitDL, and shows the buttons only when rows come back. The
' approve and delete handlers walk the bound grid rows and call the data layer once per checked
' row. They write each outcome back into that row's labels without rebinding, so the grid shows
' the new state until the next search. Failures in the server-side handlers are logged through
' ExceptionHandler with the session user and company.
Imports System.Collections.Generic
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports BusinessLogicLayer
Imports System.Web
Imports System.Configuration
Imports System.Web.Script.Services
Imports Newtonsoft.Json
Imports System.Collections
Imports System.Web.Services
Imports System.Text

Partial Class AdvanceAndDebit
    Inherits PageBase

    Private oblSearchBl As New SearchBL
    ''' <summary>
    ''' Client script gathered during the request and emitted once in Page_PreRender under the key
    ''' "ajax".
    ''' </summary>
    Dim strRegisterClientScript As String = ""

    ''' <summary>
    ''' The base page's Page_Load runs before any of this page's setup.
    ''' </summary>
    Protected Overrides Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            ' Defaults are set only on the first request, so dates the user typed survive
            ' postbacks.
            If Not IsPostBack Then

                ' The pager starts hidden and only appears after BindGrid finds rows.
                GridViewPager.PopulatePager(GridViewPager.PagerHide)
                ' The default window runs from 90 days back to one day ahead, in the dd/MM/yyyy
                ' text form that BindGrid passes on unchanged.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-90), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy")
                ' Print, Excel, approve and delete controls stay hidden until a search returns
                ' rows.
                btnPrint.Visible = False
                iBtnPrint.Visible = False
                btnExcel.Visible = False
                iBtnExcel.Visible = False
                btnUpdateStatus.Visible = False
                btnDelete.Visible = False

            End If
            ' This runs on every request, postbacks included, so the hidden field always carries
            ' the current SessionManager.GUID.
            hdGUID.Value = SessionManager.GUID
        Catch ex As Exception
            ' The log context holds the session user and company; the same block is repeated in
            ' every handler on this page.
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PreRender fires after all control event handlers, so anything they append to
    ''' strRegisterClientScript is included. SetChosen() is appended last on every request.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript += "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' Logs through Services.ErrorHandlingService. If logging itself throws, it falls back to
    ''' writing a red "Error in Application" heading and the logging exception's text straight into
    ''' the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            ' An empty strAdditionalInfo is left out, so the logged text is then just the user
            ' part.
            If strAdditionalInfo.Length > 0 Then
                sbError.Append("; Additional Info=" & strAdditionalInfo)
            End If
            ' The logged message is the page-name literal followed directly by the "User=..."
            ' text, with no separator between them.
            Services.ErrorHandlingService(ex, "AdnancedAndDebit.aspx" & sbError.ToString)
        Catch exp As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exp.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A static page method callable from client script; it uses no session state. Because it
    ''' returns a String under a JSON response format, the envelope it builds arrives as a JSON
    ''' string and must be parsed a second time on the client.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GETDRCR(Option_Id As Integer) As String

        Dim response As String
        Try

            ' Options 4 and 5 are folded into 0, and 0 then becomes -1. For example, 5 → 0 → -1
            ' and 0 → -1, while 3 is passed through as 3.
            If Option_Id = 4 Or Option_Id = 5 Then
                Option_Id = 0
            End If
            If Option_Id = 0 Then

                Option_Id = -1
            End If
            Dim objAdvanceAndDebitDL As New AdvanceAndDebitDL
            Dim dttypeList As DataTable = objAdvanceAndDebitDL.LoadDebitCreditType(Option_Id)
            ' The envelope is built by hand. Newtonsoft serializes the DataTable as an array of
            ' row objects under "Data".
            response = "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dttypeList) & "}"
        Catch ex As Exception
            ' The message goes through the serializer, so quotes and backslashes in it are escaped
            ' into a valid JSON string.
            response = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try

        Return response

    End Function

    ''' <summary>
    ''' Builds one spreadsheet per report page and returns their relative paths as a serialized
    ''' ExportExcelResponse. EnableSession lets the data layer and the spreadsheet service run with
    ''' the caller's session. Page 1 is fetched first only to learn whether data exists and how many
    ''' pages there are.
    ''' </summary>
    <WebMethod(EnableSession:=True)>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function Excel(ProjId As String, ContractorID As String, WONo As String, dtFromDate As String, dtToDate As String, Pending As String, Approve As String, Status As String, Filter As String) As String
        Dim objresponse As New ExportExcelResponse
        Try
            Dim objAdvanceAndDebitDL As New AdvanceAndDebitDL
            Dim orderitem As New List(Of ExportExcelFileList)
            Dim strErrMeg As String = ""
            Dim IsSucess As Boolean = False
            Dim PageNo As Integer = 1
            ' The result set is read by position. Table 0 row 0 supplies Total_Pages,
            ' ReportFileName and LogoFilePath, and table 2 is checked for rows to decide whether
            ' there is anything to export.
            Dim ds As DataSet = objAdvanceAndDebitDL.ExpRpt_AdvAndDebitBrowse(ProjId, ContractorID, WONo, dtFromDate, dtToDate, Pending, Approve, Status, Filter, PageNo)
            If Not ds.Tables(2) Is Nothing AndAlso ds.Tables(2).Rows.Count > 0 Then
                ' Total_Pages is converted through its string form with CInt.
                Dim TotalPageno As Integer = CInt(ds.Tables(0).Rows(0)("Total_Pages").ToString())


                Dim objItem As New ExportExcelFileList
                Dim lstResult As New ArrayList
                ' One tick value is taken for the whole export, so all files of a run share the
                ' same name stem and differ only in the page suffix.
                Dim newTick As String = DateTime.Now.Ticks.ToString()


                If TotalPageno = 1 Then
                    ' The file name is ReportFileName + ticks + "_" + page number padded to five
                    ' digits. For example, page 3 gives a suffix of "_00003".
                    lstResult = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0)("ReportFileName").ToString() & newTick & "_" & PageNo.ToString("D5"), ds.Tables(0).Rows(0)("LogoFilePath").ToString())
                    ' lstResult is read by position: (0) is the success flag, (1) is the created
                    ' file name and (2) is the error text.
                    If lstResult(0) = True Then
                        IsSucess = True
                        ' The "Temp/" prefix makes the entry a path relative to the site, which
                        ' the client uses to fetch the file.
                        objItem.FileNmae = "Temp/" & lstResult(1)
                        orderitem.Add(objItem)
                    Else
                        IsSucess = False
                        strErrMeg = lstResult(2)
                    End If
                Else
                    ' PageNo runs from 0 and is passed as PageNo + 1, so page 1 is fetched again
                    ' here and pages 1..N are each exported. For example, Total_Pages = 3 gives
                    ' calls for pages 1, 2 and 3.
                    For PageNo = 0 To TotalPageno - 1
                        ' A fresh item per page keeps each list entry a separate object; reusing
                        ' one would make every entry point at the last file name.
                        objItem = New ExportExcelFileList
                        ds = objAdvanceAndDebitDL.ExpRpt_AdvAndDebitBrowse(ProjId, ContractorID, WONo, dtFromDate, dtToDate, Pending, Approve, Status, Filter, PageNo + 1)
                        ' A page whose table 2 is empty is skipped without changing IsSucess. If
                        ' every page is empty, the response reports failure with an empty message.
                        If Not ds.Tables(2) Is Nothing AndAlso ds.Tables(2).Rows.Count > 0 Then
                            lstResult = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0)("ReportFileName").ToString() & newTick & "_" & (PageNo + 1).ToString("D5"), ds.Tables(0).Rows(0)("LogoFilePath").ToString())
                            If lstResult(0) = True Then
                                IsSucess = True
                                objItem.FileNmae = "Temp/" & lstResult(1)
                                orderitem.Add(objItem)
                            Else
                                IsSucess = False
                                strErrMeg = lstResult(2)
                                ' The first failed page stops the loop. Files already created stay
                                ' on disk, but the response carries only the error and no file
                                ' list.
                                Exit For
                            End If
                        End If
                    Next
                End If

                If IsSucess Then
                    objresponse.IsSuccess = True
                    objresponse.ExportExcelFileList = orderitem
                Else
                    objresponse.IsSuccess = False
                    objresponse.ClientMessage = strErrMeg
                End If

            Else
                ' No rows on the first page means nothing is generated, and the client receives
                ' "No Record".
                objresponse.ClientMessage = "No Record"
                objresponse.IsSuccess = False
            End If

        Catch ex As Exception
            objresponse.IsSuccess = False
            objresponse.ClientMessage = ex.Message
        End Try
        ' Result and TotalPages are never set here, so they serialize as null and 0.
        Return JsonConvert.SerializeObject(objresponse)
    End Function
    ''' <summary>
    ''' Shows a SweetAlert box through a startup script, titled with the ModuleName app setting. The
    ''' script key "showMessage" is fixed, so only the first call in a request registers; later
    ''' calls with the same key are ignored.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")

        ' The text is embedded in a single-quoted JavaScript string. Backslashes are doubled, line
        ' breaks are removed and single quotes are dropped. For example, "Can't save" becomes
        ' "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces in the format string produce the literal braces of the object passed to
        ' swal.
        Dim script As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim sb As New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(script)
        sb.Append("</script>")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", sb.ToString(), False)
    End Sub
    ''' <summary>
    ''' Runs the browse query for the current pager page and filters, binds the grid, and sizes the
    ''' pager. Table 0 holds the page's rows, and table 1 row 0 column 0 holds the total record
    ''' count across all pages.
    ''' </summary>
    Private Sub BindGrid()
        Try

            ' Approve and delete are hidden before the query, so they stay hidden when no rows
            ' come back or an exception is thrown.
            btnUpdateStatus.Visible = False
            btnDelete.Visible = False
            Dim objAdvanceAndDebitDL As New AdvanceAndDebitDL
            Dim Rec_Count As Integer
            Dim ds As DataSet
            Dim Pending As Integer = 0
            Dim Approve As Integer = 0
            ' The two check boxes become 1/0 flags: chkUnbilledOnly feeds Pending and
            ' chkNormalOnly feeds Approve.
            If chkUnbilledOnly.Checked = True Then Pending = 1 Else Pending = 0
            If chkNormalOnly.Checked = True Then Approve = 1 Else Approve = 0
            ' The pager's current page is shifted by its page-index difference to get the page
            ' number the query expects.
            Dim PageNumber As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' The hidden-field filters go through Val, so an empty or non-numeric value is sent as
            ' 0. The dates are passed as the raw text-box strings.
            ds = objAdvanceAndDebitDL.GetAdvanceAndDebitsBrowse(PageNumber,
                                                               GridViewPager.PagerDataContainerSize, _
                                                               txtFromDate.Text, _
                                                               txtToDate.Text, _
                                                               Val(hdContractor.Value), _
                                                               Val(hdCriteria.Value), _
                                                                Val(hdWONo.Value),
                                                               Val(hdProjNo.Value),
                                                               Val(hdStatus.Value),
                                                               Pending,
                                                               Approve,
                                                               SessionManager.GUID)

            Rec_Count = 0
            If ds.Tables(1) IsNot Nothing AndAlso ds.Tables(1).Rows.Count > 0 Then
                Rec_Count = ds.Tables(1).Rows(0)(0)
            End If
            GridViewPager.Visible = False
            If Not (ds Is Nothing) Then

                If ds.Tables(0).Rows.Count > 0 Then
                    btnUpdateStatus.Visible = True
                    btnDelete.Visible = True
                    GridViewPager.PagerRecordCount = Rec_Count
                    gvAdvAndDbtBrowse.DataSource = ds.Tables(0)
                    gvAdvAndDbtBrowse.DataBind()
                    ' HeaderRow is set only here, after a bind with rows, so it is never Nothing
                    ' at this point. The header is rendered inside a thead section.
                    gvAdvAndDbtBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                    btnPrint.Visible = True
                    iBtnPrint.Visible = True
                    btnExcel.Visible = True
                    iBtnExcel.Visible = True

                    ' Decimal.Divide keeps the fraction. For example, 45 records with a page size
                    ' of 20 gives 2.25, and the ceiling is 3 pages. A page size of 0 would throw
                    ' and be logged by the catch below.
                    Dim RemainingRecords As Double = Decimal.Divide(Rec_Count, GridViewPager.PagerDataContainerSize)
                    Dim No_Pages As Integer = Math.Ceiling(RemainingRecords)

                    ' PagerMaxPageIndex is the rounded-up page count, so a partly filled last page
                    ' still gets its own index.
                    GridViewPager.PagerMaxPageIndex = Math.Ceiling(RemainingRecords)

                    GridViewPager.Visible = True

                Else
                    btnPrint.Visible = False
                    iBtnPrint.Visible = False
                    btnExcel.Visible = False
                    iBtnExcel.Visible = False
                    ' Binding Nothing clears the grid, so Rows.Count is 0 when imgbtnRefresh_Click
                    ' checks it.
                    gvAdvAndDbtBrowse.DataSource = Nothing
                    gvAdvAndDbtBrowse.DataBind()
                End If

            End If
            ' Column 1 is the column the approve and delete handlers reveal whenever a row's error
            ' label is filled, so each rebind hides it again.
            gvAdvAndDbtBrowse.Columns(1).Visible = False
        Catch ex As Exception
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Raised by the pager when the page changes. Any row edit is cancelled before rebinding.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        gvAdvAndDbtBrowse.EditIndex = -1
        BindGrid()
    End Sub

    ''' <summary>
    ''' A new search: the page size goes back to its initial value and the pager to the first page
    ''' before the query runs.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnRefresh.Click
        Try
            btnUpdateStatus.Enabled = True
            btnDelete.Enabled = True
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage

            BindGrid()
            ' BindGrid sets PagerRecordCount and PagerMaxPageIndex before PopulatePager is called
            ' with the current page.
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

            ' Button enablement follows the rows actually bound; btnExcel ends enabled in both
            ' branches.
            If gvAdvAndDbtBrowse.Rows.Count > 0 Then
                btnUpdateStatus.Enabled = True
                btnDelete.Enabled = True
                btnPrint.Enabled = True
                btnExcel.Enabled = True
            Else
                btnUpdateStatus.Enabled = False
                btnDelete.Enabled = False
                btnPrint.Enabled = False
                btnExcel.Enabled = True

            End If
        Catch ex As Exception
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Approves each checked row, applying state, permission and amount checks in order, and
    ''' reports failures in that row's error label instead of stopping. An expired session (username
    ''' Nothing) makes the handler do nothing and show no message. A non-numeric label value makes
    ''' Convert.ToInt32 throw, which ends the loop and leaves later rows unprocessed.
    ''' </summary>
    Protected Sub btnUpdateStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateStatus.Click
        Try
            Dim status As Integer = 0
            Dim objAdvanceAndDebitDL As DataAccessLayer.AdvanceAndDebitDL
            ' The error column starts hidden and becomes visible as soon as any row gets an error.
            gvAdvAndDbtBrowse.Columns(1).Visible = False
            If Not IsNothing(Session("username")) Then
                objAdvanceAndDebitDL = New AdvanceAndDebitDL
                For Each row As GridViewRow In gvAdvAndDbtBrowse.Rows
                    Dim chksel As CheckBox = DirectCast(row.FindControl("cbSelect"), CheckBox)
                    Dim lblError As Label = DirectCast(row.FindControl("lblError"), Label)
                    If chksel.Checked Then
                        ' The counter includes every checked row, including those later rejected.
                        ' It only decides which final message is shown.
                        status = status + 1

                        Dim lblcvoucher_Id As Label = DirectCast(row.FindControl("lblcvoucher_Id"), Label)
                        Dim lblAmt As Label = DirectCast(row.FindControl("lblAmt"), Label)
                        Dim sstatus As Label = DirectCast(row.FindControl("lblStatus"), Label)
                        Dim lblIsApproved As Label = DirectCast(row.FindControl("lblIsApproved"), Label)

                        ' A voucher already approved (lblIsApproved = 1) or marked deleted
                        ' (lblStatus = 1) is rejected before any database lookup.
                        If Convert.ToInt32(lblIsApproved.Text) = 1 Then
                            lblError.Text = "Cannot approve this voucher. It is already approved."
                            lblError.ToolTip = lblError.Text
                            gvAdvAndDbtBrowse.Columns(1).Visible = True
                        ElseIf Convert.ToInt32(sstatus.Text) = 1 Then
                            lblError.Text = "Cannot approve this voucher. It is marked as deleted."
                            lblError.ToolTip = lblError.Text
                            gvAdvAndDbtBrowse.Columns(1).Visible = True
                        Else
                            Dim dtHODetail As New DataTable

                            Dim dtVDetail As New DataTable
                            Dim CVoucher_Type As Integer
                            Dim wono As Integer


                            ' The voucher type and work order number come from the database by
                            ' voucher id, not from the row's labels.
                            dtVDetail = objAdvanceAndDebitDL.GetVoucherTypeAndWO(Convert.ToInt32(lblcvoucher_Id.Text))
                            If Not IsNothing(dtVDetail) Then
                                CVoucher_Type = dtVDetail(0)("CVoucher_Type")
                                wono = dtVDetail(0)("Wo_No")
                            Else
                                lblError.Text = "Error finding Voucher details"
                                lblError.ToolTip = lblError.Text
                                gvAdvAndDbtBrowse.Columns(1).Visible = True
                                Continue For
                            End If

                            ' Val turns empty amount text into 0.
                            Dim Amount As Double = Val(lblAmt.Text)

                            ' The work order header is loaded and refreshed before its balance
                            ' properties are read by the type checks below.
                            Dim obj As New WOHeader(wono)
                            obj.Refresh()


                            ' Each type block first requires a non-empty process list for the
                            ' session user and project, then applies its own amount limit. For a
                            ' debit note, approval needs GetWO_Balance + OtherSecurities ≥ Amount.
                            ' For example, 10,000 + 2,000 rejects 12,500 and accepts 12,000.
                            If CVoucher_Type = 1 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppCDN)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have authority to approve Contractor Debit Note."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                ElseIf obj.GetWO_Balance + obj.OtherSecurities < Amount Then
                                    lblError.Text = " This debit is higher than the work balance amount"
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If


                            ' For a credit note, an amount equal to the balance is also rejected.
                            ' For example, with a balance of 5,000, an amount of 5,000 fails and
                            ' 4,999 passes.
                            If CVoucher_Type = 2 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppCCN)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have authority to approve Contractor Credit Note."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For

                                ElseIf Amount >= obj.GetWO_Balance Then
                                    lblError.Text = " This credit is higher or equal to the work order balance amount"
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If
                            ' For an advance, the limit is GetAdvance_Max_Allowed for the project
                            ' from hdProjNo, and an amount equal to that limit still passes.
                            If CVoucher_Type = 3 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppCAdv)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have authority to approve Contractor Advance voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                ElseIf Amount > obj.GetAdvance_Max_Allowed(Val(hdProjNo.Value)) Then
                                    lblError.Text = " This Advance is higher or equal to the work order balance amount"
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 4 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppCAdvRec)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have authority to approve Contractor Advance Recovery voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For

                                ElseIf Math.Abs(Amount) > obj.GetAdvance_Current_Balance Then
                                    lblError.Text = " This recovery is higher to the balance advance amount"
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 5 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppCRelRet)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have authority to approve Contractor Retention Release voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For

                                ElseIf Amount > obj.NetRetention Then
                                    lblError.Text = "Cannot release more retention than balance retention against the work order."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If
                            ' Types 7 and 11–16 have only the permission check. A type value with
                            ' no block here reaches ContVoucherApprove with no permission or
                            ' amount check in this method.
                            If CVoucher_Type = 7 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.AppAdvPay)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Payment Release Advice voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 11 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPMD)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Meterial Debit Note voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 12 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPMC)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Meterial Credit Note voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 13 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPMADV)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Meterial Advance voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 14 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPMADR)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Meterial Advance Recovery voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 15 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPMRR)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Meterial Retention Release voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            If CVoucher_Type = 16 Then
                                dtHODetail = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdProjNo.Value), NAV.ProcessConstants.ProcessConstantEnum.APPCRI)
                                If dtHODetail.Rows.Count = 0 Then
                                    lblError.Text = " You do not have right to approve Contractor Invoice voucher."
                                    lblError.ToolTip = lblError.Text
                                    gvAdvAndDbtBrowse.Columns(1).Visible = True
                                    Continue For
                                End If
                            End If

                            ' An empty result string means the approval succeeded; any other text
                            ' is the reason it failed and is shown in the row.
                            Dim Result As String = objAdvanceAndDebitDL.ContVoucherApprove(Convert.ToInt32(lblcvoucher_Id.Text), Session("username"), Session("CompName"))


                            If Result = "" Then
                                ' The script key "alert" is fixed, so one alert is shown per
                                ' postback even when several rows are approved.
                                ClientScript.RegisterStartupScript(Me.GetType(), "alert", "alert('Record Approve successfully')", True)

                                Dim dtAV As New DataTable
                                ' After approval, the generated account and advance voucher
                                ' numbers are read back and shown in the row.
                                dtAV = objAdvanceAndDebitDL.GetAccountVoucherDetails(Convert.ToInt32(lblcvoucher_Id.Text))
                                If dtAV.Rows.Count > 0 Then
                                    Dim lblaccno As Label = DirectCast(row.FindControl("lblAccVNo"), Label)
                                    Dim lbladvno As Label = DirectCast(row.FindControl("lblAdvVNo"), Label)
                                    lblaccno.Text = dtAV.Rows(0)("Acc_VNo").ToString()
                                    lbladvno.Text = dtAV.Rows(0)("AdvVNo").ToString()
                                End If
                            End If

                            If Result <> String.Empty Then
                                lblError.Text = Result
                                lblError.ToolTip = lblError.Text
                                gvAdvAndDbtBrowse.Columns(1).Visible = True
                            Else


                                ' The row is updated in place instead of rebinding. Setting
                                ' lblIsApproved to 1 means a repeat click on the same row hits the
                                ' "already approved" check.
                                Dim AppBy As Label = DirectCast(row.FindControl("lblAppBy"), Label)
                                Dim Appdate As Label = DirectCast(row.FindControl("lblAppDate"), Label)
                                Dim IsAppName As Label = DirectCast(row.FindControl("lblIsApprovedName"), Label)
                                Appdate.Text = Format(DateTime.Now, "dd/MM/yyyy")
                                AppBy.Text = Session("username")
                                IsAppName.Text = "Approved"
                                lblIsApproved.Text = 1
                            End If


                        End If

                    Else
                        ' Unchecked rows lose any error text from an earlier postback.
                        lblError.Text = ""
                    End If

                Next
                If status = 0 Then
                    ShowMessage("Cannot Approve.Please select record for Approve", "error")
                Else

                    ShowMessage("Status updation process have completed.", "success")
                End If


            End If
        Catch ex As Exception
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Deletes each checked row that is neither approved nor already deleted, reporting a per-row
    ''' result much like the approve handler but with no permission or amount checks. An expired
    ''' session makes the handler do nothing.
    ''' </summary>
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            gvAdvAndDbtBrowse.Columns(1).Visible = False
            Dim Delcount As Integer = 0
            If Not IsNothing(Session("username")) Then

                Dim objAdvanceAndDebitDL As New DataAccessLayer.AdvanceAndDebitDL
                For Each row As GridViewRow In gvAdvAndDbtBrowse.Rows

                    Dim chksel As CheckBox = DirectCast(row.FindControl("cbSelect"), CheckBox)
                    If chksel.Checked Then
                        Delcount = Delcount + 1
                        Dim lblError As Label = DirectCast(row.FindControl("lblError"), Label)
                        Dim lblcvoucher_Id As Label = DirectCast(row.FindControl("lblcvoucher_Id"), Label)
                        Dim sstatus As Label = DirectCast(row.FindControl("lblStatus"), Label)
                        Dim lblIsApproved As Label = DirectCast(row.FindControl("lblIsApproved"), Label)
                        Dim lblIsAppName As Label = DirectCast(row.FindControl("lblstatusName"), Label)
                        Dim lblvoucher_type As Label = DirectCast(row.FindControl("lblCVoucher_Type"), Label)
                        Dim lblAmt As Label = DirectCast(row.FindControl("lblAmt"), Label)
                        Dim hdTaskNo As HiddenField = DirectCast(row.FindControl("hdfTaskNo"), HiddenField)

                        If Convert.ToInt32(lblIsApproved.Text) = 1 Then
                            lblError.Text = "Cannot delete this voucher. It is already approved."
                            lblError.ToolTip = lblError.Text
                            gvAdvAndDbtBrowse.Columns(1).Visible = True
                        ElseIf Convert.ToInt32(sstatus.Text) = 1 Then
                            lblError.Text = "This voucher is already deleted"
                            lblError.ToolTip = lblError.Text
                            gvAdvAndDbtBrowse.Columns(1).Visible = True
                        Else
                            ' An empty result string means the deletion succeeded; any other text
                            ' is shown as the row's error.
                            Dim Result As String = objAdvanceAndDebitDL.ContVoucher_Delete(Convert.ToInt32(lblcvoucher_Id.Text), Session("username"))

                            ClientScript.RegisterStartupScript(Me.GetType(), "alert", "alert('Record Deleted successfully')", True)

                            If Result <> String.Empty Then
                                lblError.Text = Result
                                lblError.ToolTip = lblError.Text
                                gvAdvAndDbtBrowse.Columns(1).Visible = True
                            Else
                                lblIsAppName.Text = "Deleted"

                                ' Marking the status as 1 makes later approve or delete clicks on
                                ' the row see it as deleted without a rebind.
                                sstatus.Text = 1
                            End If
                        End If

                    End If

                Next
                ' Delcount counts checked rows whatever their outcome, so "completed" appears even
                ' if every checked row was rejected.
                If Delcount = 0 Then
                    ShowMessage("Cannot delete.Please select record for delete", "error")
                Else

                    ShowMessage("Status updation process have completed.", "success")
                End If

            End If
        Catch ex As Exception
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try

    End Sub

    Protected Sub imgbtnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnNew.Click
    End Sub

    ''' <summary>
    ''' Opens the report for the voucher in the grid row whose print button was clicked, found
    ''' through the button's NamingContainer. Rows of type 4 do nothing. The report receives the
    ''' grid's current filters along with the voucher id and type.
    ''' </summary>
    Protected Sub btnPrintDebit_Click(sender As Object, e As EventArgs)
        Try
            Dim CheckUnbilledOnly, CheckNormalOnly As Boolean
            Dim Contractor_ID, Voucher_Id, ProjID, pStatus, Criteria, WONo As Integer
            Dim CVType As Integer

            Dim dtFromDate, dtToDate As Date

            Dim currentbutton As Button = sender
            Dim currentGvRow As GridViewRow = currentbutton.NamingContainer
            Voucher_Id = DirectCast(currentGvRow.FindControl("lblcvoucher_Id"), Label).Text

            Dim currentGVrrow As GridViewRow = currentbutton.NamingContainer
            ' The label text is converted to Integer on assignment, and the comparison with "4" is
            ' numeric.
            CVType = DirectCast(currentGVrrow.FindControl("lblCVoucher_Type"), Label).Text

            If CVType <> "4" Then

                ' The text boxes are converted to Date using the server's current culture, and
                ' ToString later formats them in that culture as well.
                dtFromDate = txtFromDate.Text
                dtToDate = txtToDate.Text
                ProjID = Val(hdProjNo.Value)
                Contractor_ID = Val(hdContractor.Value)
                WONo = Val(hdWONo.Value)
                pStatus = Val(hdStatus.Value)
                dtToDate = txtToDate.Text
                dtFromDate = txtFromDate.Text
                CheckUnbilledOnly = chkUnbilledOnly.Checked
                CheckNormalOnly = chkNormalOnly.Checked
                Criteria = Val(hdCriteria.Value)
                Dim objOrderParaEncrypted As New URLMessage
                ' And does not short-circuit, so both operands are evaluated. Convert.ToBoolean of
                ' a missing (Nothing) setting gives False, so a missing setting selects the
                ' window.open path, while non-boolean text throws and is logged.
                If ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                    Dim URL As String
                    Dim HostingURL As String
                    Dim PharamEncrypted As String
                    ' On this path the whole query, including the session GUID, is encrypted by
                    ' URLMessage and appended to the ReportingUrl setting. The result is handed to
                    ' the client's PrintAll function.
                    PharamEncrypted = objOrderParaEncrypted.Encrypt("FileName=Advance&Pending=" & CheckUnbilledOnly & "&Approve=" & CheckNormalOnly & "&Filter=" & Criteria & "&ContractorID=" & Contractor_ID & "&cvoucher_Id=" & Voucher_Id & "&CVoucher_Type=" & CVType & "&ProjId=" & ProjID & "&WONo=" & WONo & "&Status=" & pStatus & "&dtToDate=" & dtToDate.ToString & "&dtFromDate=" & dtFromDate.ToString & "&GUID=" & SessionManager.GUID)
                    HostingURL = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                    URL = HostingURL & PharamEncrypted
                    ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "alert", "PrintAll('" & URL & "')", True)
                Else
                    Dim wfileName As String = "Advance"
                    ' On this path the parameters go unencrypted in the query string of
                    ' ViewWOBudgetReport.aspx, without the GUID, and the report opens in a new
                    ' 1000×650 window.
                    Dim wScript As String = "<script language ='javascript' type ='text/javascript'>window.open('ViewWOBudgetReport.aspx?FileName=" & wfileName & "&Pending=" & CheckUnbilledOnly & "&Approve=" & CheckNormalOnly & "&Filter=" & Criteria & "&ContractorID=" & Contractor_ID & "&cvoucher_Id=" & Voucher_Id & "&CVoucher_Type=" & CVType & "&ProjId=" & ProjID & "&WONo=" & WONo & "&Status=" & pStatus & "&dtToDate=" & dtToDate.ToString & "&dtFromDate=" & dtFromDate.ToString & " ', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
                    Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", wScript)

                End If
            End If

        Catch ex As Exception
            Dim sbError As New StringBuilder
            sbError.Append("User=" & Session("username"))
            sbError.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbError.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The shape serialized by the Excel page method. On success it holds the file list; on failure
    ''' it holds ClientMessage.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess() As Boolean

        Public Property ClientMessage() As String
        Public Property Result() As String
        Public Property ExportExcelFileList() As List(Of ExportExcelFileList)
        Public Property TotalPages() As Integer
    End Class
    ''' <summary>
    ''' One generated file per entry, holding the "Temp/"-prefixed path. The JSON key is FileNmae
    ''' exactly as spelled, which is the key the client must read.
    ''' </summary>
    Public Class ExportExcelFileList
        Public Property FileNmae() As String
    End Class

End Class
