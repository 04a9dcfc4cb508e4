' Lets users browse RA bills on two tabs, a header list and a detail list, filtered by a date
' range, hidden-field filter values and an optional WBS tree node, and paged through
' GridViewPager. BindGrid_RAHeader and BindGrid_RADetail query RABillDL for the pager's current
' page, fill the total labels, bind the grid and set the pager's record count and page count. The
' pager's BindDataContainer event calls back into whichever of the two matches the active tab.
' Clicking a bill number stores it in ViewState("RANo"), which detail binding and the export fall
' back on, and detail binding leaves a per-bill tax table in ViewState("dtTemp") for the detail
' RowDataBound handler. Two shared web methods return JSON to client script, and deleting a bill
' first spreads its other amount across budget headers before calling the delete.
Imports System.Data
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Text
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class RABillBrowse
    Inherits PageBase
    Dim oblSearchBl As New BusinessLogicLayer.SearchBL()
    ''' <summary>
    ''' Page_PreRender appends to this script text and registers it. A new page object is created
    ''' for each request, so the text starts empty every time.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

    ''' <summary>
    ''' Set during the per-row budget calculation in the Remove command. It is reset to False at the
    ''' start of each row and becomes True when the work order's total retention has reached
    ''' max_ret, which keeps that row's retention at zero.
    ''' </summary>
    Public MAXRETFLAG As Boolean = False
    Dim i As Double = 0

    ''' <summary>
    ''' The base page load runs first. Defaults are set only on the first GET: pager index 1, hidden
    ''' pager, a date range and the user hidden fields. The GUID, the doc type and the export
    ''' postback registration are refreshed on every request, including postbacks.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not Page.IsPostBack Then

                ViewState("PagerPageIndex") = 1
                GridViewPager.PopulatePager(GridViewPager.PagerHide)

                ' The default range runs from 60 days before now to one day after. Both dates are
                ' written as dd/MM/yyyy text, which is how the browse queries receive them.
                Me.txtFromDate.Text = Format(DateTime.Now.AddDays(-60), "dd/MM/yyyy")
                Me.txtToDate.Text = Format(DateTime.Now.AddDays(+1), "dd/MM/yyyy")

                Me.hdfPCUSERId.Value = SessionManager.PCUSER_Id
                Me.hdUserName.Value = SessionManager.username
            End If

            ' The GUID comes from SessionManager on every request, so the hidden field tracks the
            ' current session value and not a value restored from view state.
            Me.hdGUID.Value = SessionManager.GUID
            Me.hdDocTypeID.Value = "3"

            ' GetCurrent replaces the newly built instance with the page's existing ScriptManager.
            ' btnExport is registered as a full postback control because btnExport_Click streams a
            ' file into Response, and an UpdatePanel partial postback cannot deliver a file
            ' attachment to the browser.
            Dim smRADetail As New ScriptManager()
            smRADetail = ScriptManager.GetCurrent(Page)
            smRADetail.RegisterPostBackControl(btnExport)
        Catch ex As Exception
            ' Failures are logged with user and company and then swallowed, so the page still
            ' renders without the defaults.
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' PreRender runs after all event handlers. Registering SetChosen() here queues that client
    ''' function as a startup script on every full and partial postback, so it runs again after any
    ''' UpdatePanel refresh replaces markup. The True argument makes ScriptManager add the script
    ''' tags.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript += "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub


    ''' <summary>
    ''' A page method that client script calls with a JSON body holding WONO. It returns the RA
    ''' bills of that work order from GetRABills as a hand-built JSON string,
    ''' {"Result":"Success","Data":[...]}, where Json.NET writes the DataTable as an array of row
    ''' objects. Because the return type is String, ASP.NET AJAX wraps it again in its "d" property,
    ''' so the client has to parse the inner string.
    ''' </summary>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GETRAbillNo(ByVal WONO As Integer) As String
        Try
            Dim odt As DataTable
            Dim odlWO As New DataAccessLayer.WODL

            Dim objSplAmtDl As New DataAccessLayer.RABillDL
            odt = objSplAmtDl.GetRABills(WONO)

            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(odt) + "}"
        Catch x As Exception

            ' The error path also returns JSON. The message goes through SerializeObject, so any
            ' quotes in it are escaped into a valid JSON string value.
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(x.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' A page method that builds one or more Excel files for the chosen filters and returns an
    ''' ExportExcelResponse as JSON. Only PrintSelectedItemWise "1" does any work. For any other
    ''' value the result keeps its defaults: IsSuccess False, no message and no file list. Session
    ''' is enabled because SessionManager.GUID is read when the report is for a single RA bill.
    ''' </summary>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    <WebMethod(EnableSession:=True)>
    Public Shared Function ExcelSummary(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal RaBillsNo As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String) As String

        Dim result As New ExportExcelResponse
        Try
            Dim objRABILLDL As New DataAccessLayer.RABillDL()
            Dim ErrorMsg As String
            Dim IsSuccess As Boolean
            If PrintSelectedItemWise = "1" Then                           '1-Big Summary
                Dim ExcelFilesList As New List(Of ExportExcelFileList)
                Dim TotalPages As Integer
                Dim index As Integer
                Dim FileName As ExportExcelFileList
                ErrorMsg = ""
                IsSuccess = False
                index = 1
                Dim dsRABIll As New DataSet
                Dim reportid As Integer
                ' The report type follows a fixed precedence. Example: RaBillsNo "12" with WONo
                ' "5" gives 1. RaBillsNo "0" with WONo "5" gives 2. WONo "0" with LabourNo "3"
                ' gives 3, then ContNo, then ProjId. RaBillsNo "12" with WONo "0" skips the first
                ' two and falls through to the labour check. If every id is zero, reportid stays
                ' 0, no export is called and the empty DataSet leads to "No Record". An empty or
                ' non-numeric id makes Convert.ToInt64 throw, and its message is returned.
                If Convert.ToInt64(RaBillsNo) > 0 And Convert.ToInt64(WONo) > 0 Then   'Generate RA bill details
                    reportid = 1
                ElseIf Convert.ToInt64(WONo) > 0 And Convert.ToInt64(RaBillsNo) = 0 Then  'Generate WO bill details
                    reportid = 2
                ElseIf Convert.ToInt64(LabourNo) > 0 Then
                    reportid = 3
                ElseIf Convert.ToInt64(ContNo) > 0 Then
                    reportid = 4
                ElseIf Convert.ToInt64(ProjId) > 0 Then
                    reportid = 5
                End If
                If reportid = 1 Then   'Generate RA bill details
                    ' For a single RA bill, RABILLRPT runs first with the session GUID. The bill
                    ' is then checked through GetRABillsNoWise, and a missing bill raises "RA Bill
                    ' Not Found", which the outer catch returns as ClientMessage.
                    objRABILLDL.RABILLRPT(RaBillsNo, WONo, SessionManager.GUID)
                    Dim DtRABILL As DataTable = objRABILLDL.GetRABillsNoWise(RaBillsNo)
                    If DtRABILL.Rows.Count = 0 Then
                        Throw New Exception("RA Bill Not Found")
                    End If
                    ' The first fetch uses index 1, page one of the report. Its table 0 reports
                    ' how many pages exist in total.
                    dsRABIll = objRABILLDL.ExpRpt_RABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, index)
                ElseIf reportid = 2 Then     'Generate WO bill details
                    dsRABIll = objRABILLDL.ExpRpt_WORABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, index)
                ElseIf reportid = 3 Then
                    dsRABIll = objRABILLDL.ExpRpt_LabourRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, index)
                ElseIf reportid = 4 Then
                    dsRABIll = objRABILLDL.ExpRpt_ContRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, index)
                ElseIf reportid = 5 Then
                    dsRABIll = objRABILLDL.ExpRpt_ProjRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, index)
                End If
                ' The dataset must have at least three tables. Table 0 carries Total_Pages,
                ' ReportFileName and LogoFilePath in its first row, and table 2 holds the report
                ' rows. An empty table 2 is reported as "No Record".
                If dsRABIll.Tables.Count > 2 AndAlso dsRABIll.Tables(2).Rows.Count > 0 Then
                    ' Total_Pages arrives as text and is converted to Integer implicitly. A
                    ' non-numeric value throws and ends in the outer catch.
                    TotalPages = dsRABIll.Tables(0).Rows(0)("Total_Pages").ToString()
                    FileName = New ExportExcelFileList
                    Dim objResultArray As ArrayList = New ArrayList
                    ' One tick-count timestamp is taken per call and shared by every file of this
                    ' export. The files differ only by their five-digit page suffix, as in
                    ' ReportFileName + ticks + "_00001".
                    Dim timeStamp As String = DateTime.Now.Ticks.ToString()
                    ' For a single page the dataset already fetched is reused.
                    ' CreateExcelDocument's array is read as success flag (0), file name (1) and
                    ' error text (2), and the file name is returned under the relative folder
                    ' "Temp/".
                    If TotalPages = 1 Then
                        objResultArray = CustomSpreadsheetService.CreateExcelDocument(dsRABIll, dsRABIll.Tables(0).Rows(0)("ReportFileName").ToString() & timeStamp & "_" & index.ToString("D5"), dsRABIll.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If objResultArray(0) = True Then
                            IsSuccess = True
                            FileName.FileNmae = "Temp/" & objResultArray(1)
                            ExcelFilesList.Add(FileName)
                        Else
                            IsSuccess = False
                            ErrorMsg = objResultArray(2)
                        End If
                    Else
                        ' For several pages the first dataset is fetched again, and each page is
                        ' requested with the 1-based number index + 1. Example: TotalPages 3 calls
                        ' the export with pages 1, 2 and 3, giving files _00001 to _00003.
                        For index = 0 To TotalPages - 1
                            FileName = New ExportExcelFileList
                            If reportid = 1 Then   'Generate RA bill details
                                dsRABIll = objRABILLDL.ExpRpt_RABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, (index + 1))
                            ElseIf reportid = 2 Then     'Generate WO bill details
                                dsRABIll = objRABILLDL.ExpRpt_WORABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, (index + 1))
                            ElseIf reportid = 3 Then
                                dsRABIll = objRABILLDL.ExpRpt_LabourRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, (index + 1))
                            ElseIf reportid = 4 Then
                                dsRABIll = objRABILLDL.ExpRpt_ContRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, (index + 1))
                            ElseIf reportid = 5 Then
                                dsRABIll = objRABILLDL.ExpRpt_ProjRABill(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, RaBillsNo, dtFromDate, dtToDate, Status, (index + 1))
                            End If
                            ' Pages whose table 2 is empty are skipped without an error. If every
                            ' page is skipped, IsSuccess stays False with an empty ErrorMsg. Fewer
                            ' than three tables makes Tables(2) throw, which the outer catch
                            ' reports.
                            If dsRABIll.Tables(2) IsNot Nothing AndAlso dsRABIll.Tables(2).Rows.Count > 0 Then
                                objResultArray = CustomSpreadsheetService.CreateExcelDocument(dsRABIll, dsRABIll.Tables(0).Rows(0)("ReportFileName").ToString() & timeStamp & "_" & (index + 1).ToString("D5"), dsRABIll.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If objResultArray(0) = True Then
                                    IsSuccess = True
                                    FileName.FileNmae = "Temp/" & objResultArray(1)
                                    ExcelFilesList.Add(FileName)
                                Else
                                    ' The first failed page stops the loop. IsSuccess becomes
                                    ' False, so files already written for earlier pages are not
                                    ' listed in the response.
                                    IsSuccess = False
                                    ErrorMsg = objResultArray(2)
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' The outcome follows IsSuccess as set by the last page that produced a file
                    ' or failed. A file list is returned only on success, and only the error text
                    ' on failure.
                    If IsSuccess Then
                        result.IsSuccess = True
                        result.ExportExcelFileList = ExcelFilesList
                    Else
                        result.IsSuccess = False
                        result.ClientMessage = ErrorMsg
                    End If
                Else
                    result.ClientMessage = "No Record"
                    result.IsSuccess = False
                End If
            End If
        Catch ex As Exception
            result.IsSuccess = False
            result.ClientMessage = ex.Message
        End Try
        ' The whole response is serialized with Json.NET. Like GETRAbillNo, it reaches the client
        ' as a string inside ASP.NET AJAX's "d" wrapper.
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' Builds "User=...; Additional Info=..." and passes it to ErrorHandlingService after the
    ''' literal "RABillBrowse", with no separator, so the logged text starts "RABillBrowseUser=".
    ''' Callers already put User= into strAdditionalInfo, so the user name appears twice. If logging
    ''' itself fails, the error heading and the logging exception are written straight into the
    ''' response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then
                sb.Append("; Additional Info=" + strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "RABillBrowse" & sb.ToString())
        Catch xx As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + xx.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows a SweetAlert-style swal popup through a startup script. The title is the ModuleName
    ''' app setting and the type is the caller's string, such as "success", "warning" or "error". A
    ''' script with the same type and key is registered only once per request, so only the first
    ''' message of a request is shown.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)

        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside single-quoted JavaScript literals, so backslashes are
        ' doubled, line breaks are removed and single quotes are dropped. Example: "Can't save"
        ' followed by CRLF and "now" becomes "Cant savenow".
        Message = Message.Replace("\", "\\").Replace(ControlChars.NewLine, String.Empty).Replace(ControlChars.Cr, String.Empty).Replace(ControlChars.Lf, String.Empty).Replace("'", String.Empty)

        Dim strScript As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim objStringBuilder As New StringBuilder()
        objStringBuilder.Append("<script language='javascript'>")
        objStringBuilder.Append(strScript)
        objStringBuilder.Append("</script>")
        ' The script tags are added by hand above, so addScriptTags is False here.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", objStringBuilder.ToString(), False)
    End Sub


    ''' <summary>
    ''' Binds the header tab for the pager's current page and fills the retention and amount totals.
    ''' The print and Excel buttons are hidden first and shown again only when rows bind, so a
    ''' failed or empty query leaves no stale print or export option. The selected WBS node is
    ''' re-read from the popup on every call.
    ''' </summary>
    Private Sub BindGrid_RAHeader()
        Try

            Dim objRABILLDL As New DataAccessLayer.RABillDL()
            Dim dtSum As DataTable
            Dim totalCount As Integer
            Dim PageCount As Integer
            Dim dsRABIll As DataSet
            Dim pgindex As Integer
            Dim strtreepath As String = ""
            Me.hdWBSTreeid.Value = ""
            Me.btnPrint.Visible = False
            Me.btnPrintIcon.Visible = False
            Me.btnExcel.Visible = False
            Me.iBtnExcel.Visible = False
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strtreepath = WBSTreePopUp.SelectedNodeTreeId
                Me.hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            End If

            ' The data layer receives the pager page number minus the pager's page-index offset,
            ' together with PagerDataContainerSize as the page size.
            pgindex = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference

            ' Val turns each hidden filter into a number and yields 0 for empty or non-numeric
            ' text, so an unset filter is passed as 0. Val also reads a leading number, so "12abc"
            ' gives 12. The trimmed user name goes only to the page query, while the totals query
            ' gets the session GUID.
            dsRABIll = objRABILLDL.GetRABillBrowse_RAHeader(pgindex, GridViewPager.PagerDataContainerSize, Me.txtFromDate.Text, Me.txtToDate.Text, Val(Me.hdRabillNo.Value), Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value), txtUserName.Text.Trim)

            dtSum = objRABILLDL.GetRABillBrowseSum_RAHeader(Me.txtFromDate.Text, Me.txtToDate.Text, Val(Me.hdRabillNo.Value), Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value), SessionManager.GUID)

            ' The totals come from a separate query over the same filters and are formatted with
            ' two decimals, so 1234.5 shows as "1234.50". A DBNull total leaves the label with its
            ' previous text.
            If Not IsNothing(dtSum) AndAlso dtSum.Rows.Count > 0 Then
                If Not IsDBNull(dtSum.Rows(0)("totalRetension")) Then
                    Dim totalRet = CDbl(dtSum.Rows(0)("totalRetension"))
                    lblRetentionSum.Text = String.Format("{0:0.00}", (totalRet))
                End If
                If Not IsDBNull(dtSum.Rows(0)("ST")) Then
                    Dim totalAmt = CDbl(dtSum.Rows(0)("ST"))
                    lblAmount.Text = String.Format("{0:0.00}", (totalAmt))
                End If
            End If
            totalCount = 0
            ' Table 1 holds the total record count in its first cell. It drives both the summary
            ' heading and the pager, and stays 0 when the table has no rows.
            If dsRABIll.Tables(1) IsNot Nothing AndAlso dsRABIll.Tables(1).Rows.Count > 0 Then
                totalCount = CInt(dsRABIll.Tables(1).Rows(0)(0))
                lblRABillSummaryHeading.Text = totalCount

            End If


            GridViewPager.Visible = False
            If dsRABIll IsNot Nothing Then

                'BIND GRID - RA HEADER 
                If dsRABIll.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = totalCount
                    gvRABillHeaderBrowse.DataSource = dsRABIll.Tables(0)
                    gvRABillHeaderBrowse.DataBind()
                    ' Putting the header row in TableHeader makes the GridView render a thead
                    ' element. This needs HeaderRow, which exists only after binding with rows, so
                    ' it sits inside this branch.
                    gvRABillHeaderBrowse.HeaderRow.TableSection = TableRowSection.TableHeader

                    Me.btnPrint.Visible = True
                    Me.btnPrintIcon.Visible = True

                    Me.btnExcel.Visible = True
                    Me.iBtnExcel.Visible = True

                    ' The page count uses Decimal division and then a ceiling. Example: 45 records
                    ' at 20 per page gives 2.25, so 3 pages. A page size of 0 throws
                    ' DivideByZeroException, which the catch logs.
                    Dim pagerPageSummary As Double = Convert.ToDouble(CDec(totalCount) / CDec(GridViewPager.PagerDataContainerSize))
                    PageCount = CInt(Math.Ceiling(pagerPageSummary))

                    GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(pagerPageSummary))

                    GridViewPager.Visible = True
                Else
                    ' With no rows, binding Nothing clears the grid and the pager stays hidden.
                    gvRABillHeaderBrowse.DataSource = Nothing
                    gvRABillHeaderBrowse.DataBind()
                End If
                'BIND GRID- RA SUMMARY
                If dsRABIll.Tables(2).Rows.Count > 0 Then

                    gvRABillSummary.DataSource = dsRABIll.Tables(2)
                    gvRABillSummary.DataBind()
                Else
                    gvRABillSummary.DataSource = Nothing
                    gvRABillSummary.DataBind()
                End If
            End If
            ' The Excel buttons end up depending only on the bill filter. They are shown even when
            ' no rows were bound, and hidden whenever hdRabillNo holds a positive number. The
            ' print buttons still follow the row count.
            Me.btnExcel.Visible = True
            Me.iBtnExcel.Visible = True
            If Val(hdRabillNo.Value) > 0 Then
                Me.btnExcel.Visible = False
                Me.iBtnExcel.Visible = False
            End If
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Binds the detail tab in the same way as the header tab, and also builds the per-bill tax
    ''' table that gvRABillDetailBrowse_RowDataBound turns into nested rows. Afterwards the filter
    ''' panel collapses and the result panel opens.
    ''' </summary>
    Private Sub BindGrid_RADetail()

        Try

            Dim objRABILLDL As New DataAccessLayer.RABillDL()

            Dim dtSum As DataTable
            Dim TotalCnt As Integer
            Dim PageCount As Integer

            Dim dsRABIll As DataSet
            Dim pgIndex As Integer

            Me.btnPrint.Visible = False
            Me.btnPrintIcon.Visible = False
            Me.btnExcel.Visible = False
            Me.iBtnExcel.Visible = False

            Dim interchgeRANO As Integer = 0
            Dim strtreepath As String = ""
            Me.hdWBSTreeid.Value = ""
            ' When no bill filter is set, the bill chosen through lnkRABillNo_Click is used from
            ' ViewState. If neither exists, the Nothing in ViewState converts to 0 and the query
            ' runs without a bill number.
            If Val(Me.hdRabillNo.Value) = 0 Then
                interchgeRANO = ViewState("RANo")
            Else
                interchgeRANO = Val(Me.hdRabillNo.Value)
            End If

            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strtreepath = WBSTreePopUp.SelectedNodeTreeId
                Me.hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            End If

            pgIndex = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference

            ' Unlike the header query, the detail query takes no user name.
            dsRABIll = objRABILLDL.GetRABillBrowse_RADetail(pgIndex, GridViewPager.PagerDataContainerSize, Me.txtFromDate.Text, Me.txtToDate.Text, interchgeRANO, Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value))
            dtSum = objRABILLDL.GetRABillBrowseSum_RADetail(Me.txtFromDate.Text, Me.txtToDate.Text, interchgeRANO, Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value), SessionManager.GUID)

            ' The same totals handling as the header tab: two-decimal labels, left unchanged when
            ' the value is DBNull.
            If Not IsNothing(dtSum) AndAlso dtSum.Rows.Count > 0 Then
                If Not IsDBNull(dtSum.Rows(0)("totalRetension")) Then
                    Dim totalRet = CDbl(dtSum.Rows(0)("totalRetension"))
                    lblRetentionSum.Text = String.Format("{0:0.00}", Convert.ToDouble(dtSum.Rows(0)("totalRetension")))
                End If
                If Not IsDBNull(dtSum.Rows(0)("ST")) Then
                    Dim totalAmt = CDbl(dtSum.Rows(0)("ST"))
                    lblAmount.Text = String.Format("{0:0.00}", (totalAmt))
                End If

            End If

            TotalCnt = 0
            If dsRABIll.Tables(1) IsNot Nothing AndAlso dsRABIll.Tables(1).Rows.Count > 0 Then
                TotalCnt = CInt(dsRABIll.Tables(1).Rows(0)(0))
            End If


            GridViewPager.Visible = False
            If dsRABIll IsNot Nothing Then

                'BIND GRID - RA DETAIL
                If dsRABIll.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = TotalCnt

                    'TAX SCHEME DISPLAY
                    If dsRABIll.Tables(0).Rows.Count > 0 Then
                        Dim dtcum As New DataTable
                        dtcum.Columns.Add("RA_BillNo", GetType(Integer))
                        dtcum.Columns.Add("TaxScheme_Name", GetType(String))
                        dtcum.Columns.Add("Tax_Amt", GetType(Double))
                        dtcum.Columns.Add("ProviderTax_Amt", GetType(Double))
                        dtcum.Columns.Add("ReceiverTax_Amt", GetType(Double))

                        For Each drv As DataRow In dsRABIll.Tables(0).Rows

                            If drv("Tax_Scheme_Name").ToString <> "" Then
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T1_Name").ToString(), Convert.ToDouble(drv("T1_Amt")), Convert.ToDouble(drv("ProviderT1_Amt")), Convert.ToDouble(drv("ReceiverT1_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T2_Name").ToString(), Convert.ToDouble(drv("T2_Amt")), Convert.ToDouble(drv("ProviderT2_Amt")), Convert.ToDouble(drv("ReceiverT2_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T3_Name").ToString(), Convert.ToDouble(drv("T3_Amt")), Convert.ToDouble(drv("ProviderT3_Amt")), Convert.ToDouble(drv("ReceiverT3_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T4_Name").ToString(), Convert.ToDouble(drv("T4_Amt")), Convert.ToDouble(drv("ProviderT4_Amt")), Convert.ToDouble(drv("ReceiverT4_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T5_Name").ToString(), Convert.ToDouble(drv("T5_Amt")), Convert.ToDouble(drv("ProviderT5_Amt")), Convert.ToDouble(drv("ReceiverT5_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T6_Name").ToString(), Convert.ToDouble(drv("T6_Amt")), Convert.ToDouble(drv("ProviderT6_Amt")), Convert.ToDouble(drv("ReceiverT6_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T7_Name").ToString(), Convert.ToDouble(drv("T7_Amt")), Convert.ToDouble(drv("ProviderT7_Amt")), Convert.ToDouble(drv("ReceiverT7_Amt")))
                                dtcum.Rows.Add(Convert.ToInt32(drv("RA_BillNo")), drv("T8_Name").ToString(), Convert.ToDouble(drv("T8_Amt")), Convert.ToDouble(drv("ProviderT8_Amt")), Convert.ToDouble(drv("ReceiverT8_Amt")))

                            End If
                        Next

                        ' The table must be in ViewState before DataBind below, because
                        ' RowDataBound reads it while binding. If no rows come back, the previous
                        ' request's table is left in place.
                        ViewState("dtTemp") = dtcum

                    End If

                    ' Binding raises gvRABillDetailBrowse_RowDataBound for each row, which appends
                    ' the matching tax rows from dtTemp.
                    gvRABillDetailBrowse.DataSource = dsRABIll.Tables(0)
                    gvRABillDetailBrowse.DataBind()
                    gvRABillDetailBrowse.HeaderRow.TableSection = TableRowSection.TableHeader


                    Me.btnPrint.Visible = True
                    Me.btnPrintIcon.Visible = True


                    Me.btnExcel.Visible = True
                    Me.iBtnExcel.Visible = True


                    ' The same ceiling calculation as the header tab, based on the table 1 count.
                    Dim pagerPageSummary As Double = Convert.ToDouble(CDec(TotalCnt) / CDec(GridViewPager.PagerDataContainerSize))
                    PageCount = CInt(Math.Ceiling(pagerPageSummary))

                    GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(pagerPageSummary))

                    GridViewPager.Visible = True
                Else
                    gvRABillDetailBrowse.DataSource = Nothing
                    gvRABillDetailBrowse.DataBind()
                End If
            End If
            ' The server-side Collapsed flag and the extender's ClientState are both set, so the
            ' panels render in this state after the postback.
            CollapsiblePanelExtenderFilter.Collapsed = True
            CollapsiblePanelExtenderFilter.ClientState = True
            CollapsiblePanelExtenderResult.Collapsed = False
            CollapsiblePanelExtenderResult.ClientState = False


        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Opens the WBS tree picker for the project in hdProjNo, where an empty project becomes 0
    ''' through Val. The header grid is cleared first so no results stay on screen while the tree
    ''' filter changes.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgbtnWBSFilter.Click

        Try
            gvRABillHeaderBrowse.DataSource = Nothing
            gvRABillHeaderBrowse.DataBind()

            WBSTreePopUp.InitiateWBSTree(Val(Me.hdProjNo.Value))
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Shows the chosen node text and keeps its tree id. Print and Excel are hidden, and they
    ''' reappear only after a bind with the new filter returns rows.
    ''' </summary>
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected
        Try
            lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText
            Me.hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            Me.btnPrint.Visible = False
            Me.btnPrintIcon.Visible = False

            Me.btnExcel.Visible = False
            Me.iBtnExcel.Visible = False
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A new search starts from the pager's initial page size and first page. BindGrid_RAHeader
    ''' must run before PopulatePager because it sets the record count and page count the pager
    ''' draws from. The header tab is then made active.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnRefresh.Click

        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage

            BindGrid_RAHeader()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            TabContainer1.ActiveTab = tbpnlRABillHeader
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Streams the active tab's rows to the browser as tab-separated text with an .xls name and an
    ''' Excel content type. pgIndex is never assigned, so the page index sent is 0, and the page
    ''' size sent is 0. The selected WBS node is re-read from the popup, as in the bind methods.
    ''' </summary>
    Protected Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click

        Try
            Dim objRABILLDL As New DataAccessLayer.RABillDL()
            Dim pgIndex As Integer

            Dim strtreepath As String = ""
            Me.hdWBSTreeid.Value = ""

            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strtreepath = WBSTreePopUp.SelectedNodeTreeId
                Me.hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim dt As New DataTable

            ' Tab index 0 is the header tab. Its table 0 is exported with the columns exactly as
            ' returned by the query.
            If TabContainer1.ActiveTabIndex = "0" Then

                Dim dsRABIll As DataSet
                dsRABIll = objRABILLDL.GetRABillBrowse_RAHeader(pgIndex, 0, Me.txtFromDate.Text, Me.txtToDate.Text, Val(Me.hdRabillNo.Value), Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value), txtUserName.Text.Trim)
                dt = dsRABIll.Tables(0)
            Else
                Dim dsRABIll As DataSet
                Dim interchgeRANO As Integer = 0
                ' The same bill-number fallback as BindGrid_RADetail: the hidden filter first,
                ' otherwise the bill chosen by clicking a bill number.
                If Val(Me.hdRabillNo.Value) = 0 Then
                    interchgeRANO = ViewState("RANo")
                Else
                    interchgeRANO = Val(Me.hdRabillNo.Value)
                End If

                If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                    strtreepath = WBSTreePopUp.SelectedNodeTreeId
                    Me.hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
                End If

                dsRABIll = objRABILLDL.GetRABillBrowse_RADetail(pgIndex, 0, Me.txtFromDate.Text, Me.txtToDate.Text, interchgeRANO, Val(Me.hdContractor.Value), Val(Me.hdProjNo.Value), Val(Me.hdLabourList.Value), Val(Me.hdWONo.Value), strtreepath, Val(Me.hdStatus.Value), Val(Me.hdWORevision.Value), Val(Me.hdExeBy.Value))

                ' The detail export uses a fixed set of 12 columns in this order, so the file
                ' layout does not follow the grid's columns. Date is rewritten as dd/MM/yyyy text.
                ' A DBNull date throws before anything is written to the response.
                Dim dtcum As New DataTable
                dtcum.Columns.Add("RABill_SrNo")
                dtcum.Columns.Add("Projnm")
                dtcum.Columns.Add("contnm")
                dtcum.Columns.Add("WO_SrNo")
                dtcum.Columns.Add("Labour_Name")
                dtcum.Columns.Add("tasknm")
                dtcum.Columns.Add("PS_Percent")
                dtcum.Columns.Add("PS_Description")
                dtcum.Columns.Add("Date")
                dtcum.Columns.Add("Tax_Scheme_Name")
                dtcum.Columns.Add("Total_Tax")
                dtcum.Columns.Add("Tot_amt")

                Dim i As Integer = 0

                If Not IsNothing(dsRABIll) AndAlso dsRABIll.Tables(0).Rows.Count > 0 Then

                    For i = 0 To dsRABIll.Tables(0).Rows.Count - 1
                        dtcum.Rows.Add(dsRABIll.Tables(0).Rows(i)("RABill_SrNo"),
                                       dsRABIll.Tables(0).Rows(i)("Projnm"),
                                       dsRABIll.Tables(0).Rows(i)("contnm"),
                                       dsRABIll.Tables(0).Rows(i)("WO_SrNo"),
                                       dsRABIll.Tables(0).Rows(i)("Labour_Name"),
                                       dsRABIll.Tables(0).Rows(i)("tasknm"),
                                       dsRABIll.Tables(0).Rows(i)("PS_Percent"),
                                       dsRABIll.Tables(0).Rows(i)("PS_Description"),
                                       Convert.ToDateTime(dsRABIll.Tables(0).Rows(i)("Date")).ToString("dd/MM/yyyy"),
                                       dsRABIll.Tables(0).Rows(i)("Tax_Scheme_Name"),
                                       dsRABIll.Tables(0).Rows(i)("Total_Tax"),
                                       dsRABIll.Tables(0).Rows(i)("Tot_amt"))
                    Next
                End If
                dt = dtcum
            End If

            ' Clearing the buffered content first keeps page markup out of the file. The file name
            ' holds the current date and a 12-hour time.
            Response.ClearContent()
            Response.AddHeader("content-disposition", "attachment; filename=Rabill Export : " & DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss") & ".xls")
            Response.AddHeader("Content-Type", "application/Excel")
            Response.ContentType = "application/ms-excel"

            Dim sep As String = ""

            ' The first line lists the column names separated by tabs. Rows follow, each ending
            ' with a line feed.
            For Each dc As System.Data.DataColumn In dt.Columns
                Response.Write(sep + dc.ColumnName)
                sep = vbTab
            Next

            Response.Write(vbLf)
            For Each dr As System.Data.DataRow In dt.Rows
                sep = ""
                For i As Integer = 0 To dt.Columns.Count - 1
                    Response.Write(sep + dr.Item(i).ToString())
                    sep = vbTab
                Next
                Response.Write(vbLf)
            Next

            ' Response.End stops page processing so nothing else is appended to the file. It does
            ' so by raising ThreadAbortException, which is rethrown below so a normal export is
            ' not logged as an error.
            Response.Flush()
            Response.End()
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
            ShowMessage(ex.Message.ToString(), "error")
        End Try
    End Sub

    Protected Sub gvRABillHeaderBrowse_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gvRABillHeaderBrowse.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Handles the header grid's Remove and Save buttons. The row is reached through the button's
    ''' NamingContainer. Remove spreads the bill's other amount across budget headers and then
    ''' deletes the bill through rabillDelete. Save updates the contractor bill number and dates of
    ''' an unapproved bill.
    ''' </summary>
    Protected Sub gvRABillHeaderBrowse_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvRABillHeaderBrowse.RowCommand

        Try
            Dim retftag As Integer
            If (e.CommandName = "Remove") Then
                Dim row As GridViewRow = DirectCast(DirectCast(e.CommandSource, Button).NamingContainer, GridViewRow)
                Dim lblHRA_BillNo As Label = DirectCast(row.FindControl("lblHRA_BillNo"), Label)
                Dim lblRABillOtherAmount As Label = DirectCast(row.FindControl("lblRABillOtherAmount"), Label)
                Dim lblWono1 As Label = DirectCast(row.FindControl("lblWono1"), Label)

                Dim objRABill As New DataAccessLayer.RABillDL
                Dim dtretftag As New DataTable
                ' The project's tax_after_drcr setting becomes retftag, and stays 0 if no
                ' configuration row exists. Value 0 rounds retention to whole units, and value 11
                ' subtracts the absolute DebitQual amount from the tax bases below.
                dtretftag = objRABill.GetConfiguraton(Val(Me.hdProjNo.Value))
                If dtretftag.Rows.Count > 0 Then
                    retftag = dtretftag.Rows(0)("tax_after_drcr")
                End If
                Dim ProviderContriPer As Double = 0
                Dim ReceiverContriPer As Double = 0
                Dim varProviderTotAmount As Double
                Dim lstBudgetTrans As New List(Of HEntityFramework.WBSBudgetTrans)
                Dim BudgetHeaderIdlist = ""
                Dim allocatedAmountList = ""

                Dim dtothramt As DataTable
                ' Each returned row is a work line of the bill. Its provider-side amount is
                ' computed twice: the first loop only sums it into varProviderTotAmount, and the
                ' second loop uses that sum to share out the other amount.
                dtothramt = objRABill.GetOtherAmountForBudgetRecovery(Convert.ToInt32(lblHRA_BillNo.Text), Convert.ToInt32(lblWono1.Text), SessionManager.GUID)

                If Not IsNothing(dtothramt) And dtothramt.Rows.Count > 0 Then

                    For Each drv As DataRow In dtothramt.Rows
                        Dim newWCId As Integer = Convert.ToInt32(drv("WC_Id"))
                        Dim material_advance_amt As Double = 0
                        Dim ReceiverPrev_amt As Double = 0
                        Dim prev_amt_1 As Double = 0
                        ' Convert.ToString turns DBNull into an empty string, so every empty or
                        ' null numeric column is read as 0 in these conversions.
                        Dim VatOnRateVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_Ratevar")) = "", "0", Convert.ToString(drv("VAT_On_Ratevar"))))
                        Dim VatOnQtyVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_qtyvar")) = "", "0", Convert.ToString(drv("VAT_On_qtyvar"))))
                        Dim work_charge As Double = 0
                        Dim WorkTaxPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Work_tax")) = "", "0", Convert.ToString(drv("Work_tax"))))
                        Dim VatOnPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_Per")) = "", "0", Convert.ToString(drv("VAT_On_Per"))))
                        Dim StOnRateVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Ratevar")) = "", "0", Convert.ToString(drv("ST_On_Ratevar"))))
                        Dim StOnQtyVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Qtyvar")) = "", "0", Convert.ToString(drv("ST_On_Qtyvar"))))
                        Dim StOnPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Per")) = "", "0", Convert.ToString(drv("ST_On_Per"))))
                        Dim service_tax_amount As String = Convert.ToString(drv("Service_Tax"))
                        Dim varserviceTaxAmt As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Service_Tax")) = "", "0", Convert.ToString(drv("Service_Tax"))))
                        Dim ReceiverServiceTax As Double = 0
                        Dim RetentionAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Retaintion")) = "", "0", Convert.ToString(drv("Retaintion"))))
                        Dim ProtentionAmount As Double = 0
                        Dim Debit_On As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Debit")) = "", "0", Convert.ToString(drv("Debit"))))
                        Dim Debit_Amount_On As Double = Convert.ToDouble(IIf(Convert.ToString(drv("DebitQual")) = "", "0", Convert.ToString(drv("DebitQual"))))
                        Dim ProviderContri As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ServiceProvider_Contribution")) = "", "0", Convert.ToString(drv("ServiceProvider_Contribution"))))
                        Dim ReceiverContri As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ServiceReceiver_Contribution")) = "", "0", Convert.ToString(drv("ServiceReceiver_Contribution"))))
                        Dim totalProvidertax As Double = Convert.ToDouble(IIf(Convert.ToString(drv("TotalProvider_Tax")) = "", "0", Convert.ToString(drv("TotalProvider_Tax"))))
                        Dim prev_qty As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Prev_Qty")) = "", "0", Convert.ToString(drv("Prev_Qty"))))
                        Dim Ps_Percent As Decimal = Convert.ToDecimal(IIf(Convert.ToString(drv("Ps_Percent")) = "", "0", Convert.ToString(drv("Ps_Percent"))))
                        Dim Rate As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Rate")) = "", "0", Convert.ToString(drv("Rate"))))
                        Dim VariationAmount As Double = 0
                        Dim ReceiverVariationAmount As Double = 0
                        Dim variationretAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Retaintion")) = "", "0", Convert.ToString(drv("Retaintion"))))
                        Dim varRetentionAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Qty_completed")) = "", "0", Convert.ToString(drv("Qty_completed"))))
                        Dim max_ret As Double = Convert.ToDouble(IIf(Convert.ToString(drv("max_ret")) = "", "0", Convert.ToString(drv("max_ret"))))
                        Dim Work_tax As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Service_Tax")) = "", "0", Convert.ToString(drv("Service_Tax"))))
                        Dim wo_tot_ret As Double = Convert.ToDouble(IIf(Convert.ToString(drv("WO_Tot_Ret")) = "", "0", Convert.ToString(drv("WO_Tot_Ret"))))
                        ProviderContriPer = Convert.ToDouble(ProviderContri)
                        ReceiverContriPer = Convert.ToDouble(ReceiverContri)
                        Debit_Amount_On = Math.Abs(Val(Debit_Amount_On))
                        Debit_On = Math.Abs(Val(Debit_On))
                        Dim dtMat As New DataTable
                        Dim wor_var_amt As Double = 0
                        ' Amounts are rounded by formatting them with "###.00" and converting the
                        ' text back to Double. Example: prev_qty 10, Rate 250 and Ps_Percent 40
                        ' give 10 × 250 × 40 × 0.01 = 1000, text "1000.00". Values under 1 format
                        ' as ".50", which still converts back to 0.5.
                        Dim provide_amt As Double = Format(Val(prev_qty) * Val(Rate) * Val(Ps_Percent) * 0.01, "###.00")
                        VariationAmount = provide_amt
                        ReceiverVariationAmount = Format(provide_amt - provide_amt * Val(variationretAmount) * 0.01, "###.00")
                        ' wor_var_amt is the base for retention and both taxes: Qty_completed ×
                        ' Rate × Ps_Percent / 100. Example: Qty_completed 4, Rate 250 and
                        ' Ps_Percent 40 give 400.
                        Dim wor_var_amt_Rece As Double = Format(Val(varRetentionAmount) * Val(Rate) * Val(Ps_Percent) * 0.01, "###.00")
                        wor_var_amt = wor_var_amt_Rece
                        dtMat = objRABill.GetMatAmount(Val(newWCId), Session("username"), Session("compname"))
                        ' When the material lookup's first cell is positive, the row's Prev_Qty is
                        ' added to the base as prev_amt. Otherwise prev_amt is 0.
                        If dtMat.Rows.Count > 0 AndAlso (Not dtMat.Rows(0)(0) Is Nothing And Val(dtMat.Rows(0)(0).ToString) > 0) Then
                            material_advance_amt = prev_qty
                        End If
                        MAXRETFLAG = False
                        ' Retention cap: with max_ret above 0, retention is charged only while
                        ' WO_Tot_Ret is above 0 and below max_ret. Once WO_Tot_Ret reaches
                        ' max_ret, retention is 0 and MAXRETFLAG is set. With max_ret at 0 there
                        ' is no cap.
                        If Val(max_ret) > 0 Then
                            If Val(wo_tot_ret) > 0 Then
                                If Val(wo_tot_ret) < Val(max_ret) Then
                                    If retftag = 0 Then
                                        ProtentionAmount = Format(Math.Round((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                                    Else
                                        ProtentionAmount = Format(((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                                    End If
                                Else
                                    ProtentionAmount = 0
                                    MAXRETFLAG = True
                                End If
                            End If
                        Else
                            If retftag = 0 Then
                                ProtentionAmount = Format(Math.Round((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                            Else
                                ProtentionAmount = Format(((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                            End If
                        End If
                        Dim prev_amt As Double = 0
                        prev_amt = Convert.ToDouble(material_advance_amt)
                        material_advance_amt = prev_amt
                        If ReceiverPrev_amt <> 0 Then
                            ReceiverPrev_amt = ReceiverPrev_amt
                        Else
                            ReceiverPrev_amt = 0
                        End If
                        If prev_amt_1 <> 0 Then
                            prev_amt_1 = prev_amt_1
                        Else
                            prev_amt_1 = 0
                        End If
                        ' Unless the cap was hit, retention is taken from the Retaintion percent
                        ' of wor_var_amt + prev_amt. With retftag 0 it is rounded by Math.Round,
                        ' which rounds halves to even. Example: 410 at 5% is 20.5, which becomes
                        ' 20, while 413 at 5% is 20.65, which becomes 21. Other retftag values
                        ' keep 20.65.
                        If Not MAXRETFLAG Then
                            If retftag = 0 Then
                                ProtentionAmount = Format(Math.Round(Val(wor_var_amt + prev_amt) * Val(RetentionAmount) * 0.01), "###.00")
                            Else
                                ProtentionAmount = Format((Val(wor_var_amt + prev_amt) * Val(RetentionAmount) * 0.01), "###.00")
                            End If
                        End If

                        Dim varSTAmount As Double
                        ' With retftag 11 the absolute DebitQual is taken off the tax bases and
                        ' the provider total. Example: DebitQual -50 gives varSTAmount 50.
                        If retftag = 11 Then
                            varSTAmount = Math.Abs(Convert.ToDouble(Val(Debit_Amount_On)))
                        Else
                            varSTAmount = 0
                        End If
                        ' Works charge is base × Work_tax × VAT_On_Per / 10000, used only when
                        ' Work_tax is positive. Example: base 400, Work_tax 5 and VAT_On_Per 100
                        ' give 20. ReceiverPrev_amt and prev_amt_1 are still 0 here, so without
                        ' retftag 11 all four flag combinations use the same base. Flag values
                        ' other than 0 or 1 leave the charge at 0.
                        If Convert.ToDouble(WorkTaxPer) > 0 Then
                            If retftag <> 11 Then
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(prev_amt_1)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                            Else
                                ' With retftag 11, flags 1/1 take varSTAmount off the base once.
                                ' The other combinations also subtract DebitQual, so the debit is
                                ' taken off twice. Example: 400 - 50 - 50 = 300.
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(prev_amt_1) - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                            End If
                        Else
                            work_charge = 0
                        End If
                        ' This branch checks the Service_Tax column, read into Work_tax. The
                        ' provider's service tax is base × Service_Tax × ST_On_Per / 10000 ×
                        ' provider contribution / 100. Example: 400 × 12 × 0.0001 × 100 × 50 ×
                        ' 0.01 = 24. When ST_On_Per is 0, no branch runs and the raw Service_Tax
                        ' column value is kept in the total.
                        If Convert.ToDouble(Work_tax) <> 0 Then
                            If retftag <> 11 Then
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt) * Val(Val(varserviceTaxAmt)) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                    ReceiverServiceTax = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ReceiverContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                            Else
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(Val(varserviceTaxAmt)) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                    ReceiverServiceTax = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ReceiverContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(ReceiverPrev_amt)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                            End If
                        Else
                            service_tax_amount = "0.00"
                        End If
                        ' The provider total per row is base - varSTAmount - retention + works
                        ' charge + service tax + TotalProvider_Tax. Example: 400 - 0 - 20 + 20 +
                        ' 24 + 0 = 424. ReceiverServiceTax is worked out but not added.
                        varProviderTotAmount += CDbl(Format(Val(wor_var_amt + prev_amt) - varSTAmount - Val(ProtentionAmount) + Val(work_charge) + Val(service_tax_amount) + Val(totalProvidertax), "###.00"))
                    Next

                    ' The second pass repeats the same row calculation, so its per-row amounts
                    ' match those summed above. It also reads each row's BudgetHeaderId, which
                    ' becomes 0 when empty.
                    For Each drv As DataRow In dtothramt.Rows
                        Dim newWCId As Integer = Convert.ToInt32(drv("WC_Id"))
                        Dim material_advance_amt As Double = 0
                        Dim ReceiverPrev_amt As Double = 0
                        Dim prev_amt_1 As Double = 0
                        Dim VatOnRateVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_Ratevar")) = "", "0", Convert.ToString(drv("VAT_On_Ratevar"))))
                        Dim VatOnQtyVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_qtyvar")) = "", "0", Convert.ToString(drv("VAT_On_qtyvar"))))
                        Dim work_charge As Double = 0
                        Dim WorkTaxPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Work_tax")) = "", "0", Convert.ToString(drv("Work_tax"))))
                        Dim VatOnPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("VAT_On_Per")) = "", "0", Convert.ToString(drv("VAT_On_Per"))))
                        Dim StOnRateVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Ratevar")) = "", "0", Convert.ToString(drv("ST_On_Ratevar"))))
                        Dim StOnQtyVar As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Qtyvar")) = "", "0", Convert.ToString(drv("ST_On_Qtyvar"))))
                        Dim StOnPer As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ST_On_Per")) = "", "0", Convert.ToString(drv("ST_On_Per"))))
                        Dim service_tax_amount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Service_Tax")) = "", "0", Convert.ToString(drv("Service_Tax"))))
                        Dim varserviceTaxAmt As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Service_Tax")) = "", "0", Convert.ToString(drv("Service_Tax"))))
                        Dim ReceiverServiceTax As Double = 0
                        Dim RetentionAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Retaintion")) = "", "0", Convert.ToString(drv("Retaintion"))))
                        Dim ProtentionAmount As Double = 0
                        Dim Debit_On As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Debit")) = "", "0", Convert.ToString(drv("Debit"))))
                        Dim Debit_Amount_On As Double = Convert.ToDouble(IIf(Convert.ToString(drv("DebitQual")) = "", "0", Convert.ToString(drv("DebitQual"))))
                        Dim ProviderContri As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ServiceProvider_Contribution")) = "", "0", Convert.ToString(drv("ServiceProvider_Contribution"))))
                        Dim ReceiverContri As Double = Convert.ToDouble(IIf(Convert.ToString(drv("ServiceReceiver_Contribution")) = "", "0", Convert.ToString(drv("ServiceReceiver_Contribution"))))
                        Dim totalProvidertax As Double = Convert.ToDouble(IIf(Convert.ToString(drv("TotalProvider_Tax")) = "", "0", Convert.ToString(drv("TotalProvider_Tax"))))
                        Dim prev_qty As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Prev_Qty")) = "", "0", Convert.ToString(drv("Prev_Qty"))))
                        Dim Ps_Percent As Decimal = Convert.ToDecimal(IIf(Convert.ToString(drv("Ps_Percent")) = "", "0", Convert.ToString(drv("Ps_Percent"))))
                        Dim Rate As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Rate")) = "", "0", Convert.ToString(drv("Rate"))))
                        Dim VariationAmount As Double = 0
                        Dim ReceiverVariationAmount As Double = 0
                        Dim variationretAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Retaintion")) = "", "0", Convert.ToString(drv("Retaintion"))))
                        Dim varRetentionAmount As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Qty_completed")) = "", "0", Convert.ToString(drv("Qty_completed"))))
                        Dim max_ret As Double = Convert.ToDouble(IIf(Convert.ToString(drv("max_ret")) = "", "0", Convert.ToString(drv("max_ret"))))
                        Dim Work_tax As Double = Convert.ToDouble(IIf(Convert.ToString(drv("Service_Tax")) = "", "0", Convert.ToString(drv("Service_Tax"))))
                        Dim wo_tot_ret As Double = Convert.ToDouble(IIf(Convert.ToString(drv("WO_Tot_Ret")) = "", "0", Convert.ToString(drv("WO_Tot_Ret"))))
                        Dim BudgetHeaderId As Integer = Convert.ToInt32(IIf(Convert.ToString(drv("BudgetHeaderId")) = "", "0", Convert.ToString(drv("BudgetHeaderId"))))
                        Dim varTaxAmount_Provider As Double = 0
                        ProviderContriPer = Convert.ToDouble(ProviderContri)
                        ReceiverContriPer = Convert.ToDouble(ReceiverContri)
                        Debit_Amount_On = Math.Abs(Val(Debit_Amount_On))
                        Debit_On = Math.Abs(Val(Debit_On))
                        Dim dtMat As New DataTable
                        Dim wor_var_amt As Double = 0
                        Dim provide_amt As Double = Format(Val(prev_qty) * Val(Rate) * Val(Ps_Percent) * 0.01, "###.00")
                        VariationAmount = provide_amt
                        ReceiverVariationAmount = Format(provide_amt - provide_amt * Val(variationretAmount) * 0.01, "###.00")
                        Dim wor_var_amt_Rece As Double = Format(Val(varRetentionAmount) * Val(Rate) * Val(Ps_Percent) * 0.01, "###.00")
                        wor_var_amt = wor_var_amt_Rece
                        dtMat = objRABill.GetMatAmount(Val(newWCId), Session("username"), Session("compname"))
                        If dtMat.Rows.Count > 0 AndAlso (Not dtMat.Rows(0)(0) Is Nothing And Val(dtMat.Rows(0)(0).ToString) > 0) Then
                            material_advance_amt = prev_qty
                        End If
                        MAXRETFLAG = False
                        If Val(max_ret) > 0 Then
                            If Val(wo_tot_ret) > 0 Then
                                If Val(wo_tot_ret) < Val(max_ret) Then
                                    If retftag = 0 Then
                                        ProtentionAmount = Format(Math.Round((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                                    Else
                                        ProtentionAmount = Format(((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                                    End If
                                Else
                                    ProtentionAmount = 0
                                    MAXRETFLAG = True
                                End If
                            End If
                        Else
                            If retftag = 0 Then
                                ProtentionAmount = Format(Math.Round((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                            Else
                                ProtentionAmount = Format(((wor_var_amt_Rece + Val(material_advance_amt)) * Val(variationretAmount) * 0.01), "###.00")
                            End If
                        End If
                        Dim prev_amt As Double = 0
                        prev_amt = Convert.ToDouble(material_advance_amt)
                        material_advance_amt = prev_amt
                        If ReceiverPrev_amt <> 0 Then
                            ReceiverPrev_amt = ReceiverPrev_amt
                        Else
                            ReceiverPrev_amt = 0
                        End If
                        If prev_amt_1 <> 0 Then
                            prev_amt_1 = prev_amt_1
                        Else
                            prev_amt_1 = 0
                        End If
                        If Not MAXRETFLAG Then
                            If retftag = 0 Then
                                ProtentionAmount = Format(Math.Round(Val(wor_var_amt + prev_amt) * Val(RetentionAmount) * 0.01), "###.00")
                            Else
                                ProtentionAmount = Format((Val(wor_var_amt + prev_amt) * Val(RetentionAmount) * 0.01), "###.00")
                            End If
                        End If

                        Dim varSTAmount As Double
                        If retftag = 11 Then
                            varSTAmount = Math.Abs(Convert.ToDouble(Val(Debit_Amount_On)))
                        Else
                            varSTAmount = 0
                        End If
                        If Convert.ToDouble(WorkTaxPer) > 0 Then
                            If retftag <> 11 Then
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(prev_amt_1)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                            Else
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 1 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 1 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                                If Val(VatOnRateVar) = 0 And Val(VatOnQtyVar) = 0 Then
                                    work_charge = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(prev_amt_1) - Val(Debit_Amount_On)) * Val(WorkTaxPer) * 0.0001 * Val(VatOnPer), "###.00")
                                End If
                            End If
                        Else
                            work_charge = 0
                        End If
                        If Convert.ToDouble(Work_tax) <> 0 Then
                            If retftag <> 11 Then
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt) * Val(Val(varserviceTaxAmt)) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                    ReceiverServiceTax = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ReceiverContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                            Else
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(Val(varserviceTaxAmt)) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                    ReceiverServiceTax = Format(Val(wor_var_amt + prev_amt - varSTAmount) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ReceiverContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 1 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 1 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(ReceiverPrev_amt)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                                If Val(StOnRateVar) = 0 And Val(StOnQtyVar) = 0 And Not (Val(StOnPer) = 0) Then
                                    service_tax_amount = Format(Val(wor_var_amt + prev_amt - varSTAmount - Val(ReceiverPrev_amt) - Val(prev_amt_1)) * Val(varserviceTaxAmt) * 0.0001 * Val(StOnPer) * ProviderContriPer * 0.01, "###.00")
                                End If
                            End If
                        Else
                            service_tax_amount = 0
                        End If
                        varTaxAmount_Provider = Format(Val(wor_var_amt + prev_amt) - varSTAmount - Val(ProtentionAmount) + Val(work_charge) + Val(service_tax_amount) + Val(totalProvidertax), "###.00")
                        Dim objSplAmounttemp As New HEntityFramework.WBSBudgetTrans
                        Dim allamt As Double = 0

                        If varProviderTotAmount > 0 Then
                            allamt = Convert.ToDouble(varTaxAmount_Provider) / varProviderTotAmount * Convert.ToDouble(lblRABillOtherAmount.Text.Trim)
                        Else
                            allamt = Convert.ToDouble(varTaxAmount_Provider) / 1 * Convert.ToDouble(lblRABillOtherAmount.Text.Trim)
                        End If
                        objSplAmounttemp.BudgetHeaderId = BudgetHeaderId
                        objSplAmounttemp.Amount = allamt
                        ' Shares are summed per BudgetHeaderId, so each header appears once in the
                        ' list. Example: both rows on header 7 give a single entry of 80.
                        If lstBudgetTrans.Count = 0 Then
                            lstBudgetTrans.Add(objSplAmounttemp)
                        Else
                            Dim found As Boolean = False
                            For indx = 0 To lstBudgetTrans.Count - 1
                                If lstBudgetTrans(indx).BudgetHeaderId = BudgetHeaderId Then
                                    lstBudgetTrans(indx).Amount = lstBudgetTrans(indx).Amount + allamt
                                    found = True
                                End If
                            Next
                            If Not found Then
                                lstBudgetTrans.Add(objSplAmounttemp)
                            End If
                        End If
                        ' Both comma lists are rebuilt after every row, and the trailing comma is
                        ' removed. Only the state after the last row reaches rabillDelete, for
                        ' example "7,9" with "60,20". With no rows both lists stay empty strings.
                        Dim separator = ","
                        Dim sb = New StringBuilder()
                        Dim sb1 = New StringBuilder()
                        For index = 0 To lstBudgetTrans.Count - 1
                            sb.Append(lstBudgetTrans(index).BudgetHeaderId).Append(separator)
                            sb1.Append(lstBudgetTrans(index).Amount).Append(separator)
                        Next
                        If sb.Length > 0 Then
                            BudgetHeaderIdlist = sb.ToString()
                            BudgetHeaderIdlist = BudgetHeaderIdlist.Remove(BudgetHeaderIdlist.LastIndexOf(","))
                            allocatedAmountList = sb1.ToString()
                            allocatedAmountList = allocatedAmountList.Remove(allocatedAmountList.LastIndexOf(","))
                        End If
                    Next
                End If
                Dim objBdgtUtil As New BudgetUtility
                Dim ValidateHandler As HEntityFramework.delValidateBudgetMultiple = AddressOf BudgetUtility.funValidateBudget
                ' The consume handler is passed into rabillDelete together with the header and
                ' amount lists and the budget-lock flag.
                Dim ConsumeHandler As HEntityFramework.delConsumeBudgetMultiple = AddressOf BudgetUtility.funConsumeBudget
                Dim objservice As New BudgetService.BudgetServices
                Dim IsUseBudgetLock As Boolean = False
                Dim wbsProjectId As Integer = 0
                ' Unlike the Val calls elsewhere, Convert.ToInt32 throws on an empty project
                ' field, and the catch turns that into an error message.
                wbsProjectId = Convert.ToInt32(Me.hdProjNo.Value)
                Dim configStatus = objservice.GetBudgetConfig(wbsProjectId, True)
                ' The lock is used only when the budget configuration lookup succeeds and reports
                ' Use_BudgetLock 4. Any other value or a failed lookup leaves it off.
                If configStatus.IsSuccess AndAlso configStatus.Use_BudgetLock = 4 Then
                    IsUseBudgetLock = True
                Else
                    IsUseBudgetLock = False
                End If
                Dim StRes As HEntityFramework.BaseResponse
                ' On success the header grid is rebound so the deleted bill disappears. On failure
                ' the service's ClientMessage is shown.
                StRes = objRABill.rabillDelete(Convert.ToInt32(lblHRA_BillNo.Text), CStr(Session("username")), CStr(Session("CompName")), BudgetHeaderIdlist, allocatedAmountList, ConsumeHandler, IsUseBudgetLock)
                If StRes.IsSuccess Then
                    BindGrid_RAHeader()
                    ShowMessage("RA bill deleted successfully!", "success")
                Else
                    ShowMessage(StRes.ClientMessage, "error")
                End If
            ElseIf e.CommandName = "Save" Then
                Dim row As GridViewRow
                Dim txtDueDate As TextBox
                row = DirectCast(DirectCast(e.CommandSource, Button).NamingContainer, GridViewRow)
                Dim lblHRA_BillNo As Label = DirectCast(row.FindControl("lblHRA_BillNo"), Label)
                Dim txtContBillNo As TextBox = DirectCast(row.FindControl("txtContBillNo"), TextBox)
                Dim txtDate As TextBox = DirectCast(row.FindControl("txtDate"), TextBox)
                txtDueDate = DirectCast(row.FindControl("txtDueDate"), TextBox)
                Dim hdfStatus As HiddenField = DirectCast(row.FindControl("hdfStatus"), HiddenField)
                ' Only a bill whose hidden status is 0 can be edited. The dates are passed as the
                ' row's text. If no row is updated, nothing is shown and the grid is not rebound.
                If hdfStatus.Value = 0 Then

                    Dim objRABill As New DataAccessLayer.RABillDL
                    Dim iRes As Integer
                    iRes = objRABill.rabillUpdate(Convert.ToInt32(lblHRA_BillNo.Text), txtContBillNo.Text, txtDate.Text, txtDueDate.Text)
                    If iRes >= 1 Then
                        BindGrid_RAHeader()
                        ShowMessage("RA bill Updated successfully!", "success")
                    End If
                Else
                    ShowMessage("You can update only Unapproved RA bill", "warning")
                End If
            End If
        Catch ex As Exception
            ShowMessage(ex.Message.ToString(), "error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail tab for the clicked bill number, which comes from the link's
    ''' CommandArgument. FindControl on the link searches its naming container, the grid row, for
    ''' the work order and contractor labels. ViewState keeps the choice so paging and export on
    ''' later postbacks still use this bill. The hidden fields expose it to client script.
    ''' </summary>
    Protected Sub lnkRABillNo_Click(sender As Object, e As EventArgs)

        Dim newView As LinkButton = CType(sender, LinkButton)
        Try
            TabContainer1.ActiveTab = tbpnlRABillDetails
            gvRABillDetailBrowse.Visible = True
            Dim lblwono1 As Label = newView.FindControl("lblWono1")
            Dim lblprojid1 As Label = newView.FindControl("lblprojid1")
            Dim lblContid1 As Label = newView.FindControl("lblContid1")

            ViewState("RANo") = newView.CommandArgument
            ViewState("lblWono1") = lblwono1.Text
            ViewState("lblContid1") = lblContid1.Text

            hdViewContractor.Value = ViewState("lblContid1")
            hdViewRANO.Value = ViewState("RANo")
            hdViewWONO.Value = ViewState("lblWono1")
            ' The pager is reset before binding, and PopulatePager runs after the bind has set the
            ' new record count.
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid_RADetail()

            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' For each data row, the tax rows for the same RA bill are found in dtTemp and added to the
    ''' row's nested HTML table as four cells: scheme name, tax amount, provider part and receiver
    ''' part. Example: a bill with a scheme gets eight rows, T1 to T8.
    ''' </summary>
    Protected Sub gvRABillDetailBrowse_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvRABillDetailBrowse.RowDataBound
        Dim dt As DataTable = DirectCast(ViewState("dtTemp"), DataTable)

        Dim newdt As New DataTable()
        Try

            If e.Row.RowType = DataControlRowType.DataRow AndAlso dt.Rows.Count > 0 Then

                Dim lblDRANo As Label = DirectCast(e.Row.FindControl("lblDRANo"), Label)
                ' Select serves as an existence test before CopyToDataTable, which throws on an
                ' empty sequence. A label holding non-numeric text makes Select throw.
                Dim RowView = dt.Select("RA_BillNo =" & lblDRANo.Text)
                If RowView.Length > 0 Then
                    Dim result As DataTable = dt.AsEnumerable().Where(Function(r) r.Field(Of Integer)("RA_BillNo") = Convert.ToInt32(lblDRANo.Text)).CopyToDataTable()
                    newdt = result
                    Dim tbldetailsTax As HtmlTable = DirectCast(e.Row.FindControl("tbldetailsTax"), HtmlTable)
                    tbldetailsTax.Attributes.Add("Class", "table table-bordered table-striped table-hover tbodyOverflow GridHorScroll")

                    For Each drv As DataRow In newdt.Rows

                        Dim row As New HtmlTableRow()

                        For ir = 1 To 4
                            Dim col As New HtmlTableCell()
                            If ir = 1 Then
                                col.InnerText = drv("TaxScheme_Name").ToString()
                                col.Attributes.Add("Class", "alignleft")
                            End If
                            If ir = 2 Then
                                col.InnerText = drv("Tax_Amt").ToString()
                                col.Attributes.Add("Class", "alignright")
                            End If
                            If ir = 3 Then
                                col.InnerText = drv("ProviderTax_Amt").ToString()
                                col.Attributes.Add("Class", "alignright")
                            End If
                            If ir = 4 Then
                                col.InnerText = drv("ReceiverTax_Amt").ToString()
                                col.Attributes.Add("Class", "alignright")
                            End If
                            row.Cells.Add(col)
                        Next
                        tbldetailsTax.Rows.Add(row)
                    Next

                End If
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Raised by the pager when the user changes page. It leaves edit mode and rebinds the active
    ''' tab's grid. The header section is set before binding, which needs the grid to already have a
    ''' header row, otherwise the exception is logged.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try

            If TabContainer1.ActiveTabIndex = "0" Then
                Me.gvRABillHeaderBrowse.EditIndex = -1
                gvRABillHeaderBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                BindGrid_RAHeader()
            Else
                Me.gvRABillDetailBrowse.EditIndex = -1
                gvRABillDetailBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                BindGrid_RADetail()
            End If
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

    Protected Sub btnPrintMat_Click(sender As Object, e As EventArgs) Handles btnPrintMat.Click
    End Sub

    ''' <summary>
    ''' The JSON shape returned by ExcelSummary. Result and TotalPages are not set there, so they
    ''' serialize as null and 0.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property Result As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
        Public Property TotalPages As Integer

    End Class

    ''' <summary>
    ''' One generated file. Its FileNmae value is "Temp/" followed by the file name, and the
    ''' property name as it stands is the JSON key the client reads.
    ''' </summary>
    Public Class ExportExcelFileList
        Public Property FileNmae As String
    End Class
End Class
