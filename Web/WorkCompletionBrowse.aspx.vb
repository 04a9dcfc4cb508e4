' Backs a screen for browsing work completion entries filtered by project, labour, contractor,
' work order, revision, executor, status and date, and for acting on the rows the user selects. A
' search popup posts a coded pick into hdnSearchList, Page_Load turns it into hidden fields and
' ViewState, and the Refresh button runs InitialGridBind and then BindGrid, which queries one page
' at a time for the Pager control. Row commands and buttons approve, delete, update part rates,
' open the measurement book, or open a debit/credit voucher popup whose context is kept in hidden
' fields. Shared page methods answer client script with JSON, and a modal popup takes an Excel
' import through upload, preview and save.
Imports DataAccessLayer
Imports System.Drawing
Imports System.Web.Script.Services
Imports System.Web.Services
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Configuration
Imports System.Text
Imports BusinessLogicLayer
Imports HEntityFramework
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json

Public Class WorkCompletionBrowse
    Inherits PageBase

    Protected WithEvents PageUpdateProgress As System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtenderFilter As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As System.Web.UI.WebControls.Image
    Protected WithEvents pnlAddHead As System.Web.UI.WebControls.Panel
    Protected WithEvents ddlProject As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlContract As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabour As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlWONo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlWORevNo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlExecutedBy As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFromDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator1 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegExDateCompare As System.Web.UI.WebControls.CompareValidator
    Protected WithEvents txtToDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator2 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents rdbtnStatuslst As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rdbtnApprovedlst As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents imgbtnRefresh As System.Web.UI.WebControls.Button
    Protected WithEvents imgbtnReset As System.Web.UI.WebControls.Button
    Protected WithEvents pnlAdd As System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtenderResult As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows1 As System.Web.UI.WebControls.Image
    Protected WithEvents pnlSearchHead As System.Web.UI.WebControls.Panel
    Protected WithEvents iBtnPrint As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnPrint As System.Web.UI.WebControls.Button
    Protected WithEvents iBtnExcel As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnExcel As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Custom pager whose BindDataContainer event drives BindGrid on page changes; BindGrid and
    ''' InitialGridBind read and set its current page, page size, record count and last page.
    ''' </summary>
    Protected WithEvents GridViewPager As Pager
    Protected WithEvents gvWCBrowse As System.Web.UI.WebControls.GridView
    Protected WithEvents btnUpdatePR As System.Web.UI.WebControls.Button
    Protected WithEvents imgbtnApprove As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnExport As System.Web.UI.WebControls.LinkButton
    Protected WithEvents btnImport As System.Web.UI.WebControls.LinkButton
    Protected WithEvents detailView As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlSearch As System.Web.UI.WebControls.Panel
    Protected WithEvents HiddenHL As System.Web.UI.WebControls.HyperLink
    Protected WithEvents ModalPopupImportWC As AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents imgbtnClose As System.Web.UI.WebControls.LinkButton
    Protected WithEvents FileUploadWC As System.Web.UI.WebControls.FileUpload
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents btnUpload As System.Web.UI.WebControls.Button
    Protected WithEvents ddlExcelSheet As System.Web.UI.WebControls.DropDownList
    Protected WithEvents cbCummulative As System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtStartRow As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndRow As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblErrorMsg As System.Web.UI.WebControls.Label
    Protected WithEvents lblImportErrorMessage As System.Web.UI.WebControls.Label
    Protected WithEvents GvImport As System.Web.UI.WebControls.GridView
    Protected WithEvents ExcelImport As System.Web.UI.WebControls.Button
    Protected WithEvents imgbtnSave As System.Web.UI.WebControls.Button
    Protected WithEvents pnlImportWC As System.Web.UI.WebControls.Panel
    Protected WithEvents SearchModalPop1 As UserControls_SearchModalPopup
    Protected WithEvents ModalMBPopup As AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents HiddenModalSearchPopupLink As System.Web.UI.WebControls.HyperLink
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents MeasurementBook As UserControls_MeasurementBook
    Protected WithEvents pnlMeasurementBook As System.Web.UI.WebControls.Panel
    Protected WithEvents ModalWorkCompletionBrowsePopup As AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents HiddenModalSearchPopupLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents LinkButton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents rbldrcr As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents gvWorkCompletionBrowse As System.Web.UI.WebControls.GridView
    Protected WithEvents pnlWorkCompletionBrowse As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' These hold the search-type codes that Page_Load assigns on every request; the same codes
    ''' come back as the first field of hdnSearchList.
    ''' </summary>
    Protected WithEvents hdProjectSearchType As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractorSearchType As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWOSearchType As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourSearchType As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdExecutedbySearchType As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' Carries the search popup's pick as pipe-separated text whose first field is one of the
    ''' search-type codes; the value "-1" means no pick is pending.
    ''' </summary>
    Protected WithEvents hdnSearchList As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProjNo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLibNo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProject As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourNo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdContractorId As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWONo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdExeBy As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWORevision As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' These keep the saved upload's server path and extension across the postbacks of the import
    ''' popup, because the upload control does not keep the posted file between requests.
    ''' </summary>
    Protected WithEvents hdFilePath As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdExtension As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' These hold the context of the voucher popup: the btnDebit row command fills them from the
    ''' clicked row, and the footer binding, the Add command and the debit/credit switch read them
    ''' back.
    ''' </summary>
    Protected WithEvents hidWCID As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidQuantity As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidAmount As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidWCRate As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidWONo As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hidExeBy As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdWoDetail_Id As System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpPaymentSchedule As System.Web.UI.UpdatePanel

    ''' <summary>
    ''' Result of the last GetWCBrowse call in BindGrid: table 0 holds the rows of the current page
    ''' and table 1 the total number of matching rows.
    ''' </summary>
    Private objds As DataSet
    Private oblSearchBl As New BusinessLogicLayer.SearchBL

    Private Enum AcordianSection
        FilterCriteria = 0
        SearchResult
    End Enum


    ''' <summary>
    ''' Script text registered at PreRender; it starts empty on each request because every request
    ''' is served by a new page instance.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
    ''' <summary>
    ''' Registers SetChosen() through the ScriptManager on every request, including partial
    ''' postbacks from update panels, so the client runs it again after each refresh of the markup.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' Runs the base page load first. It then sets the approval right, applies any pending
    ''' search-popup pick and, on the first request only, sets default filters and hides every
    ''' action until a search runs.
    ''' </summary>
    Protected Overrides Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Dim objGRNBL As GRNBL
        Dim dtProcessList As DataTable
        Dim arrSearchList As String()
        Try
            lblErrorMsg.Visible = False
            ' These codes tell the popup which search to run; the Select Case below matches the
            ' same values to route the pick that comes back.
            hdProjectSearchType.Value = 1
            hdContractorSearchType.Value = 3
            hdExecutedbySearchType.Value = 19
            hdWOSearchType.Value = 27
            hdLabourSearchType.Value = 21

            objGRNBL = New GRNBL()
            dtProcessList = New DataTable()
            ' The approval right is read with hdProjNo as it stood before this request's pick is
            ' applied below, so a project chosen in this postback affects the check only from the
            ' next postback. The approve button stays enabled only when a row comes back and its
            ' "right" column is not 0.
            dtProcessList = Services.GetProcessListByUserId(Session("UserId"), 14, hdProjNo.Value, 126)
            If dtProcessList.Rows.Count = 0 Then
                imgbtnApprove.Enabled = False
            ElseIf dtProcessList.Rows(0)("right") = 0 Then
                imgbtnApprove.Enabled = False
            Else
                imgbtnApprove.Enabled = True
            End If

            ' Any value other than the "-1" sentinel is a fresh pick. Import and export are hidden
            ' until BindGrid decides again from ViewState("WONO").
            If hdnSearchList.Value <> "-1" Then
                btnImport.Visible = False
                btnExport.Visible = False
                ' Fields are split on '|'; the first is the search code and the second the chosen
                ' id. A project pick also needs a fourth field for hdLibNo, so a shorter value
                ' raises IndexOutOfRangeException, which the Catch block logs.
                arrSearchList = hdnSearchList.Value.Split("|"c)
                Select Case arrSearchList(0).Trim()
                    ' Choosing a project resets everything that depends on it: the status radio
                    ' lists go back to their defaults, the actions are hidden, the grid and pager
                    ' are emptied, and the labour, contractor, executor and work order picks in
                    ' ViewState are dropped.
                    Case "1"
                        ViewState("ProjNo") = arrSearchList(1).Trim()
                        hdProjNo.Value = arrSearchList(1).Trim()
                        hdLibNo.Value = arrSearchList(3).Trim()
                        rdbtnApprovedlst.SelectedValue = 0
                        rdbtnStatuslst.SelectedValue = 2
                        imgbtnApprove.Visible = False
                        btnPrint.Visible = False
                        iBtnPrint.Visible = False
                        btnExcel.Visible = False
                        iBtnExcel.Visible = False
                        btnUpdatePR.Visible = False
                        GridViewPager.PopulatePager(GridViewPager.PagerHide)
                        gvWCBrowse.DataSource = Nothing
                        gvWCBrowse.DataBind()
                        ViewState("LabourNo") = Nothing
                        ViewState("ContractorNo") = Nothing
                        ViewState("ExecutedBy") = Nothing
                        ViewState("WONO") = Nothing
                    ' Labour and contractor picks go both to ViewState and to the hidden fields
                    ' that BindGrid filters on.
                    Case "21"
                        ViewState("LabourNo") = arrSearchList(1).Trim()
                        hdLabourNo.Value = arrSearchList(1).Trim()
                    Case "3"
                        ViewState("ContractorNo") = arrSearchList(1).Trim()
                        hdContractorId.Value = arrSearchList(1).Trim()
                    ' Work order and executor picks are recorded only in ViewState, while BindGrid
                    ' filters on hdWONo and hdExeBy. ViewState("WONO") decides whether import,
                    ' export and part-rate update are offered, and which work order an import is
                    ' checked against.
                    Case "27"
                        ViewState("WONO") = arrSearchList(1).Trim()
                    Case "19"
                        ViewState("ExecutedBy") = arrSearchList(1).Trim()
                End Select
                ' Reset so the same pick is not applied again on the next postback.
                hdnSearchList.Value = "-1"
            End If

            If Not IsPostBack Then
                ViewState("PagerPageIndex") = 1
                gvWCBrowse.DataSource = Nothing
                gvWCBrowse.DataBind()
                GridViewPager.PopulatePager(GridViewPager.PagerHide)
                ' The default window runs from 31 days back to one day ahead, so it covers all of
                ' today. It is stored as dd/MM/yyyy text, which BindGrid later passes unchanged to
                ' GetWCBrowse.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-31), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy")
                imgbtnApprove.Visible = False
                btnPrint.Visible = False
                iBtnPrint.Visible = False
                btnExcel.Visible = False
                iBtnExcel.Visible = False
                btnImport.Visible = False
                btnExport.Visible = False
                btnUpdatePR.Visible = False
                btnUpdatePR.Visible = False
                detailView.Visible = False
                rdbtnStatuslst.SelectedValue = 2
            End If
        Catch ex As Exception
            ' Every handler logs the same way: the user and company go into the extra info given
            ' to ExceptionHandler, which adds the user again and forwards everything to the error
            ' service.
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Page method that client script calls to load labour for a project. The first result table is
    ''' serialized by Json.NET as an array of row objects and spliced unquoted into
    ''' {"Result":"Success","Data":[...]}. Any exception, including a result with no tables, yields
    ''' {"Result":"Error","ErrorDesc":message} with the message JSON-escaped. Because the method
    ''' returns a string, the page-method response wraps this text again, so the client parses it
    ''' twice.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GETLabour(ProjNo As Integer, Libno As Integer) As String
        Dim ds As New DataSet
        Dim result As String
        Dim json As String = ""
        Dim blsearchBL As BusinessLogicLayer.SearchBL
        Try
            blsearchBL = New BusinessLogicLayer.SearchBL()
            ds = New DataSet()

            ds = blsearchBL.GetAllLabourListUC(ProjNo, Libno, "", SessionManager.GUID)

            result = JsonConvert.SerializeObject(ds.Tables(0))
            json = result
            json = "{""Result"":""Success"",""Data"":" + json + "}"
        Catch ex As Exception
            json = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return json
    End Function


    ''' <summary>
    ''' Same JSON envelope as GETLabour, listing the work orders for the project, contractor and
    ''' labour chosen on the client.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function GETWONO(ProjNo As Integer, ContNo As Integer, labourNo As Integer) As String
        Dim ds As New DataSet
        Dim result As String
        Dim json As String = ""
        Dim blsearchBL As BusinessLogicLayer.SearchBL
        Try
            blsearchBL = New BusinessLogicLayer.SearchBL()
            ds = New DataSet()

            ' The argument order differs from this method's signature: the business call takes
            ' contractor, then labour, then project.
            ds = blsearchBL.GetWorkOrderListFromWODetailUC(ContNo, labourNo, ProjNo, "", SessionManager.GUID)

            result = JsonConvert.SerializeObject(ds.Tables(0))
            json = result
            json = "{""Result"":""Success"",""Data"":" + json + "}"
        Catch ex As Exception
            json = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return json
    End Function

    ''' <summary>
    ''' Returns where the client should send a print request. Code "1" carries a full reporting URL
    ''' built from the caller's query text. Code "0" with empty Data means the IsExeceedReportLimit
    ''' setting is missing or false.
    ''' </summary>
    <WebMethod()> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function printAll(URLstring As String) As String

        Dim json As String = ""
        Dim UrlMsg As New URLMessage()
        Try
            ' VB And evaluates both sides, but Convert.ToBoolean of a missing setting yields
            ' False, so only a present "true" value takes this branch. A value that is not a
            ' boolean word throws FormatException and returns the error envelope.
            If Not ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                Dim encMessageForURL As String
                ' The GUID and an empty SelectionFormulas parameter are appended before
                ' encryption, so the whole query travels as one encrypted string after the
                ' ReportingUrl prefix. Val turns the GUID text into its leading numeric value.
                encMessageForURL = UrlMsg.Encrypt(URLstring & "&GUID=" & Val(SessionManager.GUID) & "&SelectionFormulas=")
                Dim fullURL As String = ConfigurationManager.AppSettings("ReportingUrl").ToString() + encMessageForURL
                ' The URL goes through SerializeObject so it arrives as a properly escaped JSON
                ' string.
                json = "{""Result"":""Success"",""Code"":""1"",""Data"":" + JsonConvert.SerializeObject(fullURL) + "}"

            Else
                json = "{""Result"":""Success"",""Code"":""0"",""Data"":""""}"
            End If
        Catch ex As Exception
            json = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return json
    End Function
    ''' <summary>
    ''' Builds one Excel file per report page on the server and returns their relative paths. The
    ''' report is fetched by page number; page 1 supplies the page count, file name stem and logo
    ''' path in table 0, and table 2 must hold rows before anything is written. The reply is an
    ''' ExportExcelResponse serialized with Json.NET, not the Result/Data envelope used by the other
    ''' page methods.
    ''' </summary>
    <WebMethod(EnableSession:=True)> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function Excel(Projectno As String, ContractorNo As String, LabourNo As String, WONO As String, WORevNo As String, dtFromDate As String, dtToDate As String, UnBilled As String, ExecutedBy As String, Billed As String, Approved As String, UnApproved As String) As String

        Dim retResponse As New ExportExcelResponse()
        Dim objWCBrowseBL As WCBrowseBL
        Dim objds As DataSet
        Dim strExportMsg As String = ""
        Dim isExcelFileCreated As Boolean = False
        Dim objExportExcelFileList As List(Of ExportExcelFileList)
        Dim result As String
        Try
            objWCBrowseBL = New WCBrowseBL()
            objExportExcelFileList = New List(Of ExportExcelFileList)

            strExportMsg = ""
            isExcelFileCreated = False
            Dim pageNumber = 1


            objds = objWCBrowseBL.ExpRpt_WCDebitBrowse(Projectno, ContractorNo, LabourNo, WONO, WORevNo, dtFromDate, dtToDate, UnBilled, ExecutedBy, Billed, Approved, UnApproved, pageNumber)
            ' An empty table 2 on page 1 means there is no data at all, and the reply is "No
            ' Record".
            If objds.Tables(2) IsNot Nothing AndAlso objds.Tables(2).Rows.Count > 0 Then


                ' Total_Pages arrives as text and is converted implicitly; text that is not a
                ' number throws and is reported through ClientMessage. With zero pages the loop
                ' below runs no times, leaving IsSuccess False with an empty message.
                Dim totalPages As Integer = objds.Tables(0).Rows(0)("Total_Pages").ToString()

                Dim objExportExcelFileList2 As New ExportExcelFileList
                Dim MaterialUnbilledData As New ArrayList
                ' One tick-based timestamp is shared by every file of this export, so its files
                ' sort together and differ only by the five-digit page suffix.
                Dim strTimeStamp = DateTime.Now.Ticks.ToString()
                If totalPages = 1 Then
                    ' CreateExcelDocument returns an ArrayList: item 0 is the success flag, item 1
                    ' the created file name and item 2 the error text. The name is the stem plus
                    ' the timestamp plus "_00001" for page 1.
                    MaterialUnbilledData = CustomSpreadsheetService.CreateExcelDocument(objds, objds.Tables(0).Rows(0)("ReportFileName").ToString() + strTimeStamp + "_" + pageNumber.ToString("D5"), objds.Tables(0).Rows(0)("LogoFilePath").ToString())
                    If MaterialUnbilledData(0) = True Then
                        isExcelFileCreated = True
                        ' Stored with the Temp/ prefix that the client receives.
                        objExportExcelFileList2.FileNmae = "Temp/" & MaterialUnbilledData(1)
                        objExportExcelFileList.Add(objExportExcelFileList2)
                    Else
                        isExcelFileCreated = False
                        strExportMsg = MaterialUnbilledData(2)
                    End If

                Else
                    ' The loop counter is zero-based while the report page and file suffix are
                    ' one-based. With Total_Pages = 3, pages 1, 2 and 3 are all fetched, page 1
                    ' included, and the files end in _00001, _00002 and _00003.
                    For pageNumber = 0 To totalPages - 1
                        objExportExcelFileList2 = New ExportExcelFileList
                        objds = objWCBrowseBL.ExpRpt_WCDebitBrowse(Projectno, ContractorNo, LabourNo, WONO, WORevNo, dtFromDate, dtToDate, UnBilled, ExecutedBy, Billed, Approved, UnApproved, pageNumber + 1)
                        ' A page whose table 2 comes back empty is skipped without changing the
                        ' outcome flag.
                        If objds.Tables(2) IsNot Nothing AndAlso objds.Tables(2).Rows.Count > 0 Then
                            MaterialUnbilledData = CustomSpreadsheetService.CreateExcelDocument(objds, objds.Tables(0).Rows(0)("ReportFileName").ToString() + strTimeStamp + "_" + (pageNumber + 1).ToString("D5"), objds.Tables(0).Rows(0)("LogoFilePath").ToString())
                            If MaterialUnbilledData(0) = True Then
                                isExcelFileCreated = True
                                objExportExcelFileList2.FileNmae = "Temp/" & MaterialUnbilledData(1)
                                objExportExcelFileList.Add(objExportExcelFileList2)
                            Else
                                isExcelFileCreated = False
                                strExportMsg = MaterialUnbilledData(2)
                                ' The first failing page stops the export. The flag then reads
                                ' False, so the reply carries only the message and not the files
                                ' made for earlier pages.
                                Exit For
                            End If
                        End If

                    Next

                End If


                ' The outcome follows the last file attempt, not a count of files created.
                If isExcelFileCreated Then
                    retResponse.IsSuccess = True
                    retResponse.ExportExcelFileList = objExportExcelFileList
                Else
                    retResponse.IsSuccess = False
                    retResponse.ClientMessage = strExportMsg
                End If
            Else
                retResponse.ClientMessage = "No Record"
                retResponse.IsSuccess = False
            End If

        Catch ex As Exception
            retResponse.IsSuccess = False
            retResponse.ClientMessage = ex.Message
        End Try
        result = JsonConvert.SerializeObject(retResponse)
        Return result
    End Function

    ''' <summary>
    ''' Reply shape for Excel. Json.NET writes each public property under its own name, so renaming
    ''' one changes what client script reads. Result and TotalPages are not set by Excel and
    ''' serialize as null and 0.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Sub New()
        End Sub
        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property Result As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
        Public Property TotalPages As Integer
    End Class
    ''' <summary>
    ''' One file entry; the FileNmae spelling is the JSON key the client sees.
    ''' </summary>
    Public Class ExportExcelFileList
        Public Sub New()
        End Sub
        Public Property FileNmae As String

    End Class
    ''' <summary>
    ''' Shows a client-side swal dialog after the postback, titled with the ModuleName app setting.
    ''' The message goes inside single-quoted JavaScript strings, so backslashes are doubled and
    ''' line breaks and single quotes are removed first; "Can't save" shows as "Cant save".
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName = ConfigurationManager.AppSettings("ModuleName")
        Message = Message.Replace("\", "\\").Replace(Chr(13) + Chr(10), String.Empty).Replace(Chr(13), String.Empty).Replace(Chr(10), String.Empty).Replace("'", String.Empty)
        Dim strAlert = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim cleanupScript As StringBuilder = New StringBuilder()
        cleanupScript.Append("<script language='javascript'>")
        cleanupScript.Append(strAlert)
        cleanupScript.Append("</script>")
        ' Registered under the fixed key "showMessage". The ScriptManager ignores later
        ' registrations with the same type and key in one request, so only the first message of a
        ' postback appears.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", cleanupScript.ToString(), False)
    End Sub
    ''' <summary>
    ''' Sends the exception to the shared error service, labelled with the page name joined to the
    ''' user text without a separator. If reporting itself fails, the second exception is written
    ''' straight into the response as a red heading followed by its full text.
    ''' </summary>
    Private Sub ExceptionHandler(ex As Exception, strAdditionalInfo As String)
        Try
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then emailBody.Append("; Additional Info=" & strAdditionalInfo)
            Services.ErrorHandlingService(ex, "WorkCompletionBrowse" & emailBody.ToString())
        Catch ex1 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex1.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Loads the current pager page of work completions using the filter controls and hidden ids,
    ''' then shows or hides the grid, pager and action buttons to match. Hidden ids are read with
    ''' Val, so an unset field filters as 0.
    ''' </summary>
    Private Sub BindGrid()

        Try

            btnImport.Visible = False
            btnExport.Visible = False
            btnUpdatePR.Visible = False

            Dim total_rows As Integer
            Dim objWCBrowseBL As New BusinessLogicLayer.WCBrowseBL()
            ' Pager page numbers and the data layer's page index differ by the pager's
            ' DataContainerPageIndexPageNumberDifference, so that offset is removed before
            ' querying.
            Dim pageIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' The seventh argument is fixed at 0; the status comes from rdbtnStatuslst and the
            ' dates are passed as the text the user typed.
            objds = objWCBrowseBL.GetWCBrowse(Val(hdProjNo.Value), Val(hdLabourNo.Value), Val(hdContractorId.Value), Val(hdWONo.Value), Val(hdWORevision.Value), Val(hdExeBy.Value), 0, rdbtnStatuslst.SelectedValue, txtFromDate.Text, txtToDate.Text, pageIndex, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            total_rows = 0
            ' Table 1 carries the total number of matching rows in its first cell; without that
            ' table the count stays 0.
            If objds.Tables(1) IsNot Nothing AndAlso objds.Tables(1).Rows.Count > 0 Then
                total_rows = objds.Tables(1).Rows(0)(0)
            End If
            GridViewPager.Visible = False
            If objds IsNot Nothing Then
                If objds.Tables(0).Rows.Count > 0 Then
                    ' Import, export and part-rate update need a single work order. They appear
                    ' only when rows exist and a work order pick above 0 is held in ViewState.
                    If Not IsNothing(ViewState("WONO")) AndAlso ViewState("WONO") > 0 Then


                        btnImport.Visible = True
                        btnExport.Visible = True
                        btnUpdatePR.Visible = True

                    End If
                    GridViewPager.PagerRecordCount = total_rows
                    imgbtnApprove.Visible = True
                    gvWCBrowse.DataSource = objds.Tables(0)
                    gvWCBrowse.DataBind()
                    ' Renders the header inside a thead element instead of as the first body row.
                    gvWCBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                    btnPrint.Visible = True
                    iBtnPrint.Visible = True
                    btnExcel.Visible = True
                    iBtnExcel.Visible = True
                    ' The page count is rounded up: 45 rows at 20 per page gives 2.25, so 3 pages.
                    Dim dblPageCount = System.Convert.ToDouble(Decimal.Divide(total_rows, CType(GridViewPager.PagerDataContainerSize, Decimal)))
                    Dim intPageCount = CType(System.Math.Ceiling(dblPageCount), Integer)
                    GridViewPager.PagerMaxPageIndex = CType(Math.Ceiling(dblPageCount), Integer)

                    GridViewPager.Visible = True

                Else
                    ' With no rows every action is hidden and the grid is bound to nothing, while
                    ' the pager stays hidden from earlier in the method.
                    btnImport.Visible = False
                    btnExport.Visible = False
                    btnPrint.Visible = False
                    iBtnPrint.Visible = False
                    btnExcel.Visible = False
                    iBtnExcel.Visible = False
                    imgbtnApprove.Visible = False

                    gvWCBrowse.DataSource = Nothing
                    gvWCBrowse.DataBind()

                End If
            End If


        Catch ex As Exception


            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, emailBody.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new search from the first page. BindGrid decides which buttons are visible; the
    ''' print and Excel buttons are only enabled here.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(sender As Object, e As EventArgs) Handles imgbtnRefresh.Click
        Try
            InitialGridBind()
            detailView.Visible = True
            btnPrint.Enabled = True
            btnExcel.Enabled = True
        Catch ex As Exception

            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, emailBody.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Raised by the Pager when the user moves to another page. Unlike InitialGridBind, it keeps
    ''' the pager's current page and size, and it leaves any row edit mode first.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer

        Try
            gvWCBrowse.EditIndex = -1
            BindGrid()
        Catch ex As Exception

            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())

        End Try


    End Sub

    ''' <summary>
    ''' Order matters here. The page size and current page are reset before BindGrid because
    ''' BindGrid derives its page index from them, and PopulatePager runs after because it needs the
    ''' record count and last page that BindGrid stores.
    ''' </summary>
    Private Sub InitialGridBind()

        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Approves the checked rows when the user has approval rights. It works in two passes so that
    ''' nothing is approved if any checked row is already approved.
    ''' </summary>
    Protected Sub imgbtnApprove_Click(sender As Object, e As EventArgs) Handles imgbtnApprove.Click
        Dim Ispresent As Boolean
        Try
            Dim objWCBrowseBL As New WCBrowseBL()
            Dim dtGetUserRights As DataTable
            dtGetUserRights = objWCBrowseBL.GetUserRightsToApproveWC(Session("Username"))
            ' Rights mean at least one row comes back for the user; a missing table leaves
            ' Ispresent False and the click does nothing.
            If dtGetUserRights IsNot Nothing Then
                If dtGetUserRights.Rows.Count > 0 Then
                    Ispresent = True
                Else
                    Ispresent = False
                End If
            End If
            If Ispresent Then
                ' The first pass only validates. Colours reset to white, and the first checked row
                ' whose status id is "1" is marked red with an error, which ends the whole click.
                For Each rows As GridViewRow In gvWCBrowse.Rows
                    rows.BackColor = Color.White
                    Dim chkBxSelect As CheckBox = DirectCast(rows.FindControl("cbSelect"), CheckBox)
                    Dim lblWCID As Label = DirectCast(rows.FindControl("lblWCID"), Label)
                    Dim lblStatus As Label = DirectCast(rows.FindControl("lblStatus"), Label)
                    Dim lblStatusID As Label = DirectCast(rows.FindControl("lblStatusID"), Label)

                    If chkBxSelect.Checked And Val(lblWCID.Text) <> 0 Then
                        If lblStatusID.Text = "1" Then
                            ShowMessage("Work Completion Entry Already Approved", "error")
                            rows.BackColor = Color.IndianRed
                            Exit Sub
                        End If
                    End If
                Next

                ' The second pass approves each checked row with a non-zero id, one WCApprove call
                ' per row. It updates the status text and colour in place without rebinding the
                ' grid.
                For Each rw As GridViewRow In gvWCBrowse.Rows
                    Dim chkBxSelect As CheckBox = DirectCast(rw.FindControl("cbSelect"), CheckBox)
                    Dim lblWCID As Label = DirectCast(rw.FindControl("lblWCID"), Label)
                    Dim lblStatus As Label = DirectCast(rw.FindControl("lblStatus"), Label)
                    Dim lblStatusID As Label = DirectCast(rw.FindControl("lblStatusID"), Label)
                    If chkBxSelect.Checked And Val(lblWCID.Text) <> 0 Then
                        If Not lblStatusID.Text = "1" Then
                            objWCBrowseBL.WCApprove(Val(lblWCID.Text), SessionManager.GUID)
                            lblStatus.Text = "Approved"
                            rw.BackColor = Color.LightGreen
                        Else
                            ShowMessage("Work Completion Entry Already Approved", "error")

                        End If

                    End If
                Next
            End If
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Fills the voucher grid's footer dropdown with the debit or credit types for the current
    ''' rbldrcr choice, with a "Select" item of value 0 at the top. It must run after
    ''' gvWorkCompletionBrowse is bound, since binding recreates the footer; with no footer row the
    ''' lookup fails and is logged.
    ''' </summary>
    Public Sub loadDropdown()
        Try
            Dim ddlDrCrType_Id As DropDownList = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("ddlDrCrType_Id"), DropDownList)
            Dim dt As DataTable
            Dim objWorkCompletionBrowseDL As New WorkCompletionBrowseDL()
            dt = objWorkCompletionBrowseDL.GetDrCrType(Convert.ToInt32(rbldrcr.SelectedValue))
            ddlDrCrType_Id.DataSource = dt
            ddlDrCrType_Id.DataTextField = "DrCr_Type"
            ddlDrCrType_Id.DataValueField = "DrCrType_Id"
            ddlDrCrType_Id.DataBind()
            Dim lst As New ListItem()

            lst.Text = "Select"
            lst.Value = "0"
            ' Inserted after DataBind because binding replaces the item list.
            ddlDrCrType_Id.Items.Insert(0, lst)
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Formats each result row. It shows the debit button only while no RA bill serial is recorded,
    ''' gives approved rows a tooltip and a green work order number, copies the row ids into hidden
    ''' fields, and hides the delete button once an RA bill exists.
    ''' </summary>
    Protected Sub gvWCBrowse_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvWCBrowse.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim btnAddMeasurement As ImageButton = DirectCast(e.Row.FindControl("imgBtnAddMeasurement"), ImageButton)
                Dim hdWODetailId As HiddenField = DirectCast(e.Row.FindControl("hdWODetailId"), HiddenField)
                Dim lblWCID As Label = DirectCast(e.Row.FindControl("lblWCID"), Label)
                Dim hdWCID As HiddenField = DirectCast(e.Row.FindControl("hdWCID"), HiddenField)
                Dim lblWODetail_ID As Label = DirectCast(e.Row.FindControl("lblWODetail_ID"), Label)
                Dim lblStatusID As Label = DirectCast(e.Row.FindControl("lblStatusID"), Label)
                Dim chk As CheckBox = DirectCast(e.Row.FindControl("cbSelect"), CheckBox)
                Dim lblWONO As Label = DirectCast(e.Row.FindControl("lblWONO"), Label)
                Dim lblRABillSrNO As Label = DirectCast(e.Row.FindControl("lblRABillSrNO"), Label)

                Dim btnDebit As Button = DirectCast(e.Row.FindControl("btnDebit"), Button)
                ' Val reads a blank or non-numeric serial as 0, so such rows keep the debit
                ' button.
                If Val(lblRABillSrNO.Text) > 0 Then
                    btnDebit.Visible = False

                Else
                    btnDebit.Visible = True
                End If
                lblWONO.ToolTip = "Un Approved"

                hdWCID.Value = lblWCID.Text
                hdWODetailId.Value = lblWODetail_ID.Text
                ' Status text that is not a number throws here. The Catch logs it and skips the
                ' rest of this row's formatting, while other rows still format.
                If Convert.ToInt32(lblStatusID.Text) = 1 Then
                    lblWONO.ToolTip = "Approved"
                    lblWONO.ForeColor = Color.Green
                End If
                Dim objWCBrowseBL As New WCBrowseBL()
                ' One business call per bound row, so a page of N rows makes N lookups.
                Dim RaBillMake As Boolean = objWCBrowseBL.CheckRaBillIdToCheckWorkCompletion(hdWCID.Value)
                If RaBillMake Then
                    Dim btnDelete As Button = DirectCast(e.Row.FindControl("btnDelete"), Button)
                    Dim lblWCDeleteMessage As Label = DirectCast(e.Row.FindControl("lblWCDeleteMessage"), Label)
                    Dim lblRABillSrNO1 As Label = DirectCast(e.Row.FindControl("lblRABillSrNO"), Label)
                    ' Replaces the delete button with a message naming the row's RA bill serial,
                    ' for example "RA Bill No. 7 is prepared for this entry. Cannot delete".
                    lblWCDeleteMessage.Text = "RA Bill No. " + lblRABillSrNO1.Text.Trim() + " is prepared for this entry. Cannot delete"
                    btnDelete.Visible = False
                End If
            End If

        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())

        End Try

    End Sub


    Protected Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click

    End Sub

    ''' <summary>
    ''' Opens the import popup in a clean state: messages cleared, the sheet list and preview
    ''' emptied, and the import and save buttons hidden until a file is uploaded.
    ''' </summary>
    Protected Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            lblImportErrorMessage.Text = ""
            lblErrorMsg.Text = ""
            ExcelImport.Visible = False
            imgbtnSave.Visible = False
            ddlExcelSheet.Items.Clear()
            GvImport.DataSource = Nothing
            GvImport.DataBind()
            ' Each import handler calls Show again so the popup is open when the postback returns.
            ModalPopupImportWC.Show()
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Saves the uploaded workbook under ImportFiles with a per-user name, opens it through OLE DB
    ''' and fills ddlExcelSheet with its sheet names. Without a file it only reopens the popup.
    ''' </summary>
    Protected Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Try

            imgbtnSave.Visible = False
            ExcelImport.Visible = False
            txtEndRow.Text = ""
            If FileUploadWC.HasFile Then
                lblImportErrorMessage.Text = "Please wait..."
                Dim strExcelConnectionString As String = ""
                Dim src = ""
                hdFilePath.Value = ""
                hdExtension.Value = ""
                Dim userName As String = Session("username").ToString()
                ddlExcelSheet.DataSource = Nothing
                ddlExcelSheet.DataBind()

                Dim FileName As String = Path.GetFileName(FileUploadWC.PostedFile.FileName)
                Dim fileNameOnly = Path.GetFileNameWithoutExtension(FileUploadWC.PostedFile.FileName)
                Dim fileNameExt As String = Path.GetExtension(FileUploadWC.PostedFile.FileName)
                Dim fileNamePattern As String = " " + Session("username").ToString() + ".*"
                Dim fileNameEndsWith As String = Session("username").ToString()
                ' Earlier uploads by this user are removed first: any file in ImportFiles whose
                ' name starts with the user name is deleted.
                For Each singlefile As String In Directory.GetFiles(Server.MapPath("ImportFiles\"))

                    Dim fileNameArray = singlefile.Split("\"c)
                    Dim fileNameFromDir = fileNameArray(fileNameArray.Length - 1).ToString()
                    If fileNameFromDir.StartsWith(fileNameEndsWith) Then
                        System.IO.File.Delete(singlefile)
                    End If
                Next

                ' The stored name joins the user name, the original name and a
                ' dd-MMM-yyyy-HH-mm-ss stamp with hyphens and keeps the original extension. It
                ' therefore starts with the user name that the cleanup above matches.
                FileName = Session("username").ToString() & "-" & fileNameOnly & "-" & DateTime.Now.ToString("dd-MMM-yyyy-HH-mm-ss") & fileNameExt
                hdExtension.Value = System.IO.Path.GetExtension(FileUploadWC.PostedFile.FileName)


                ' The path and extension are kept in hidden fields because the later ExcelImport
                ' click no longer has the posted file.
                hdFilePath.Value = Server.MapPath("ImportFiles\" + FileName)
                GC.Collect()
                GC.WaitForPendingFinalizers()
                FileUploadWC.SaveAs(hdFilePath.Value)

                ' The provider string is taken from configuration by extension. Any other
                ' extension leaves it empty, so opening the connection fails and the error is
                ' logged.
                Select Case hdExtension.Value
                    Case ".xls"
                        'Excel 97-03
                        strExcelConnectionString = ConfigurationManager.ConnectionStrings("Excel03ConString").ConnectionString
                        Exit Select
                    Case ".xlsx"
                        'Excel 07
                        strExcelConnectionString = ConfigurationManager.ConnectionStrings("Excel07ConString").ConnectionString
                        Exit Select
                End Select

                ' String.Format fills the configured string's first placeholder with the saved
                ' file path and its second with "Yes".
                strExcelConnectionString = String.Format(strExcelConnectionString, hdFilePath.Value, "Yes")
                Dim objOleDbConnection As New OleDbConnection(strExcelConnectionString)
                Dim oleDbCommand As New OleDbCommand()
                Dim objOledbdataadapter As New OleDbDataAdapter()
                oleDbCommand.Connection = objOleDbConnection
                objOleDbConnection.Open()

                ' schemaTable contains sheet names 
                ddlExcelSheet.Items.Clear()

                ddlExcelSheet.Items.Add(New ListItem("--Select Sheet--", ""))

                ' Schema rows for OleDbSchemaGuid.Tables list each sheet as a table, and
                ' TABLE_NAME supplies both the text and the value of each item.
                ddlExcelSheet.DataSource = objOleDbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

                ddlExcelSheet.DataTextField = "TABLE_NAME"

                ddlExcelSheet.DataValueField = "TABLE_NAME"
                ddlExcelSheet.DataBind()

                objOleDbConnection.Close()


                lblImportErrorMessage.Text = ""
                ' The import button appears only after the sheets are listed.
                ExcelImport.Visible = True
            End If
            ModalPopupImportWC.Show()
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Builds the empty table that imgbtnSave fills with one row per imported measurement line; the
    ''' column names are the ones used when rows are filled and grouped. TaskName and
    ''' PaymentSchedule are not filled by imgbtnSave and stay null.
    ''' </summary>
    Private Function PrepareTable() As DataTable

        Dim dtMeasurement As New DataTable


        dtMeasurement.Columns.Add(New DataColumn("WODetail_ID", Type.GetType("System.Int32")))
        dtMeasurement.Columns.Add(New DataColumn("PS_Id", Type.GetType("System.Int32")))
        dtMeasurement.Columns.Add(New DataColumn("TaskName", Type.GetType("System.String")))
        dtMeasurement.Columns.Add(New DataColumn("PaymentSchedule", Type.GetType("System.String")))
        dtMeasurement.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        dtMeasurement.Columns.Add(New DataColumn("Number", Type.GetType("System.Decimal")))
        dtMeasurement.Columns.Add(New DataColumn("Length", Type.GetType("System.Decimal")))
        dtMeasurement.Columns.Add(New DataColumn("breadth", Type.GetType("System.Decimal")))
        dtMeasurement.Columns.Add(New DataColumn("Depth", Type.GetType("System.Decimal")))
        dtMeasurement.Columns.Add(New DataColumn("Qty", Type.GetType("System.Decimal")))
        Return dtMeasurement
    End Function
    Private Sub Import_Data(FilePath As String, Extension As String, isHDR As String)



    End Sub

    ''' <summary>
    ''' Reads the chosen sheet and drops rows whose cells are all empty. It then copies the rows
    ''' between txtStartRow and txtEndRow into a new table and walks those copied rows that have a
    ''' value in the third column.
    ''' </summary>
    Private Sub GetExcelSheets(FilePath As String, Extension As String, isHDR As String)
        Dim ColumnList As List(Of String)
        Try
            lblImportErrorMessage.Text = ""

            Dim query As String = ""
            Dim objOleDbConnection As OleDbConnection
            Dim objOleDbCommand As OleDbCommand
            Dim strExcelConnectionString = ""
            Select Case Extension
                Case ".xls"
                    'Excel 97-03
                    strExcelConnectionString = ConfigurationManager.ConnectionStrings("Excel03ConString").ConnectionString

                Case ".xlsx"
                    'Excel 07
                    strExcelConnectionString = ConfigurationManager.ConnectionStrings("Excel07ConString").ConnectionString

            End Select
            strExcelConnectionString = String.Format(strExcelConnectionString, FilePath, isHDR)

            objOleDbConnection = New OleDbConnection(strExcelConnectionString)
            objOleDbCommand = New OleDbCommand(query)
            Dim objOledbdataadapter As New OleDbDataAdapter()
            Dim ds As New DataSet()
            ' Sheet names are bracketed so that names containing spaces or a trailing $ can be
            ' queried.
            query = "select * from [" & ddlExcelSheet.SelectedItem.Text & "]"
            objOleDbCommand.Connection = objOleDbConnection
            objOleDbConnection.Open()


            Dim strCheck = String.Empty
            objOleDbCommand.CommandText = query
            objOleDbCommand.CommandType = CommandType.Text
            objOledbdataadapter = New OleDbDataAdapter(objOleDbCommand)
            objOledbdataadapter.Fill(ds)
            ' A row counts as blank when the text of all its cells joined together is empty. Such
            ' rows are marked deleted and AcceptChanges then removes them, so later row indices
            ' count only non-blank rows.
            For Index = 0 To ds.Tables(0).Rows.Count - 1
                Dim rows As New List(Of Object)(ds.Tables(0).Rows(Index).ItemArray)
                For Each str As Object In rows
                    strCheck = strCheck & str.ToString
                Next
                If String.IsNullOrEmpty(strCheck) Then
                    ds.Tables(0).Rows(Index).Delete()
                End If
                strCheck = String.Empty

            Next
            ds.Tables(0).AcceptChanges()
            ' Row numbers are sheet rows with the header as row 1, so the data index is the row
            ' number minus 2. With 10 rows kept, an end row of 11 passes (index 9) and 12 is
            ' refused.
            If Val(txtEndRow.Text) - 1 > ds.Tables(0).Rows.Count Then
                lblImportErrorMessage.Text = "End row number is greater than number of rows in excel sheet"
                Exit Sub
            Else

                Dim dt As New DataTable
                dt = ds.Tables(0).Clone

                ' A start of 2 and an end of 5 copy indices 0 to 3, four rows; ImportRow copies
                ' their values into the cloned schema.
                For rowIndex As Integer = Val(txtStartRow.Text) - 2 To Val(txtEndRow.Text) - 2
                    Dim row As DataRow
                    row = ds.Tables(0).Rows(rowIndex)
                    dt.ImportRow(row)
                Next
                dt.AcceptChanges()

                Dim i As Integer = 1
                For Each drrow As DataRow In dt.Rows

                    ' Only rows with a value in the third column (index 2) are taken. Columns 1 to
                    ' 4 are collected with a running number in front, and nulls are turned into
                    ' text.
                    Dim columnValueForColumn2 = drrow.Item(2)
                    If Not IsDBNull(columnValueForColumn2) Then
                        ColumnList = New List(Of String)
                        ColumnList.Add(i)

                        If Not IsDBNull(drrow.Item(1)) Then
                            ColumnList.Add(drrow.Item(1))
                        Else
                            ColumnList.Add(DBNull.Value.ToString())

                        End If
                        If Not IsDBNull(drrow.Item(2)) Then
                            ColumnList.Add(drrow.Item(2))
                        Else
                            ColumnList.Add(DBNull.Value.ToString())

                        End If
                        If Not IsDBNull(drrow.Item(3)) Then
                            ColumnList.Add(drrow.Item(3))
                        Else
                            ColumnList.Add(DBNull.Value.ToString())

                        End If
                        If Not IsDBNull(drrow.Item(4)) Then
                            ColumnList.Add(drrow.Item(4))
                        Else
                            ColumnList.Add(DBNull.Value.ToString())

                        End If

                    End If
                Next
            End If


        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checks the sheet and row range in the import popup, then loads the preview through
    ''' Import_Data using the path and extension saved by btnUpload.
    ''' </summary>
    Protected Sub ExcelImport_Click(sender As Object, e As EventArgs) Handles ExcelImport.Click


        Try
            lblImportErrorMessage.Text = ""
            lblErrorMsg.Text = ""

            ' With no selection at all, the click ends silently. An empty sheet text or an end row
            ' below the start row sets a message and reopens the popup. Val reads blank or
            ' non-numeric row numbers as 0.
            If ddlExcelSheet.SelectedIndex = -1 Then
                Exit Sub
            Else
                If ddlExcelSheet.SelectedItem.Text = "" Then
                    lblImportErrorMessage.Text = "Select excel sheet"
                    ddlExcelSheet.Focus()
                    ModalPopupImportWC.Show()
                    Exit Sub
                Else
                    lblImportErrorMessage.Text = ""
                    If Val(txtEndRow.Text) < Val(txtStartRow.Text) Then
                        lblImportErrorMessage.Text = "End row should be greater than start row"
                        txtStartRow.Focus()
                        ModalPopupImportWC.Show()
                        Exit Sub
                    Else
                        GvImport.DataSource = Nothing
                        GvImport.DataBind()
                        Import_Data(hdFilePath.Value, hdExtension.Value, "Yes")


                    End If

                End If
            End If

        Catch ex As System.IO.IOException
            ' I/O errors, such as a saved file that is locked or gone, are shown in the popup
            ' instead of being logged.
            lblImportErrorMessage.Text = ex.Message
        Catch ex As Exception

            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, emailBody.ToString())

        Finally
            ' The Finally block closes the posted upload stream and its content on success and on
            ' error.
            FileUploadWC.PostedFile.InputStream.Flush()
            FileUploadWC.PostedFile.InputStream.Close()
            FileUploadWC.FileContent.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Saves the previewed import. It checks every row's ids first, then groups quantities by work
    ''' order detail and payment schedule and inserts one work completion per group through
    ''' InsertWC. Both checks cover the whole grid before anything is written, so a bad id stops the
    ''' save with nothing inserted; a later InsertWC failure stops at that group and leaves earlier
    ''' groups saved.
    ''' </summary>
    Protected Sub imgbtnSave_Click(sender As Object, e As EventArgs) Handles imgbtnSave.Click
        Try
            lblImportErrorMessage.Text = ""
            lblErrorMsg.Text = ""
            Dim objWCBrowseBL = New WCBrowseBL()
            Dim dt As New DataTable
            Dim ContractorId As Integer
            ' The contractor is looked up once from the work order held in ViewState and used for
            ' every insert.
            ContractorId = objWCBrowseBL.GetContractorIdForExport(ViewState("WONO"))
            For Each row As GridViewRow In GvImport.Rows
                row.BackColor = Color.White
                Dim lblWODetail_ID As Label = DirectCast(row.FindControl("lblWODetail_ID"), Label)

                Dim lblPS_ID As Label = DirectCast(row.FindControl("lblPSID"), Label)

                ' Rows whose ids are blank or 0 are left out of both checks.
                If lblWODetail_ID.Text <> "" And lblPS_ID.Text <> "" Then
                    If Convert.ToInt32(lblWODetail_ID.Text) <> 0 And Convert.ToInt32(lblPS_ID.Text) <> 0 Then
                        ' First check: the work order detail must belong to the selected work
                        ' order. A result of 0 or less marks the row red, shows the message and
                        ' ends the save.
                        Dim WODetail As Integer = objWCBrowseBL.GetWODetailIDIdForImport(ViewState("WONO"), Convert.ToInt32(lblWODetail_ID.Text))
                        If WODetail <= 0 Then
                            lblImportErrorMessage.Text = "WO Detail Id " + lblWODetail_ID.Text + " not exists in WO " & ViewState("WONO")
                            row.BackColor = Color.IndianRed
                            ModalPopupImportWC.Show()
                            Exit Sub
                        End If
                    End If
                End If
            Next


            For Each row As GridViewRow In GvImport.Rows

                Dim lblWODetail_ID As Label = DirectCast(row.FindControl("lblWODetail_ID"), Label)
                Dim lblPS_ID As Label = DirectCast(row.FindControl("lblPSID"), Label)

                If lblWODetail_ID.Text <> "" And lblPS_ID.Text <> "" Then
                    If Convert.ToInt32(lblWODetail_ID.Text) <> 0 And Convert.ToInt32(lblPS_ID.Text) <> 0 Then

                        ' Second check: the payment schedule must belong to that work order
                        ' detail, and failures are reported the same way.
                        Dim PS_Id As Integer = objWCBrowseBL.GetPSIDIdForImport(Convert.ToInt32(lblWODetail_ID.Text), Convert.ToInt32(lblPS_ID.Text))
                        If PS_Id <= 0 Then
                            lblImportErrorMessage.Text = "Payment Schedule Id " + lblPS_ID.Text + " not exists for WO_Detail " + lblWODetail_ID.Text
                            row.BackColor = Color.IndianRed

                            ModalPopupImportWC.Show()
                            Exit Sub
                        End If
                    End If
                End If

            Next


            dt = PrepareTable()

            For Each row As GridViewRow In GvImport.Rows

                Dim lblWODetail_ID As Label = DirectCast(row.FindControl("lblWODetail_ID"), Label)
                Dim lblPS_ID As Label = DirectCast(row.FindControl("lblPSID"), Label)
                Dim lblDescription As Label = DirectCast(row.FindControl("lblDescription"), Label)
                Dim lblNumber As Label = DirectCast(row.FindControl("lblNumber"), Label)
                Dim lblLength As Label = DirectCast(row.FindControl("lblLength"), Label)
                Dim lblBreadth As Label = DirectCast(row.FindControl("lblBreadth"), Label)
                Dim lblDepth As Label = DirectCast(row.FindControl("lblDepth"), Label)
                Dim lblQty As Label = DirectCast(row.FindControl("lblQty"), Label)

                Dim drow As DataRow

                drow = dt.NewRow

                drow("WODetail_ID") = Convert.ToInt32(lblWODetail_ID.Text)
                drow("PS_Id") = Convert.ToInt32(lblPS_ID.Text)
                drow("Description") = lblDescription.Text
                ' Number is read with Val, so non-numeric text becomes 0. The other measures use
                ' Convert.ToDecimal, which throws on non-numeric text, and the Catch logs that.
                drow("Number") = Convert.ToDecimal(Val(lblNumber.Text))
                drow("Length") = Convert.ToDecimal(lblLength.Text)
                drow("breadth") = Convert.ToDecimal(lblBreadth.Text)
                drow("Depth") = Convert.ToDecimal(lblDepth.Text)
                drow("Qty") = Convert.ToDecimal(lblQty.Text)


                dt.Rows.Add(drow)
            Next
            Dim dt1 As DataTable
            dt1 = New DataTable
            Dim cstring As String
            ' Takes the distinct pairs of WODetail_ID and PS_Id and gives each the sum of Qty over
            ' its rows. Rows (10, 5, 2.5), (10, 5, 1.5) and (11, 7, 4) give the pairs (10, 5) = 4
            ' and (11, 7) = 4.
            dt1 = dt.DefaultView.ToTable(True, "WODetail_ID", "PS_Id")
            dt1.Columns.Add(New DataColumn("Qty", Type.GetType("System.Decimal")))
            For Each dr As DataRow In dt1.Rows
                cstring = "WODetail_ID=" & dr("WODetail_ID") & " and Ps_ID=" & dr("PS_Id") & ""
                dr("Qty") = dt.Compute("sum(qty)", cstring)
                ' A failed insert keeps the popup open with the message InsertWC set and skips the
                ' remaining pairs.
                Dim DataInserted As Boolean = InsertWC(dr("WODetail_ID"), dr("PS_Id"), dr("Qty"), ContractorId)
                If Not DataInserted Then
                    ModalPopupImportWC.Show()
                    Exit Sub
                End If
            Next
            ModalPopupImportWC.Show()
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Checks one grouped quantity against the work order detail and its payment schedule and, when
    ''' allowed, writes the work completion and its measurement rows. The result is set by assigning
    ''' to the function name. Every False path except those for missing detail data leaves a message
    ''' in lblImportErrorMessage.
    ''' </summary>
    Private Function InsertWC(WOdetailId As Integer, PS_Id As Integer, sum As Double, ContId As Integer) As Boolean
        ' The remark records the importing user and the day as dd.MM.yyyy.
        Dim strRemark As String = "Import Work Completion by " & Session("username") & " dt." & Format(Now, "dd.MM.yyyy")
        Dim objWCBrowseBL = New WCBrowseBL()
        Dim IsQty As Boolean = False
        Dim dtWODetail As New DataTable
        dtWODetail = objWCBrowseBL.GetWODetail(WOdetailId)
        If Not IsNothing(dtWODetail) Then
            If dtWODetail.Rows.Count > 0 Then
                ' A first column equal to 1 in the detail row is treated as cancelled; otherwise
                ' the second column gives the work order id.
                If dtWODetail.Rows(0)(0) = 1 Then
                    lblImportErrorMessage.Text = "WO detail is cancelled"
                    InsertWC = False
                Else
                    Dim WO_id As Integer = dtWODetail.Rows(0)(1)
                    Dim PSTotalQty As Double = objWCBrowseBL.GetWODetailTotalQtyCompleted(PS_Id)
                    Dim WODetailTotalQty As Double = objWCBrowseBL.GetWODetailTotalQty(WOdetailId)
                    Dim difference As Double
                    ' Available quantity is the total ordered for the detail minus what is already
                    ' completed for the schedule: 100 ordered and 30 done gives 70 available.
                    difference = WODetailTotalQty - PSTotalQty
                    Dim qty As Double
                    qty = sum
                    ' With cbCummulative checked the sheet holds running totals, so the earlier
                    ' completed amount is subtracted: importing 50 when 30 is done adds 20.
                    If cbCummulative.Checked Then
                        qty = sum - PSTotalQty
                    End If
                    ' A non-cumulative 80 against 70 available is refused. A cumulative 25 against
                    ' 30 done gives -5, which the next check refuses.
                    If qty > difference Then
                        lblImportErrorMessage.Text = "Quantity" & " exceeds total work quantity for WO Detail " & WOdetailId & " and PS_ID = " & PS_Id & "Available quantity is " & difference
                        InsertWC = False
                    Else

                        If (qty <= 0 And cbCummulative.Checked = True) Then
                            lblImportErrorMessage.Text = "If you have selected cummulative quantity then your current quantity should be greater then previous qty."
                            InsertWC = False
                        Else
                            ' The entry is written only when the partial-completion setting equals
                            ' 2; any other value returns True without writing. On that branch, the
                            ' grouped sum plus the earlier completed quantity must not exceed what
                            ' GetCompletedQtyFromDPR returns for the work order and schedule.
                            Dim doNotAllowPartialCompletion = objWCBrowseBL.GetDoNotAllowPartialCompletion()
                            If doNotAllowPartialCompletion = 2 Then
                                Dim dprProgress = objWCBrowseBL.GetCompletedQtyFromDPR(WO_id, PS_Id)
                                If sum + PSTotalQty > dprProgress Then
                                    lblImportErrorMessage.Text = "Quantity is greater than actual quantity entered in Daily progress"
                                    InsertWC = False
                                Else
                                    Dim objWorkCompletionBL = New WorkCompletionBL()
                                    Dim Dailyid As Integer
                                    ' Creates a new entry (id 0) dated today as yyyy/MM/dd with
                                    ' the adjusted quantity; the returned id links the measurement
                                    ' rows saved below.
                                    Dailyid = objWorkCompletionBL.WorkcompInsertUpdate(0, WOdetailId, PS_Id, Now.ToString("yyyy/MM/dd"), qty, strRemark, 0, 0, 0, 0, 0, ContId)

                                    Dim objWorkCompletionBL1 As New WorkCompletionBL
                                    ' Every preview row with non-zero ids is saved as a
                                    ' measurement under the new entry, with Number, the measures
                                    ' and the quantity converted from the label text.
                                    For Each row As GridViewRow In GvImport.Rows
                                        Dim lblWODetail_ID As Label = DirectCast(row.FindControl("lblWODetail_ID"), Label)
                                        Dim lblPS_ID As Label = DirectCast(row.FindControl("lblPSID"), Label)
                                        Dim lblDescription As Label = DirectCast(row.FindControl("lblDescription"), Label)
                                        Dim lblNumber As Label = DirectCast(row.FindControl("lblNumber"), Label)
                                        Dim lblLength As Label = DirectCast(row.FindControl("lblLength"), Label)
                                        Dim lblBreadth As Label = DirectCast(row.FindControl("lblBreadth"), Label)
                                        Dim lblDepth As Label = DirectCast(row.FindControl("lblDepth"), Label)
                                        Dim lblQty As Label = DirectCast(row.FindControl("lblQty"), Label)

                                        If lblWODetail_ID.Text <> "" And lblPS_ID.Text <> "" Then
                                            If Convert.ToInt32(lblWODetail_ID.Text) <> 0 And Convert.ToInt32(lblPS_ID.Text) <> 0 Then
                                                If lblQty.Text <> "" And Convert.ToInt32(lblQty.Text) <> 0 Then

                                                End If
                                                Dim modelMB As HEntityFramework.MB
                                                modelMB = New HEntityFramework.MB()
                                                modelMB.MBId = 0
                                                modelMB.WCId = Dailyid
                                                modelMB.Description = lblDescription.Text
                                                modelMB.Number = Convert.ToInt32(lblNumber.Text)
                                                modelMB.Length = Convert.ToDouble(lblLength.Text)
                                                modelMB.Breadth = Convert.ToDouble(lblBreadth.Text)
                                                modelMB.Depth = Convert.ToDouble(lblDepth.Text)
                                                modelMB.Qty = Convert.ToDouble(lblQty.Text)
                                                modelMB.Remark = ""
                                                modelMB.Status = 0
                                                objWorkCompletionBL1.SaveMeasurements(modelMB)

                                            End If
                                        End If
                                    Next

                                    InsertWC = True
                                End If
                            Else
                                InsertWC = True
                            End If
                        End If
                    End If
                End If
            Else
                InsertWC = False
            End If
        Else
            InsertWC = False
        End If

    End Function

    ''' <summary>
    ''' For each checked row, expresses the part rate as a percentage of the rate. Through
    ''' PSInsertUpdate it records that percentage against the row's payment schedule and any
    ''' remainder of the schedule's share as a separate entry with id 0. The grid then reloads.
    ''' </summary>
    Protected Sub btnUpdatePR_Click(sender As Object, e As EventArgs) Handles btnUpdatePR.Click
        Try
            Dim Wo_Detail_ID As Long
            Dim SetOfWoDetailID As Integer
            Dim PartRate As Double
            Dim PartialRate As Double
            Dim BalanceDefRate As Double
            Dim Rate As Double
            Dim Specification As Double
            Dim aPartRate As Double
            Dim prevPartialPSId As Double = 0
            Dim prevPartialWODetailId As Double = 0
            Dim prevBalancePSId As Double = 0
            Dim prevBalanceWODetailId As Double = 0
            For Each row As GridViewRow In gvWCBrowse.Rows
                Wo_Detail_ID = 0
                SetOfWoDetailID = 0
                Dim PSSpecification As String = ""
                Specification = 0
                Rate = 0
                PartRate = 0
                PartialRate = 0
                BalanceDefRate = 0
                row.BackColor = Color.White
                Dim chkBxSelect As CheckBox = DirectCast(row.FindControl("cbSelect"), CheckBox)
                Dim lblWCID As Label = DirectCast(row.FindControl("lblWCID"), Label)
                Dim lblSpecification As Label = DirectCast(row.FindControl("lblSpecification"), Label)
                Dim lblPS As Label = DirectCast(row.FindControl("lblPS"), Label)
                Dim lblRate As Label = DirectCast(row.FindControl("lblRate"), Label)
                Dim lblPartRate As Label = DirectCast(row.FindControl("lblPartRate"), Label)
                Dim lblPSID As Label = DirectCast(row.FindControl("lblPSID"), Label)
                Dim lblWODetail_ID As Label = DirectCast(row.FindControl("lblWODetail_ID"), Label)

                If chkBxSelect.Checked And Val(lblWCID.Text) <> 0 Then
                    ' Rate 200, part rate 50 and a schedule share of 40 give a PartialRate of 25
                    ' and a BalanceDefRate of 15. Wo_Detail_ID is loaded from lblPSID and
                    ' SetOfWoDetailID from lblWODetail_ID.
                    Specification = Convert.ToDouble(lblPS.Text)
                    PartRate = Convert.ToDouble(lblPartRate.Text)
                    Rate = Convert.ToDouble(lblRate.Text)
                    PartialRate = (PartRate / Rate) * 100
                    BalanceDefRate = Specification - PartialRate
                    Wo_Detail_ID = Convert.ToInt32(lblPSID.Text)
                    SetOfWoDetailID = Convert.ToInt32(lblWODetail_ID.Text)
                    Dim objWCBrowseBL As New WCBrowseBL()
                    ' Runs when the percentage differs from the share. A row is skipped when its
                    ' schedule id or its detail id equals the one last updated this way, so
                    ' repeated rows for the same schedule or detail are written once.
                    If PartialRate <> Specification And (prevPartialPSId <> Wo_Detail_ID And prevPartialWODetailId <> SetOfWoDetailID) Then

                        aPartRate = PartialRate
                        objWCBrowseBL.PSInsertUpdate(Wo_Detail_ID, PSSpecification, aPartRate, SetOfWoDetailID)
                        prevPartialPSId = Wo_Detail_ID
                        prevPartialWODetailId = SetOfWoDetailID

                    End If
                    ' The remainder is written only when positive, with the schedule id set to 0
                    ' and an empty specification text; the same skip rule applies with its own
                    ' trackers.
                    If BalanceDefRate > 0 And (prevBalancePSId <> Wo_Detail_ID And prevBalanceWODetailId <> SetOfWoDetailID) Then

                        aPartRate = BalanceDefRate
                        Wo_Detail_ID = 0
                        objWCBrowseBL.PSInsertUpdate(Wo_Detail_ID, PSSpecification, aPartRate, SetOfWoDetailID)
                        prevBalancePSId = Wo_Detail_ID
                        prevBalanceWODetailId = SetOfWoDetailID
                    End If
                End If
            Next

            ' Reloads from the first page so the grid reflects the updated schedules.
            InitialGridBind()

        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Formats the voucher popup grid. Each data row shows its debit/credit type name and an
    ''' approval word, and the footer shows the work completion context saved by the btnDebit
    ''' command.
    ''' </summary>
    Protected Sub gvWorkCompletionBrowse_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvWorkCompletionBrowse.RowDataBound
        Try
            If (e.Row.RowType = DataControlRowType.DataRow) Then
                Dim objWorkCompletionBrowseDL As New WorkCompletionBrowseDL()
                Dim hidDRType As HiddenField = DirectCast(e.Row.FindControl("hidDRType"), HiddenField)
                Dim otherContractclaim As Label = DirectCast(e.Row.FindControl("lbDRType"), Label)
                Dim hidStatus As HiddenField = DirectCast(e.Row.FindControl("hidStatus"), HiddenField)
                Dim lblStatus As Label = DirectCast(e.Row.FindControl("lblStatus"), Label)
                If (Not hidDRType.Value = "") Then
                    ' The type list is fetched again for each row, and the name is taken from the
                    ' second column of the matching row. An id with no match throws and is logged.
                    Dim dtrow As DataRow() = objWorkCompletionBrowseDL.GetDrCrType(Convert.ToInt32(rbldrcr.SelectedValue)).Select("DrCrType_Id=" & hidDRType.Value)
                    otherContractclaim.Text = dtrow(0).Item(1).ToString().Trim()
                End If
                If (Not hidStatus.Value = "") Then
                    ' Status 0 reads as UnApproved and any other value as Approved. The
                    ' placeholder row added for an empty result has blank hidden fields, so it
                    ' skips both lookups.
                    If hidStatus.Value = 0 Then
                        lblStatus.Text = "UnApproved"
                    Else
                        lblStatus.Text = "Approved"
                    End If
                End If
            End If

            ' The footer labels take the values stored in hidden fields when the popup was opened,
            ' plus the work order serial looked up by the work completion id.
            If e.Row.RowType = DataControlRowType.Footer Then
                Dim objWorkCompletionBrowseDL As DataAccessLayer.WorkCompletionBrowseDL = New DataAccessLayer.WorkCompletionBrowseDL
                Dim lblWO_NOFooter As Label = TryCast(e.Row.FindControl("lblWO_NOFooter"), Label)
                Dim lblWC_IdFooter As Label = TryCast(e.Row.FindControl("lblWC_IdFooter"), Label)
                Dim lblQtyFooter As Label = TryCast(e.Row.FindControl("lblQtyFooter"), Label)
                Dim lblrateFooter As Label = TryCast(e.Row.FindControl("lblrateFooter"), Label)
                Dim lblWCRateFooter As Label = TryCast(e.Row.FindControl("lblWCRateFooter"), Label)
                Dim worm As DataTable = objWorkCompletionBrowseDL.GetWoSrNoDetails(hidWCID.Value)

                lblWO_NOFooter.Text = worm.Rows(0)("WO_SrNo")
                lblWC_IdFooter.Text = hidWCID.Value
                lblQtyFooter.Text = hidQuantity.Value
                lblrateFooter.Text = hidAmount.Value
                lblWCRateFooter.Text = hidWCRate.Value
            End If
            ' Reapplies thead rendering to the main grid, which this postback renders again
            ' without rebinding it.
            gvWCBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Adds a voucher from the footer inputs for the work completion held in the hidden fields,
    ''' then rebinds the grid and dropdown and keeps the popup open.
    ''' </summary>
    Protected Sub gvWorkCompletionBrowse_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvWorkCompletionBrowse.RowCommand
        Try
            If e.CommandName = "btnAdd" Then
                Dim objWorkCompletionBrowseDL As New WorkCompletionBrowseDL()
                Dim DrCrType_Id As String = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("ddlDrCrType_Id"), DropDownList).SelectedValue
                Dim NarrastionFooter As TextBox = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("txtNarration"), TextBox)
                Dim txtRemark As TextBox = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("txtRemark"), TextBox)
                Dim txtAmount As TextBox = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("txtAmount"), TextBox)
                Dim ddlDrCrTypeID As DropDownList = DirectCast(gvWorkCompletionBrowse.FooterRow.FindControl("ddlDrCrType_Id"), DropDownList)
                ' The header insert returns the id that the detail insert links to. Debit or
                ' credit comes from rbldrcr and the date is today; project, work order, executor
                ' and work completion come from the hidden fields. An amount that is not a number
                ' throws before either insert.
                Dim ReturnValue = objWorkCompletionBrowseDL.InsertContVoucher(0, Convert.ToInt32(rbldrcr.SelectedValue), CDate(System.DateTime.Today.ToString("yyyy-MM-dd")), Convert.ToInt32(hidExeBy.Value), "", Convert.ToDouble(txtAmount.Text), NarrastionFooter.Text, Convert.ToInt32(hidWONo.Value), 0, 0, txtRemark.Text, Val(hdProjNo.Value), Session("username"), Convert.ToInt32(hidExeBy.Value), DrCrType_Id, 0, 0, 0, Convert.ToInt32(hidWCID.Value))
                objWorkCompletionBrowseDL.InsertContVoucherDetails(ReturnValue, CInt(hdWoDetail_Id.Value), Convert.ToDouble(txtAmount.Text), 0)

                ' Clears the footer inputs for the next entry.
                NarrastionFooter.Text = ""
                txtRemark.Text = ""
                txtAmount.Text = ""

                ddlDrCrTypeID.SelectedIndex = 0

                Dim dt As New DataTable

                dt = objWorkCompletionBrowseDL.GetWorkCompletionBrowse(CInt(hidWCID.Value), Convert.ToInt32(rbldrcr.SelectedValue))
                ' With no vouchers a blank row is added, so the grid still renders its footer with
                ' the entry controls.
                If (dt.Rows.Count > 0) Then
                    gvWorkCompletionBrowse.DataSource = dt
                    gvWorkCompletionBrowse.DataBind()
                    gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                ElseIf (dt.Rows.Count < 1) Then
                    Dim dr As DataRow
                    dr = dt.NewRow()
                    dt.Rows.Add(dr)
                    gvWorkCompletionBrowse.DataSource = dt
                    gvWorkCompletionBrowse.DataBind()
                    gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                End If
                ' The dropdown is refilled after binding because binding rebuilt the footer.
                loadDropdown()
                ModalWorkCompletionBrowsePopup.Show()
            End If
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles the three row commands of the results grid: Remove deletes an entry, MBDetails opens
    ''' the measurement book for the row, and btnDebit opens the voucher popup for the row.
    ''' </summary>
    Protected Sub gvWCBrowse_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvWCBrowse.RowCommand
        Try
            If e.CommandName = "Remove" Then
                ' The row is found through the clicked button's naming container, not through a
                ' command argument.
                Dim grow As GridViewRow = CType(CType(e.CommandSource, Button).NamingContainer, GridViewRow)
                Dim lblWoID As Label = DirectCast(grow.FindControl("lblWCID"), Label)

                Dim objWCBrowseBL As New WCBrowseBL()

                Dim AffectedRows As Integer
                AffectedRows = objWCBrowseBL.WorkCompDelete(Convert.ToInt32(lblWoID.Text), Session("username"))

                ' The grid reloads from the first page only when the delete affected rows;
                ' otherwise nothing is shown.
                If AffectedRows > 0 Then
                    InitialGridBind()
                    ShowMessage("Work completion deleted successfully!", "success")
                End If

            End If
            If e.CommandName = "MBDetails" Then
                ' CommandArgument is the row's index within the current grid page.
                Dim rowId As Integer = Convert.ToInt32(e.CommandArgument)
                Dim grow As GridViewRow = gvWCBrowse.Rows(rowId)
                Dim lblQty As Label = DirectCast(grow.FindControl("lblQty"), Label)
                Dim lblWODetail_ID As Label = DirectCast(grow.FindControl("lblWODetail_ID"), Label)
                ' The measurement book's properties are all set before InitializeControl is
                ' called, and that call comes before the popup is shown.
                MeasurementBook.WODetailId = lblWODetail_ID.Text
                MeasurementBook.IsReferenceRequired = True
                MeasurementBook.CarrierItemValue = rowId
                MeasurementBook.WCRowId = Val(DirectCast(grow.FindControl("lblWCID"), Label).Text)
                MeasurementBook.PageType = 1
                MeasurementBook.InitializeControl()
                ModalMBPopup.Show()
            End If
            If e.CommandName = "btnDebit" Then
                Dim objWorkCompletionBrowseDL As New WorkCompletionBrowseDL()
                Dim dt As DataTable
                Dim grow As GridViewRow = CType(CType(e.CommandSource, Button).NamingContainer, GridViewRow)
                Dim lblwcid As Label = DirectCast(grow.FindControl("lblWCID"), Label)
                Dim lblQty As Label = DirectCast(grow.FindControl("lblQty"), Label)
                Dim lblrate As Label = DirectCast(grow.FindControl("lblrate"), Label)
                Dim lblBalancedQty As Label = DirectCast(grow.FindControl("lblBalancedQty"), Label)
                Dim lblWONO As Label = DirectCast(grow.FindControl("lblWONO"), Label)
                Dim hidBy As HiddenField = DirectCast(grow.FindControl("hidBy"), HiddenField)
                Dim hdWONO As HiddenField = DirectCast(grow.FindControl("hdWONO"), HiddenField)
                Dim hdWoDetailId1 As HiddenField = DirectCast(grow.FindControl("hdWoDetailId1"), HiddenField)
                dt = objWorkCompletionBrowseDL.GetWorkCompletionBrowse(CInt(lblwcid.Text), CInt(rbldrcr.SelectedValue))

                ' The context is stored in hidden fields before binding, because the footer
                ' RowDataBound reads them and the later Add command and debit/credit switch need
                ' them on their own postbacks. Note the mapping: lblrate goes to hidAmount and
                ' lblBalancedQty goes to hidWCRate.
                hdWoDetail_Id.Value = hdWoDetailId1.Value

                hidWCID.Value = lblwcid.Text
                hidQuantity.Value = lblQty.Text
                hidAmount.Value = lblrate.Text
                hidWCRate.Value = lblBalancedQty.Text
                hidWONo.Value = hdWONO.Value
                hidExeBy.Value = hidBy.Value
                ' Uses the same blank-row rule as the Add command, so the footer is rendered.
                If (dt.Rows.Count > 0) Then
                    gvWorkCompletionBrowse.DataSource = dt
                    gvWorkCompletionBrowse.DataBind()
                    gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                ElseIf (dt.Rows.Count < 1) Then

                    Dim dr As DataRow
                    dr = dt.NewRow
                    dt.Rows.Add(dr)
                    gvWorkCompletionBrowse.DataSource = dt
                    gvWorkCompletionBrowse.DataBind()
                    gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                End If

                ModalWorkCompletionBrowsePopup.Show()
                ' Loaded after binding so the newly created footer dropdown gets its items.
                loadDropdown()

            End If

            ' Keeps the main grid's header in thead for this postback's render.
            gvWCBrowse.HeaderRow.TableSection = TableRowSection.TableHeader

        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Switching between debit and credit reloads the vouchers of the stored work completion for
    ''' the chosen kind (1, otherwise 2). It then refills the type dropdown for that kind and keeps
    ''' the popup open.
    ''' </summary>
    Protected Sub rbldrcr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbldrcr.SelectedIndexChanged
        Try
            Dim dt As DataTable
            Dim objWorkCompletionBrowseDL As New WorkCompletionBrowseDL()
            If rbldrcr.SelectedValue = 1 Then
                dt = objWorkCompletionBrowseDL.GetWorkCompletionBrowse(Convert.ToInt32(hidWCID.Value), 1)

            Else
                dt = objWorkCompletionBrowseDL.GetWorkCompletionBrowse(Convert.ToInt32(hidWCID.Value), 2)
            End If


            If (dt.Rows.Count > 0) Then
                gvWorkCompletionBrowse.DataSource = dt
                gvWorkCompletionBrowse.DataBind()
                gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
            ElseIf (dt.Rows.Count < 1) Then
                Dim dr As DataRow
                dr = dt.NewRow()
                dt.Rows.Add(dr)
                gvWorkCompletionBrowse.DataSource = dt
                gvWorkCompletionBrowse.DataBind()
                gvWorkCompletionBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
            End If
            loadDropdown()
            ModalWorkCompletionBrowsePopup.Show()
            gvWCBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim emailBody As New StringBuilder()
            emailBody.Append("User=" & Session("username"))
            emailBody.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, emailBody.ToString())
        End Try
    End Sub

    Protected Sub LinkButton2_Click(sender As Object, e As EventArgs) Handles LinkButton2.Click

    End Sub

End Class
