' Work order browse page. Filter values held in text boxes and hidden fields drive a paged header
' grid (BindGrid). Clicking a work order number opens a paged detail grid (BindGridDetail), and
' GridViewPager's BindDataContainer event rebinds whichever tab is active. On the detail tab,
' btnUpdateStatus_Click checks rights for each checked line, sends the new status and a computed
' budget through WOstatus_Update, and for approvals WO_Approve renders the work order PDF into the
' document folder. Shared page methods read the session GUID and return JSON strings for
' dropdowns, documents, remarks and paged Excel exports.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Configuration
Imports System.Web
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Web.Services.WebMethodAttribute
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Newtonsoft.Json

Partial Class WorkOrderBrowse
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState
    Dim objWODL As New DataAccessLayer.WODL
    Dim oblSearchBl As New BusinessLogicLayer.SearchBL
    ''' <summary>
    ''' Script text gathered during a request and emitted once in Page_PreRender. The field
    ''' initializer runs for each new page instance, so it starts empty on every request and earlier
    ''' requests' script never carries over.
    ''' </summary>
    Dim strRegisterClientScript As String = ""

#Region "InLine Functions"
    ''' <summary>
    ''' PreRender runs after all postback event handlers, so anything appended to
    ''' strRegisterClientScript by then is included, and SetChosen() is placed last so it runs after
    ''' the rest of the gathered script on every full or partial render.
    ''' </summary>
    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender

        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ' Registering through ScriptManager with the key "ajax" makes the script run after
        ' UpdatePanel partial postbacks as well as full loads; the final True lets ScriptManager
        ' add the script tags itself.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "ajax", strRegisterClientScript, True)
    End Sub
#End Region
#Region "Page Load & Designer Genreated Code"
    Protected Overrides Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The base page's load runs first, before any of this page's own setup or the Try block
        ' below.
        MyBase.Page_Load(sender, e)
        Try

            If Not IsPostBack Then

                ' Initial pager index kept in ViewState so it survives postbacks; the grids are
                ' not bound on first load, only after a search.
                ViewState("PagerPageIndex") = 1
                ' The pager is drawn with its PagerHide argument on first load, before any grid
                ' has data or a record count.
                GridViewPager.PopulatePager(GridViewPager.PagerHide)
                ' Default search range runs from the start of the year 2000 to one day after now,
                ' so every work order dated up to and including today falls inside it; both ends
                ' use the dd/MM/yyyy text form the rest of the page sends to the data layer.
                Dim FromDate As Date = New Date(2000, 1, 1)
                txtFromDate.Text = Format(FromDate, "dd/MM/yyyy")
                Dim ToDate As Date = DateTime.Now().AddDays(1)
                txtToDate.Text = Format(ToDate, "dd/MM/yyyy")

                ' Session identity is copied into hidden fields so client-side script can read the
                ' user id and name without a server call.
                hdfPCUSERId.Value = SessionManager.PCUSER_Id
                hdUserName.Value = SessionManager.username
                ' The Dev setting is read from configuration only while the hidden field is empty;
                ' if the key is absent, ToString on Nothing throws and the Catch below logs it.
                If hdDev.Value = "" Then
                    hdDev.Value = ConfigurationManager.AppSettings("Dev").ToString()
                End If
            End If

            ' These two hidden values are reset on every request, postbacks included; 2 is the
            ' same document type id that WO_Approve and ExportReport pass to GetDocumentPath.
            hdGuid.Value = CType(SessionManager.GUID, String)
            hdDocTypeId.Value = CType(2, String)
            If (hddoc.Value = 1) Then
            End If

        Catch ex As Exception
            ' The context string starts with "User=", and ExceptionHandler adds its own "User="
            ' prefix, so the logged text names the user twice followed by the company.
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try

    End Sub

    Protected Sub Page_InitComplete(sender As Object, e As System.EventArgs) Handles Me.InitComplete

    End Sub


#End Region
#Region "WebMethods"
    ''' <summary>
    ''' Page method reached from client script. The JSON envelope is built by hand: on success Data
    ''' holds the status table serialized by Newtonsoft as an array of row objects; on failure
    ''' ErrorDesc holds the exception message passed through SerializeObject so quotes and
    ''' backslashes are escaped. Because ResponseFormat is Json and the return type is String, the
    ''' client receives this text inside the ASP.NET "d" wrapper and must parse it a second time.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GETWOStatus() As String

        Try
            Dim dtWorkOrderStatus As DataTable
            Dim ds As New DataSet
            Dim objWODL As New DataAccessLayer.WODL()
            ' A local WODL is created because a Shared method cannot reach the page's instance
            ' field objWODL.
            dtWorkOrderStatus = objWODL.GetWOStatus()
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtWorkOrderStatus) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function

    ''' <summary>
    ''' Same envelope as GETWOStatus, filled from WODL.GetWOType, so client code can treat both
    ''' responses alike.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GETWOType() As String

        Try

            Dim dtWOType As DataTable
            Dim objWODL As New DataAccessLayer.WODL()
            dtWOType = objWODL.GetWOType()
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtWOType) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function

    ''' <summary>
    ''' Revision numbers for one project and work order pair come from the RA bill data layer rather
    ''' than WODL; the result uses the same Success/Error envelope.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetWORevisionNumber(ByVal ProjNo As Integer, ByVal WONO As Integer) As String

        Try
            Dim dt As DataTable
            Dim objRABillDL As New DataAccessLayer.RABillDL
            dt = objRABillDL.GetWORevisionNo(ProjNo, WONO)

            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dt) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function


    ''' <summary>
    ''' Val on the Integer arguments turns them into Double values for the business layer; the empty
    ''' string and the session GUID are passed through unchanged. Only the first table of the
    ''' returned DataSet is serialized, and a DataSet with no tables makes Tables(0) throw, which
    ''' lands in the Error envelope.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetWorkOrderListFromWODetailUC(ByVal ProjNo As Integer, ByVal Cont As Integer, ByVal labour As Integer) As String

        Try
            Dim objSearch As New BusinessLogicLayer.SearchBL
            Dim ds As New DataSet

            ds = objSearch.GetWorkOrderListFromWODetailUC(Val(Cont), Val(labour), ProjNo, "", SessionManager.GUID)

            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(ds.Tables(0)) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function

    ''' <summary>
    ''' Unlike the status methods, this returns a bare JSON array of document rows with no Result
    ''' envelope, and it has no Try, so any failure in GetPurchaseDocumentDetails reaches the caller
    ''' as a page method fault.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function FillGrid(ByVal DoctypeId As String, ByVal DocRefId As Integer) As String
        Dim dt As New DataTable
        Dim ds As New DataSet
        Dim result As String
        Dim DocUpload As New DocumentManagementService.DocumentManagementService
        dt = DocUpload.GetPurchaseDocumentDetails(DoctypeId, DocRefId, SessionManager.GUID).Tables(0)
        dt.TableName = "DocumentUpload"
        result = JsonConvert.SerializeObject(dt)
        Return result
    End Function
    <WebMethod()> _
    Public Shared Function UploadDocument(ByVal DoctypeId As String) As String

        Dim dt As New DataTable
        Dim ds As New DataSet
        Dim result As String

        Dim DocUpload As New DocumentManagementService.DocumentManagementService
        ds = DocUpload.GetDocumentPath(DoctypeId, SessionManager.GUID)
        Dim Dclr As Boolean = False
        Dim strDocPath As String = ds.Tables(0).Rows(0).Item(2)

        result = JsonConvert.SerializeObject(dt)
        Return result
    End Function
    ''' <summary>
    ''' Copies a stored document into the site's Temp folder so the browser can fetch it by a
    ''' relative URL. The document folder is column 2 of the first row from GetDocumentPath for the
    ''' given type. The result is "Temp/&lt;name&gt;" on success and an empty string when FileName
    ''' is Nothing, either path check fails or the source file is missing.
    ''' </summary>
    <WebMethod()>
    Public Shared Function DownloadDocument(FileName As String, DocTYpeId As Integer) As String

        Dim ds As New DataSet
        Dim Rtrn As String = ""

        If Not FileName Is Nothing Then

            Dim DocUpload As New DocumentManagementService.DocumentManagementService
            ds = DocUpload.GetDocumentPath(DocTYpeId, SessionManager.GUID)
            Dim strDocBase As String = ds.Tables(0).Rows(0).Item(2).ToString.Trim
            ' The base folder and the name are joined with no separator, so the configured folder
            ' has to end with one; for example "D:\Docs\" plus "plan.pdf" gives
            ' "D:\Docs\plan.pdf".
            Dim strDocPath As String = strDocBase & FileName.Trim
            Dim file As New FileInfo(strDocPath)
            ' Both paths must stay inside their folders: the source under the configured document
            ' base and the copy under ~/Temp. A name such as "..\x.pdf" resolves outside those
            ' folders, so IsPathInFolder returns False and nothing is copied. File.Exists is
            ' checked in the same condition, so a missing source also returns the empty string.
            If IsPathInFolder(strDocBase, strDocPath) AndAlso IsPathInFolder(HttpContext.Current.Server.MapPath("~/Temp/"), HttpContext.Current.Server.MapPath("~/Temp/" + FileName.Trim)) AndAlso IO.File.Exists(strDocPath) Then
                Dim url As Uri
                url = New Uri(strDocPath)
                Dim docPath As String = url.LocalPath
                If IO.File.Exists(strDocPath) Then

                    ' Any earlier copy with the same name is deleted first, because File.Copy
                    ' without the overwrite flag throws when the destination already exists.
                    If IO.File.Exists(HttpContext.Current.Server.MapPath("~/Temp/" + FileName.Trim)) = True Then
                        IO.File.Delete(HttpContext.Current.Server.MapPath("~/Temp/" + FileName.Trim))
                    End If
                    Dim downloadfilepath As String = HttpContext.Current.Server.MapPath("~/Temp/" + FileName.Trim)
                    Dim sourcePath As String = strDocPath
                    IO.File.Copy(sourcePath, downloadfilepath)
                    ' The returned path is relative and uses a forward slash so client script can
                    ' append it to the site URL directly.
                    Rtrn = "Temp/" & FileName.Trim


                End If
            End If
        End If
        Return Rtrn
    End Function

    ''' <summary>
    ''' Checks that filePath lies inside folder. Both values go through Path.GetFullPath, which
    ''' resolves relative and ".." segments, and an empty or Nothing folder means the current
    ''' directory. The separator is appended to the root so that "C:\Docs" does not accept
    ''' "C:\DocsOld\a.pdf". The comparison ignores case to match Windows paths. Example: folder
    ''' "C:\Docs" and file "C:\Docs\..\Other\a.pdf" give "C:\Docs\" and "C:\Other\a.pdf", so the
    ''' result is False.
    ''' </summary>
    Private Shared Function IsPathInFolder(ByVal folder As String, ByVal filePath As String) As Boolean
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(folder), ".", folder))
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(filePath).StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Removes the document record first and deletes the file only when RemoveDocument reports more
    ''' than zero rows, the joined path stays inside the document folder and the file exists. The
    ''' Integer result is returned converted to String, for example "1". There is no Try, so a
    ''' failure in GetDocumentPath or RemoveDocument reaches the caller.
    ''' </summary>
    <WebMethod()>
    Public Shared Function DeleteDocument(ByVal FileName As String, DocTYpeId As Integer, DocId As Integer) As String
        Dim ds As New DataSet
        Dim DocPath As String
        Dim rtrn As Integer = 0
        Dim DocUpload As New DocumentManagementService.DocumentManagementService
        ds = DocUpload.GetDocumentPath(DocTYpeId, SessionManager.GUID)
        ' When GetDocumentPath returns no rows, Rows(0) throws here before anything is removed.
        DocPath = ds.Tables(0).Rows(0).Item(2)
        Dim DocBase As String = DocPath.Trim
        ' Here an explicit backslash is inserted between folder and name, unlike DownloadDocument,
        ' which joins them directly.
        DocPath = DocPath.Trim & "\" & FileName.Trim
        rtrn = DocUpload.RemoveDocument(DocId, SessionManager.GUID)
        If rtrn > 0 Then
            If IsPathInFolder(DocBase, DocPath) AndAlso IO.File.Exists(DocPath) Then
                IO.File.Delete(DocPath)
            End If
        End If
        Return rtrn
    End Function

    ''' <summary>
    ''' Builds Excel files for the browse results in one of four groupings chosen by
    ''' PrintSelectedItemWise: "1" project wise, "2" labour wise, "3" contractor wise, "4" selected
    ''' projects. Each branch asks its own WODL export procedure for page 1. Table 0 of the result
    ''' carries Total_Pages, ReportFileName and LogoFilePath, and table 2 holds the data rows. Any
    ''' other PrintSelectedItemWise value leaves the response at its defaults, which serialize with
    ''' IsSuccess false and no message.
    ''' </summary>
    <WebMethod(enableSession:=True)>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function ExcelSummary(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String) As String

        Dim responseObj As New ExportExcelResponse
        Try
            Dim objWODL As New DataAccessLayer.WODL
            Dim responseJSON As String
            If PrintSelectedItemWise = "1" Then ''Project wise
                Dim excelIsSuccess As Boolean
                Dim excelMessage As String
                Dim excels As New List(Of ExportExcelFileList)
                excelMessage = ""
                excelIsSuccess = False
                Dim Count = 1
                ' First fetch always requests page 1 (Count = 1); in the single-page case this
                ' same DataSet is the one written to Excel.
                Dim ds As DataSet = objWODL.ExpRpt_WOBrowseProjwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count)
                ' The Tables(2) indexer throws when the DataSet has fewer than three tables
                ' instead of returning Nothing; the outer Catch then returns the exception message
                ' as ClientMessage.
                If Not ds.Tables(2) Is Nothing Then
                    If ds.Tables(2).Rows.Count > 0 Then

                        ' Total_Pages is read as text and converted implicitly to Integer; a
                        ' non-numeric value throws and ends up in the outer Catch.
                        Dim TotalpageCount As Integer = ds.Tables(0).Rows(0).Item("Total_Pages").ToString
                        Dim ExcelFileList = New ExportExcelFileList
                        Dim multiExcels As ArrayList = New ArrayList
                        ' One tick stamp is shared by every page of this export, so the files of
                        ' one run share a common name part. Each name is ReportFileName, the
                        ' ticks, "_" and the page number padded to five digits, so page 3 ends in
                        ' "_00003".
                        Dim fn As String = DateTime.Now.Ticks.ToString

                        If TotalpageCount = 1 Then
                            ' CreateExcelDocument returns an ArrayList read by position: item 0 is
                            ' the success flag, item 1 the created file name, placed under Temp/
                            ' for the client, and item 2 the error message.
                            multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & Count.ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                            If multiExcels(0) = True Then
                                excelIsSuccess = True
                                ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                excels.Add(ExcelFileList)
                            Else
                                excelIsSuccess = False
                                excelMessage = multiExcels(2)
                            End If
                        Else

                            ' Count runs from 0 to Total_Pages - 1 and Count + 1 is sent, so pages
                            ' are requested 1-based. Total_Pages = 3 gives requests for pages 1, 2
                            ' and 3 and files ending _00001 to _00003. Page 1 is fetched again
                            ' here even though it was loaded above.
                            For Count = 0 To TotalpageCount - 1
                                ExcelFileList = New ExportExcelFileList
                                ds = objWODL.ExpRpt_WOBrowseProjwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count + 1)
                                ' A page that comes back without data rows is skipped: no file is
                                ' made and excelIsSuccess keeps its value from the previous page.
                                If Not ds.Tables(2) Is Nothing Then
                                    If ds.Tables(2).Rows.Count > 0 Then

                                        multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & (Count + 1).ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                                        If multiExcels(0) = True Then
                                            excelIsSuccess = True
                                            ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                            excels.Add(ExcelFileList)
                                        Else
                                            excelIsSuccess = False
                                            excelMessage = multiExcels(2)
                                            ' The first failed workbook stops the loop; files
                                            ' already made stay in the excels list, but the
                                            ' response reports only the error message because
                                            ' excelIsSuccess is now False.
                                            Exit For
                                        End If
                                    End If
                                End If


                            Next

                        End If

                        ' The outcome reflects the last workbook attempted, so the list of files
                        ' is returned only when that last attempt succeeded.
                        If excelIsSuccess = True Then
                            responseObj.IsSuccess = True
                            responseObj.ExportExcelFileList = excels
                        Else
                            responseObj.IsSuccess = False
                            responseObj.ClientMessage = excelMessage
                        End If
                    Else
                        ' "No Record" is returned when page 1 has no data rows, before any file is
                        ' created.
                        responseObj.ClientMessage = "No Record"
                        responseObj.IsSuccess = False
                    End If
                Else

                    responseObj.ClientMessage = "No Record"
                    responseObj.IsSuccess = False
                End If

            ElseIf PrintSelectedItemWise = "2" Then ''Labour wise
                Dim excelIsSuccess As Boolean
                Dim excelMessage As String
                Dim excels As New List(Of ExportExcelFileList)
                excelMessage = ""
                excelIsSuccess = False
                Dim Count = 1
                ' Same paging and file-naming flow as the project-wise branch, using the
                ' labour-wise export procedure for every page request.
                Dim ds As DataSet = objWODL.ExpRpt_WOBrowseLabourwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count)
                If Not ds.Tables(2) Is Nothing Then
                    If ds.Tables(2).Rows.Count > 0 Then

                        Dim TotalpageCount As Integer = ds.Tables(0).Rows(0).Item("Total_Pages").ToString
                        Dim ExcelFileList = New ExportExcelFileList
                        Dim multiExcels As ArrayList = New ArrayList
                        Dim fn As String = DateTime.Now.Ticks.ToString

                        If TotalpageCount = 1 Then
                            multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & Count.ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                            If multiExcels(0) = True Then
                                excelIsSuccess = True
                                ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                excels.Add(ExcelFileList)
                            Else
                                excelIsSuccess = False
                                excelMessage = multiExcels(2)
                            End If
                        Else

                            For Count = 0 To TotalpageCount - 1
                                ExcelFileList = New ExportExcelFileList
                                ds = objWODL.ExpRpt_WOBrowseLabourwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count + 1)
                                If Not ds.Tables(2) Is Nothing Then
                                    If ds.Tables(2).Rows.Count > 0 Then

                                        multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & (Count + 1).ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                                        If multiExcels(0) = True Then
                                            excelIsSuccess = True
                                            ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                            excels.Add(ExcelFileList)
                                        Else
                                            excelIsSuccess = False
                                            excelMessage = multiExcels(2)
                                            Exit For
                                        End If
                                    End If
                                End If


                            Next

                        End If

                        If excelIsSuccess = True Then
                            responseObj.IsSuccess = True
                            responseObj.ExportExcelFileList = excels
                        Else
                            responseObj.IsSuccess = False
                            responseObj.ClientMessage = excelMessage
                        End If
                    Else
                        responseObj.ClientMessage = "No Record"
                        responseObj.IsSuccess = False
                    End If
                Else

                    responseObj.ClientMessage = "No Record"
                    responseObj.IsSuccess = False
                End If
            ElseIf PrintSelectedItemWise = "3" Then 'Contractor wise
                Dim excelIsSuccess As Boolean
                Dim excelMessage As String
                Dim excels As New List(Of ExportExcelFileList)
                excelMessage = ""
                excelIsSuccess = False
                Dim Count = 1
                ' Same paging and file-naming flow, using the contractor-wise export procedure for
                ' every page request.
                Dim ds As DataSet = objWODL.ExpRpt_WOBrowseContwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count)
                If Not ds.Tables(2) Is Nothing Then
                    If ds.Tables(2).Rows.Count > 0 Then

                        Dim TotalpageCount As Integer = ds.Tables(0).Rows(0).Item("Total_Pages").ToString
                        Dim ExcelFileList = New ExportExcelFileList
                        Dim multiExcels As ArrayList = New ArrayList
                        Dim fn As String = DateTime.Now.Ticks.ToString

                        If TotalpageCount = 1 Then
                            multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & Count.ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                            If multiExcels(0) = True Then
                                excelIsSuccess = True
                                ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                excels.Add(ExcelFileList)
                            Else
                                excelIsSuccess = False
                                excelMessage = multiExcels(2)
                            End If
                        Else

                            For Count = 0 To TotalpageCount - 1
                                ExcelFileList = New ExportExcelFileList
                                ds = objWODL.ExpRpt_WOBrowseContwise(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count + 1)
                                If Not ds.Tables(2) Is Nothing Then
                                    If ds.Tables(2).Rows.Count > 0 Then

                                        multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & (Count + 1).ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                                        If multiExcels(0) = True Then
                                            excelIsSuccess = True
                                            ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                            excels.Add(ExcelFileList)
                                        Else
                                            excelIsSuccess = False
                                            excelMessage = multiExcels(2)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                        End If

                        If excelIsSuccess = True Then
                            responseObj.IsSuccess = True
                            responseObj.ExportExcelFileList = excels
                        Else
                            responseObj.IsSuccess = False
                            responseObj.ClientMessage = excelMessage
                        End If
                    Else
                        responseObj.ClientMessage = "No Record"
                        responseObj.IsSuccess = False
                    End If
                Else

                    responseObj.ClientMessage = "No Record"
                    responseObj.IsSuccess = False
                End If
            ElseIf PrintSelectedItemWise = "4" Then ''Selected Project wise
                Dim excelIsSuccess As Boolean
                Dim excelMessage As String
                Dim excels As New List(Of ExportExcelFileList)
                excelMessage = ""
                excelIsSuccess = False
                Dim Count = 1
                ' Same paging and file-naming flow, using the selected-project export procedure
                ' for every page request.
                Dim ds As DataSet = objWODL.ExpRpt_WOBrowseProjwiseSel(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count)
                If Not ds.Tables(2) Is Nothing Then
                    If ds.Tables(2).Rows.Count > 0 Then

                        Dim TotalpageCount As Integer = ds.Tables(0).Rows(0).Item("Total_Pages").ToString
                        Dim ExcelFileList = New ExportExcelFileList
                        Dim multiExcels As ArrayList = New ArrayList
                        Dim fn As String = DateTime.Now.Ticks.ToString

                        If TotalpageCount = 1 Then
                            multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & Count.ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                            If multiExcels(0) = True Then
                                excelIsSuccess = True
                                ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                excels.Add(ExcelFileList)
                            Else
                                excelIsSuccess = False
                                excelMessage = multiExcels(2)
                            End If
                        Else

                            For Count = 0 To TotalpageCount - 1
                                ExcelFileList = New ExportExcelFileList
                                ds = objWODL.ExpRpt_WOBrowseProjwiseSel(PrintSelectedItemWise, ProjId, TreeID, ContNo, LabourNo, WONo, RevisionID, dtFromDate, dtToDate, Status, Count + 1)
                                If Not ds.Tables(2) Is Nothing Then
                                    If ds.Tables(2).Rows.Count > 0 Then

                                        multiExcels = CustomSpreadsheetService.CreateExcelDocument(ds, ds.Tables(0).Rows(0).Item("ReportFileName").ToString() & fn & "_" & (Count + 1).ToString("D5"), ds.Tables(0).Rows(0).Item("LogoFilePath").ToString())
                                        If multiExcels(0) = True Then
                                            excelIsSuccess = True
                                            ExcelFileList.FileNmae = "Temp/" & multiExcels(1)
                                            excels.Add(ExcelFileList)
                                        Else
                                            excelIsSuccess = False
                                            excelMessage = multiExcels(2)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                        End If

                        If excelIsSuccess = True Then
                            responseObj.IsSuccess = True
                            responseObj.ExportExcelFileList = excels
                        Else
                            responseObj.IsSuccess = False
                            responseObj.ClientMessage = excelMessage
                        End If
                    Else
                        responseObj.ClientMessage = "No Record"
                        responseObj.IsSuccess = False
                    End If
                Else

                    responseObj.ClientMessage = "No Record"
                    responseObj.IsSuccess = False
                End If
            End If
        Catch ex As Exception
            ' Any failure, such as a database error, a missing table or column, or a spreadsheet
            ' exception, becomes IsSuccess False with the exception message for the client.
            responseObj.IsSuccess = False
            responseObj.ClientMessage = ex.Message
        End Try

        ' The whole response object is serialized with Newtonsoft, so property names such as
        ' FileNmae appear in the JSON exactly as declared.
        Return JsonConvert.SerializeObject(responseObj)
    End Function

#End Region
#Region "Class"
    ''' <summary>
    ''' JSON shape returned by ExcelSummary. ExcelSummary never sets Result or TotalPages, so they
    ''' serialize as null and 0.
    ''' </summary>
    Public Class ExportExcelResponse
        Public Property IsSuccess As Boolean 'Property
        Public Property ClientMessage As String   'Property
        Public Property Result As String
        Public Property ExportExcelFileList As List(Of ExportExcelFileList) 'Property
        Public Property TotalPages As Integer
    End Class
    Public Class ExportExcelFileList
        Public Property FileNmae As String
    End Class

#End Region
#Region "Functions and Methods"
    ''' <summary>
    ''' Sends the exception to Services.ErrorHandlingService with context text. The "Work Order
    ''' Browse" label is joined to the message with no separator. If logging itself fails, the page
    ''' writes a red "Error in Application" heading followed by the logging exception's full text
    ''' into the response. Every caller in this class passes a built string, so strAdditionalInfo is
    ''' never Nothing here.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                message.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Work Order Browse" & message.ToString)
        Catch exp As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a SweetAlert-style popup after the postback, titled with the ModuleName app setting.
    ''' The text is placed inside single-quoted JavaScript, so backslashes are doubled, line breaks
    ''' removed and apostrophes dropped: "Can't save" is shown as "Cant save". MessageType is
    ''' "error" or "success" at the call sites here.
    ''' </summary>
    Protected Sub ShowMessage(ByVal [Message] As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        [Message] = [Message].Replace("\", "\\").Replace(vbCrLf, [String].Empty).Replace(vbCr, [String].Empty).Replace(vbLf, [String].Empty).Replace("'", [String].Empty)
        Dim cstext As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, [Message], MessageType)
        Dim sb As New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(cstext)
        sb.Append("</script>")
        ' The fixed key "showMessage" means a second ShowMessage in the same request replaces the
        ' first; False is passed because the script tags were added by hand above.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "showMessage", sb.ToString(), False)
    End Sub
    ''' <summary>
    ''' Binds the header grid for the current pager page. Filter values come from hidden fields, and
    ''' Val turns an empty field into 0. The WBS tree id comes from the popup's selection.
    ''' GetWOHeaderBrowse returns table 0 with the page's rows, table 1 with the total row count in
    ''' its first cell, and table 2 with the summary rows.
    ''' </summary>
    Private Sub BindGrid()
        Try
            Dim objWODL As New DataAccessLayer.WODL

            Dim TreeId As String = ""

            ' The hidden tree id is cleared on every bind and filled again only while the popup
            ' still has a selected node, so it always mirrors the filter actually sent.
            hdWBSTreeid.Value = ""
            If (Not IsNothing(WBSTreePopUp.SelectedNodeTreeId)) Then
                TreeId = Me.WBSTreePopUp.SelectedNodeTreeId
                hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            End If
            ' An empty task number becomes "0" so the Convert.ToInt32 in the query call below does
            ' not throw on an empty string.
            If hdwbstaskno.Value = "" Then
                hdwbstaskno.Value = CType(0, String)
            End If
            ' The page number sent to the database is the pager's current page minus the pager's
            ' offset between page index and page number.
            Dim CurrentPageNumber0 As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim FromDate As String = txtFromDate.Text
            Dim ToDate As String = txtToDate.Text
            Dim ds As DataSet = objWODL.GetWOHeaderBrowse(CurrentPageNumber0, GridViewPager.PagerDataContainerSize, FromDate, ToDate, Val(hdWOStatus.Value), Val(hdProjID.Value), Val(hdLabourList.Value), Val(hdContractor.Value), Val(hdWoNo.Value), Val(hdWORevision.Value), Val(hdWOType.Value), TreeId, Convert.ToInt32(hdwbstaskno.Value), txtUserName.Text.Trim)

            Dim totalRows As Integer = 0
            If Not ds.Tables(1) Is Nothing Then
                If ds.Tables(1).Rows.Count > 0 Then
                    ' The total row count from table 1 also becomes the heading text above the
                    ' header grid.
                    totalRows = ds.Tables(1).Rows(0).Item(0)
                    lblWOSummaryHeading.Text = totalRows
                End If
            End If

            GridViewPager.Visible = False
            If Not ds Is Nothing Then

                ' Print and Excel buttons are shown only when the page has rows; an empty result
                ' rebinds the grid to Nothing, which clears it.
                If ds.Tables(0).Rows.Count > 0 Then

                    GridViewPager.PagerRecordCount = totalRows

                    gvWOHeaderBrowse.DataSource = ds.Tables(0)
                    gvWOHeaderBrowse.DataBind()
                    ' Setting TableSection makes the header row render inside a thead element,
                    ' which a plain DataBind does not do.
                    gvWOHeaderBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                    imgbtnPrint.Visible = True
                    iImgBtnPrint.Visible = True
                    btnExcel.Visible = True
                    iBtnExcel.Visible = True
                    ' The last page number is the total divided by the page size, rounded up: 45
                    ' rows with a page size of 20 gives 2.25, so the pager stops at 3.
                    Dim d As Double = CDec(totalRows) / GridViewPager.PagerDataContainerSize
                    Dim intpagecount As Integer = Math.Ceiling(d)
                    GridViewPager.PagerMaxPageIndex = Math.Ceiling(d)
                    GridViewPager.Visible = True
                Else
                    gvWOHeaderBrowse.DataSource = Nothing
                    gvWOHeaderBrowse.DataBind()

                End If
                ' The summary grid binds table 2 separately, so it is filled or cleared
                ' independently of whether the current page had rows.
                If ds.Tables(2).Rows.Count > 0 Then
                    gvWOSummary.DataSource = ds.Tables(2)
                    gvWOSummary.DataBind()
                Else
                    gvWOSummary.DataSource = Nothing
                    gvWOSummary.DataBind()
                End If
            End If

            divGrid1.Visible = True
            gvWOHeaderBrowse.Visible = True

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the detail grid for one work order with the same filters and paging as BindGrid. The
    ''' work order number comes from hdWoNo, or from ViewState("WoNo") when the hidden field is
    ''' empty or 0, because Val(...) &lt;&gt; Nothing compares against 0. Afterwards it collapses
    ''' the filter panel and opens the result, status and remark panels.
    ''' </summary>
    Private Sub BindGridDetail()
        Try
            Dim objWODL As New DataAccessLayer.WODL

            Dim WOno As Integer = 0
            If Val(hdWoNo.Value) <> Nothing Then
                WOno = hdWoNo.Value
            ElseIf Not ViewState("WoNo") Is Nothing Then
                WOno = ViewState("WoNo")
            End If
            Dim TreeId As String = ""

            hdWBSTreeid.Value = ""
            If (Not IsNothing(WBSTreePopUp.SelectedNodeTreeId)) Then
                TreeId = Me.WBSTreePopUp.SelectedNodeTreeId
                hdWBSTreeid.Value = WBSTreePopUp.SelectedNodeTreeId
            End If
            Dim CurrentPageNumber0 As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim FromDate As String = txtFromDate.Text
            Dim ToDate As String = txtToDate.Text
            Dim ds As DataSet = objWODL.GetWODetailBrowse(CurrentPageNumber0, GridViewPager.PagerDataContainerSize, FromDate, ToDate, Val(hdWOStatus.Value), Val(hdProjID.Value), Val(hdLabourList.Value), Val(hdContractor.Value), WOno, Val(hdWORevision.Value), Val(hdWOType.Value), TreeId)

            Dim totalRows As Integer = 0
            If Not ds.Tables(1) Is Nothing Then
                If ds.Tables(1).Rows.Count > 0 Then
                    ' Total row count for the pager, read from the first cell of table 1; it stays
                    ' 0 when table 1 has no rows.
                    totalRows = ds.Tables(1).Rows(0).Item(0)
                End If
            End If

            GridViewPager.Visible = False
            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = totalRows
                    gvWoDetailBrowse.DataSource = ds.Tables(0)
                    gvWoDetailBrowse.DataBind()
                    gvWoDetailBrowse.HeaderRow.TableSection = TableRowSection.TableHeader
                    imgbtnPrint.Visible = True
                    iImgBtnPrint.Visible = True
                    btnExcel.Visible = True
                    iBtnExcel.Visible = True
                    Dim d As Double = CDec(totalRows) / GridViewPager.PagerDataContainerSize
                    Dim intpagecount As Integer = Math.Ceiling(d)
                    GridViewPager.PagerMaxPageIndex = Math.Ceiling(d)
                    GridViewPager.Visible = True
                Else
                    gvWoDetailBrowse.DataSource = Nothing
                    gvWoDetailBrowse.DataBind()

                End If
                If ds.Tables(2).Rows.Count > 0 Then
                    gvWOSummaryDetails.DataSource = ds.Tables(2)
                    gvWOSummaryDetails.DataBind()
                Else
                    gvWOSummaryDetails.DataSource = Nothing
                    gvWOSummaryDetails.DataBind()
                End If
            End If

            ' Column 1 is hidden on every detail bind; btnUpdateStatus_Click makes it visible
            ' again only when a row gets an error message.
            gvWoDetailBrowse.Columns(1).Visible = False
            divGrid1.Visible = True
            CollapsiblePanelExtenderFilter.Collapsed = True
            ' ClientState is set next to Collapsed so the client-side state of each extender
            ' matches after the postback.
            CollapsiblePanelExtenderFilter.ClientState = True
            CollapsiblePanelExtenderResult.Collapsed = False
            CollapsiblePanelExtenderResult.ClientState = False
            CollapsiblePanelExtenderUpdateStatus.Collapsed = False
            CollapsiblePanelExtenderUpdateStatus.ClientState = False
            CollapsiblePanelExtender6.Collapsed = False
            CollapsiblePanelExtender6.ClientState = False

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a status dropdown from WODL.GetWOStatus and puts "--Select--" first with value -999.
    ''' The placeholder cannot use 0 because 0 is a real status, the one btnUpdateStatus_Click
    ''' labels "Approved". When the table is Nothing or empty, the dropdown is left untouched.
    ''' </summary>
    Private Sub LoadWOStatus(ByVal ddl As DropDownList)
        Try
            Dim objWODL As New DataAccessLayer.WODL
            Dim dt As DataTable = objWODL.GetWOStatus()
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ddl.DataSource = dt
                ddl.DataTextField = dt.Columns("Status").ToString.Trim
                ddl.DataValueField = dt.Columns("Status_id").ToString.Trim
                ddl.DataBind()
                ddl.Items.Insert("0", (New ListItem("--Select--", "-999")))
            End If
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

#End Region
#Region "<===Region Start==> Control Event Function"
    ''' <summary>
    ''' New search. Page size and current page are reset before BindGrid so the query asks for the
    ''' first page. PopulatePager runs after the bind because the bind sets the record count and
    ''' last page. The view then returns to the header tab, status changes stay disabled until a
    ''' work order is opened, and the status dropdown is reloaded.
    ''' </summary>
    Protected Sub imgbtnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnRefresh.Click
        Try


            ddlPrintSelectedItemWise.Enabled = True

            ''--Initiallize Page Size wise page numbering --''


            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage


            BindGrid()


            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            TabContainer1.ActiveTab = tbpnlWOHeader
            btnUpdateStatus.Enabled = False
            LoadWOStatus(ddlChangeStatus)
            btnUpdateStatus.Visible = True

            ''--Initiallize Page Size wise page numbering END --''


        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the pager when the page or page size changes. Tab index 0 is the header tab and
    ''' any other index is the detail tab; the comparison against "0" relies on implicit
    ''' string-to-number conversion.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer

        If TabContainer1.ActiveTabIndex = CType("0", String) Then ''Fisrt Tab Header
            BindGrid()
            gvWOHeaderBrowse.EditIndex = -1

        Else                                                     ''Second Tab Details
            gvWoDetailBrowse.EditIndex = -1
            BindGridDetail()
        End If


    End Sub

    ''' <summary>
    ''' Walks every row bound so far, not only e.Row. A row whose hidden parent id is 0 is a heading
    ''' line, so it is disabled and its name shown bold in navy, while child lines stay editable.
    ''' </summary>
    Protected Sub gvRemark_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs)

        Try


            For Each row As GridViewRow In gvRemark.Rows

                Dim objHdId As Label = DirectCast(row.FindControl("lblDetailid"), Label)
                Dim objHdName As Label = DirectCast(row.FindControl("lblHeadername"), Label)

                Dim hdfparentid As HiddenField = DirectCast(row.FindControl("hdparentid"), HiddenField)

                If (hdfparentid.Value = 0) Then
                    row.Enabled = False
                    objHdName.Attributes.Add("style", "font-weight:bold;color:Navy")
                End If
            Next

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Empty selection gives 0; otherwise the selected value is converted implicitly to Integer,
    ''' and a non-numeric value throws.
    ''' </summary>
    Private Function DropDownValidation(ByVal ddl As DropDownList) As Integer
        If ddl.SelectedValue <> "" Then
            Return ddl.SelectedValue
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Fills the material details grid nested in one detail row with the rows matching the chosen
    ''' material filters; only table 0 of the result is bound.
    ''' </summary>
    Private Sub MaterialDetailsBrowseForWOBrowse(ByVal gvWOMaterialDetails As GridView, ByVal Mat_No As Integer, ByVal intWoDetail_Id As Integer, ByVal supply_Type As Integer, ByVal Rate_Type As Integer, ByVal Debit_Type As Integer, ByVal DebitRate_Type As Integer, ByVal MatBill_From As Integer, ByVal IsMaterialForEntireWO As Integer)
        Try
            Dim objWODL As New DataAccessLayer.WODL
            Dim dtMaterialDetails As DataTable = objWODL.MaterialDetailsBrowseForWOBrowse(Mat_No, intWoDetail_Id, supply_Type, Rate_Type, Debit_Type, DebitRate_Type, MatBill_From, IsMaterialForEntireWO).Tables(0)
            gvWOMaterialDetails.DataSource = dtMaterialDetails
            gvWOMaterialDetails.DataBind()
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the material dropdown for one detail line. The flag is 1 for materials for the entire
    ''' work order and 2 for this line, as set by the callers.
    ''' </summary>
    Private Sub BindMaterialDetailsMaterials(ByVal ddl As DropDownList, ByVal intWoDetail_Id As Integer, ByVal IsMaterialForEntireWO As Integer)
        Try
            Dim objWODL As New DataAccessLayer.WODL
            Dim dt As DataTable = objWODL.MaterialsForMaterialDetails(intWoDetail_Id, IsMaterialForEntireWO)
            BindDropDown(ddl, dt)
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Expects columns named Text and ID. Items are cleared only when the table has rows, so a
    ''' Nothing or empty table leaves the previous list in place. The "--Select--" placeholder uses
    ''' value "0", the value the reset handler selects and DropDownValidation turns into 0.
    ''' </summary>
    Private Sub BindDropDown(ByVal ddl As DropDownList, ByVal dt As DataTable)
        Try
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ddl.Items.Clear()
                ddl.DataSource = dt
                ddl.DataTextField = dt.Columns("Text").ToString.Trim
                ddl.DataValueField = dt.Columns("ID").ToString.Trim
                ddl.DataBind()
                ddl.Items.Insert("0", (New ListItem("--Select--", "0")))
            End If
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For each data row of the summary grid, loads a WOHeader for the row's work order and copies
    ''' its debit, credit and advance totals into the row's labels. It then stores the row in the
    ''' summary report table through Insert_Rpt_WOSummary, so every bind of this grid writes one
    ''' record per data row. The project and contractor are passed both as text and as integers,
    ''' with Val turning empty text into 0.
    ''' </summary>
    Protected Sub gvSummay_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs)
        Try


            If e.Row.RowType = DataControlRowType.DataRow Then

                Dim lblDebitNotes_Total As Label = DirectCast(e.Row.FindControl("lblDebitNotes_Total"), Label)
                Dim lblCreditNotes_Total As Label = DirectCast(e.Row.FindControl("lblCreditNotes_Total"), Label)

                Dim lblTot_Advance As Label = DirectCast(e.Row.FindControl("lblTot_Advance"), Label)
                Dim lblTot_AdvanceRecovered As Label = DirectCast(e.Row.FindControl("lblTot_AdvanceRecovered"), Label)
                Dim lblAdvance_Current_Balance As Label = DirectCast(e.Row.FindControl("lblAdvance_Current_Balance"), Label)
                Dim hdRowWONo As HiddenField = DirectCast(e.Row.FindControl("hdWONo"), HiddenField)

                Dim lblLabour_Amount As Label = DirectCast(e.Row.FindControl("lblLabour_Amount"), Label)
                Dim lblMaterial_Amount As Label = DirectCast(e.Row.FindControl("lblMaterial_Amount"), Label)
                Dim lblTot_amt As Label = DirectCast(e.Row.FindControl("lblTot_amt"), Label)
                Dim lblLABAmt As Label = DirectCast(e.Row.FindControl("lblLABAmt"), Label)
                Dim lblMatAmt As Label = DirectCast(e.Row.FindControl("lblMatAmt"), Label)
                Dim lbltotal_bill As Label = DirectCast(e.Row.FindControl("lbltotal_bill"), Label)


                ' Refresh must run before the totals are read, because the WOHeader is built from
                ' the work order number alone.
                Dim WOHDetail As New BusinessLogicLayer.WOHeader(hdRowWONo.Value)
                WOHDetail.Refresh()
                lblDebitNotes_Total.Text = WOHDetail.DebitNotes_Total
                lblCreditNotes_Total.Text = WOHDetail.CreditNotes_Total
                lblTot_Advance.Text = WOHDetail.Tot_Advance
                lblTot_AdvanceRecovered.Text = WOHDetail.Tot_AdvanceRecovered
                ' The "current balance" label is filled from Debit_UnBilled_Balance.
                lblAdvance_Current_Balance.Text = WOHDetail.Debit_UnBilled_Balance


                Dim objWODL As New DataAccessLayer.WODL
                objWODL.Insert_Rpt_WOSummary(1, CInt(Val(hdRowWONo.Value)), hdProjID.Value, CInt(Val(hdProjID.Value)), hdContractor.Value, CInt(Val(hdContractor.Value)), lblLabour_Amount.Text, lblMaterial_Amount.Text, lblLABAmt.Text, lblMatAmt.Text, lblDebitNotes_Total.Text, lblCreditNotes_Total.Text, lblTot_Advance.Text, lblTot_AdvanceRecovered.Text, lblAdvance_Current_Balance.Text, Session("username"), Session("CompName"), SessionManager.GUID)

            End If
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail tab for the clicked work order number. hdWoNo is set before BindGridDetail
    ''' because that method reads it first, and ViewState keeps a fallback copy. The contractor
    ''' hidden field is replaced with the row's contractor, so later binds and the summary insert
    ''' use it. hdfWO_No is set before BindRemarks, which reads it.
    ''' </summary>
    Protected Sub lnkWODWoNo_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim lnkSender As LinkButton = sender
            Dim lnkWONo As LinkButton = CType(sender, LinkButton)
            Dim row As GridViewRow = lnkWONo.NamingContainer
            Dim lnkWoDWoNo As LinkButton = DirectCast(row.FindControl("lnkWODWoNo"), LinkButton)

            Dim hdcotractorid As HiddenField = DirectCast(row.FindControl("hdcotractorid"), HiddenField)
            hdContractor.Value = hdcotractorid.Value
            Try
                ddlPrintSelectedItemWise.Enabled = False
                ' CommandArgument carries the work order number; the link's Text is only used for
                ' the heading below.
                hdWoNo.Value = lnkWoDWoNo.CommandArgument

                TabContainer1.ActiveTab = tbpnlWODetails
                gvWoDetailBrowse.Visible = True
                ViewState("WoNo") = lnkSender.CommandArgument

                ''--Initiallize Page Size wise page numbering --''


                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage


                BindGridDetail()


                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
                gvWoDetailBrowse.Visible = True
                btnUpdateStatus.Enabled = True

                ''--Initiallize Page Size wise page numbering END --''

                hdfWO_No.Value = lnkSender.CommandArgument
                CollapsiblePanelExtender6.Collapsed = True
                CollapsiblePanelExtender6.ClientState = True
                pnlremark.Visible = True
                Panel1.Visible = True
                CollapsiblePanelExtender6.AutoExpand = True

                pnlMoreRemark.Visible = True
                ' Remarks are loaded for the work order just stored in hdfWO_No.
                BindRemarks()

                lblWOSummaryHeadingDetails.Text = lnkWoDWoNo.Text
                secWOHeader.Visible = False
                secWODetails.Visible = True

            Catch ex As Exception
                Dim message As New StringBuilder
                message.Append("User=" & Session("username"))
                message.Append("; Comp=" & Session("CompName"))
                ExceptionHandler(ex, message.ToString)
            End Try
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    Protected Sub cbMatForWO_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim cbMatForWODtl As CheckBox = CType(sender, CheckBox)
            Dim row As GridViewRow = cbMatForWODtl.NamingContainer
            Dim lblWOWODetail_Id As Label = DirectCast(row.FindControl("lblWOWODetail_Id"), Label)
            Dim cbMatForWO As CheckBox = DirectCast(row.FindControl("cbMatForWO"), CheckBox)
            Dim ddlMaterial As DropDownList = DirectCast(row.FindControl("ddlMaterial"), DropDownList)

            Dim intWOWODetail_Id As Integer = Convert.ToInt32(lblWOWODetail_Id.Text)
            cbMatForWO.Checked = True
            Dim IsMaterialForEntireWO As Integer
            ' The flag sent to the data layer is 1 when the checkbox is ticked and 2 otherwise.
            If cbMatForWO.Checked = True Then IsMaterialForEntireWO = 1 Else IsMaterialForEntireWO = 2
            BindMaterialDetailsMaterials(ddlMaterial, intWOWODetail_Id, IsMaterialForEntireWO)

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    Protected Sub imgbtnGetMaterialDetails_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim imgbtnMaterialDetailsSearch As LinkButton = CType(sender, LinkButton)
            Dim row As GridViewRow = imgbtnMaterialDetailsSearch.NamingContainer
            Dim lblWOWODetail_Id As Label = DirectCast(row.FindControl("lblWOWODetail_Id"), Label)
            Dim cbMatForWO As CheckBox = DirectCast(row.FindControl("cbMatForWO"), CheckBox)

            ' The detail line id comes from the row's label and throws if the text is not a whole
            ' number; the outer Catch logs it.
            Dim intWOWODetail_Id As Integer = Convert.ToInt32(lblWOWODetail_Id.Text)
            Dim IsMaterialForEntireWO As Integer
            If cbMatForWO.Checked = True Then IsMaterialForEntireWO = 1 Else IsMaterialForEntireWO = 2

            Dim ddlMaterial As DropDownList = DirectCast(row.FindControl("ddlMaterial"), DropDownList)
            Dim ddlSupplyType As DropDownList = DirectCast(row.FindControl("ddlSupplyType"), DropDownList)
            Dim ddlRateType As DropDownList = DirectCast(row.FindControl("ddlRateType"), DropDownList)
            Dim ddlDebitType As DropDownList = DirectCast(row.FindControl("ddlDebitType"), DropDownList)
            Dim ddlDebitRateType As DropDownList = DirectCast(row.FindControl("ddlDebitRateType"), DropDownList)
            Dim ddlMaterialBillFrom As DropDownList = DirectCast(row.FindControl("ddlMaterialBillFrom"), DropDownList)
            Dim gvWOMaterialDetails As GridView = DirectCast(row.FindControl("gvWOMaterialDetails"), GridView)

            Dim Mat_No As Integer = 0
            ' Each filter dropdown goes through DropDownValidation, so an empty selection is sent
            ' as 0 and the "--Select--" placeholder also gives 0.
            Mat_No = DropDownValidation(ddlMaterial)
            Dim supplyType As Integer = 0
            supplyType = DropDownValidation(ddlSupplyType)

            Dim RateType As Integer = 0
            RateType = DropDownValidation(ddlRateType)

            Dim DebitType As Integer = 0
            DebitType = DropDownValidation(ddlDebitType)

            Dim DebitRateType As Integer = 0
            DebitRateType = DropDownValidation(ddlDebitRateType)

            Dim MatBillFrom As Integer = 0
            MatBillFrom = DropDownValidation(ddlMaterialBillFrom)
            MaterialDetailsBrowseForWOBrowse(gvWOMaterialDetails, Mat_No, intWOWODetail_Id, supplyType, RateType, DebitType, DebitRateType, MatBillFrom, IsMaterialForEntireWO)

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    Protected Sub imgbtnMaterialDetailsReset_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try


            Dim imgbtnReset As LinkButton = CType(sender, LinkButton)
            Dim row As GridViewRow = imgbtnReset.NamingContainer

            Dim ddlMat As DropDownList = DirectCast(row.FindControl("ddlMaterial"), DropDownList)
            Dim ddlsup As DropDownList = DirectCast(row.FindControl("ddlSupplyType"), DropDownList)
            Dim ddlrat As DropDownList = DirectCast(row.FindControl("ddlRateType"), DropDownList)
            Dim ddldct As DropDownList = DirectCast(row.FindControl("ddlDebitType"), DropDownList)
            Dim ddldrat As DropDownList = DirectCast(row.FindControl("ddlDebitRateType"), DropDownList)
            Dim ddlbt As DropDownList = DirectCast(row.FindControl("ddlMaterialBillFrom"), DropDownList)

            Dim gvwmd As GridView = DirectCast(row.FindControl("gvWOMaterialDetails"), GridView)

            ' "0" is the placeholder value that BindDropDown inserts, so this puts each filter
            ' back to "--Select--"; the nested grid is then emptied.
            ddlMat.SelectedValue = "0"
            ddlsup.SelectedValue = "0"
            ddlrat.SelectedValue = "0"
            ddldct.SelectedValue = "0"
            ddldrat.SelectedValue = "0"
            ddlbt.SelectedValue = "0"
            gvwmd.DataSource = Nothing
            gvwmd.DataBind()

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub
    Protected Sub imgbtnMaterialDetailsPrint_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim imgbtn As LinkButton = CType(sender, LinkButton)
            Dim row As GridViewRow = imgbtn.NamingContainer

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the title, remark and four dates of one work order, with the dates passed as the text
    ''' typed. The row's message element is found and cleared before the Try, so a failure shows the
    ''' exception message in that row instead of going through ExceptionHandler.
    ''' </summary>
    Protected Sub lnlBtnSaveOtherDetailRemark_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim imgbtn As Button = CType(sender, Button)
        Dim row As GridViewRow = imgbtn.NamingContainer
        Dim LblMessage As HtmlContainerControl = DirectCast(row.FindControl("lblWOOtherDetailsSuccessMsg"), HtmlContainerControl)
        LblMessage.InnerText = ""
        LblMessage.Visible = False
        Try

            Dim lblWONo As Label = DirectCast(row.FindControl("lblWONo"), Label)
            Dim WODate As TextBox = DirectCast(row.FindControl("txtWODate"), TextBox)
            Dim ValidTillDate As TextBox = DirectCast(row.FindControl("txtValidTillDate"), TextBox)
            Dim CommencementDate As TextBox = DirectCast(row.FindControl("txtCommencementDate"), TextBox)
            Dim CompletionDate As TextBox = DirectCast(row.FindControl("txtCompletionDate"), TextBox)
            Dim Title As TextBox = DirectCast(row.FindControl("txtWOTitle"), TextBox)
            Dim txtRemark As TextBox = DirectCast(row.FindControl("txtWORemark"), TextBox)

            Dim objWODL As New DataAccessLayer.WODL
            objWODL.OtherDetailUpdate(Convert.ToInt32(lblWONo.Text), Title.Text, txtRemark.Text, WODate.Text, ValidTillDate.Text, CommencementDate.Text, CompletionDate.Text, Session("username"))
            LblMessage.InnerText = "Record modified succeessfully"
            LblMessage.Visible = True
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            LblMessage.InnerText = ex.Message
            LblMessage.Visible = True

        End Try
    End Sub


    Protected Sub ddlRemarkMaster_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Protected Sub ddlRemark_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' sender is the nested remark grid, and its NamingContainer is the outer row holding lblWONo.
    ''' The calls on sender are late-bound, relying on Option Strict Off. Leaving edit mode means
    ''' setting EditIndex to -1 and rebinding the remark lines of that work order.
    ''' </summary>
    Protected Sub gvWORemark_RowCancelingEdit(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim row As GridViewRow = sender.NamingContainer
            Dim lblWONo As Label = TryCast(row.FindControl("lblWONo"), Label)
            sender.EditIndex = -1
            Dim objWODL As New DataAccessLayer.WODL

            objWODL.GetRemarkMasterDetails(4, Convert.ToInt32(lblWONo.Text), SessionManager.GUID)

            Dim dtt As New DataTable
            dtt = objWODL.GetRemarkMasterDetails(4, Convert.ToInt32(lblWONo.Text), SessionManager.GUID)
            sender.datasource = dtt
            sender.databind()


        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub
    Protected Sub gvWORemark_RowCommand(ByVal sender As Object, ByVal e As EventArgs)


    End Sub
    Protected Sub gvWORemark_RowDataBound(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' GridView shows the edit template only after a rebind, so EditIndex is set first and the
    ''' remark lines are reloaded and bound afterwards; the event args are cast because the handler
    ''' is typed as plain EventArgs.
    ''' </summary>
    Protected Sub gvWORemark_RowEditing(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim gdwordetail As GridView = CType(sender, GridView)
            sender.EditIndex = CType(e, GridViewEditEventArgs).NewEditIndex
            Dim objWODL As New DataAccessLayer.WODL
            Dim dt As New DataTable
            Dim row As GridViewRow = sender.NamingContainer
            Dim lblWONo As Label = TryCast(row.FindControl("lblWONo"), Label)
            dt = objWODL.GetRemarkMasterDetails(4, Convert.ToInt32(lblWONo.Text), SessionManager.GUID)

            sender.datasource = dt
            sender.databind()

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    Protected Sub gvWORemark_RowUpdating(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim gvWORemark As GridView = CType(sender, GridView)
            ' The row being edited is found through the RowIndex from GridViewUpdateEventArgs,
            ' while lblWONo and the message element come from the outer row that contains the
            ' grid.
            Dim gvWORemarkrow As GridViewRow = gvWORemark.Rows(CType(e, GridViewUpdateEventArgs).RowIndex)
            Dim objWODL As New DataAccessLayer.WODL
            Dim dt As New DataTable
            Dim row As GridViewRow = sender.NamingContainer
            Dim lblWONo As Label = TryCast(row.FindControl("lblWONo"), Label)
            Dim LblMessage As HtmlContainerControl = TryCast(row.FindControl("lblRemarkDetailsSuccessMsg"), HtmlContainerControl)
            Dim hdMasterID As HiddenField = DirectCast(gvWORemarkrow.FindControl("hdMasterID"), HiddenField)
            Dim hdHeaderID As HiddenField = DirectCast(gvWORemarkrow.FindControl("hdHeaderID"), HiddenField)
            Dim txtRemarkDetails As TextBox = DirectCast(gvWORemarkrow.FindControl("txtRemarkDetails"), TextBox)
            LblMessage.Visible = False
            LblMessage.InnerText = ""
            ' Saves the edited text under the row's header id with detail id 0 and the current
            ' time; the row's hdMasterID is read but not passed.
            objWODL.InsertUpdateRemarkDetails(CInt(hdHeaderID.Value), 0, txtRemarkDetails.Text, Now, 4, Convert.ToInt32(lblWONo.Text), 0, Session("username"))
            LblMessage.Visible = True
            LblMessage.InnerText = "Record Saved Successfully!"
            ' Leaves edit mode and rebinds so the saved text shows in read-only form.
            gvWORemark.EditIndex = -1
            dt = objWODL.GetRemarkMasterDetails(4, Convert.ToInt32(lblWONo.Text), SessionManager.GUID)

            sender.datasource = dt
            sender.databind()

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears and hides the header results, then opens the WBS tree for the project in hdProjID;
    ''' Val turns an empty project into 0.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnWBSFilter.Click
        Try

            gvWOHeaderBrowse.DataSource = Nothing
            gvWOHeaderBrowse.DataBind()
            divGrid1.Visible = False
            Me.WBSTreePopUp.InitiateWBSTree(Val(hdProjID.Value))
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the chosen node's text, tree id and value in the page. BindGrid reads the tree id from
    ''' the popup itself but the task number from hdwbstaskno, so that hidden field is what carries
    ''' the task filter.
    ''' </summary>
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected

        Try
            lblWBSFilterInfo.Text = Me.WBSTreePopUp.SelectedNodeText
            hdWBSTreeid.Value = Me.WBSTreePopUp.SelectedNodeTreeId
            hdwbstaskno.Value = Me.WBSTreePopUp.SelectedNodeValue

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try

    End Sub

    Private Function Cancel_WO(ByVal row As GridViewRow) As Boolean

        Dim res As Boolean = True

        Return res

    End Function

    ''' <summary>
    ''' Applies the status chosen in ddlChangeStatus to each checked detail row. A first pass stops
    ''' with an error popup when nothing is checked. For each checked row it derives a budget
    ''' amount, checks the user's process rights for the target status, and calls WOstatus_Update.
    ''' Results appear row by row in lblStatus or lblError. Afterwards it may run WO_Approve, send
    ''' an alert and save the remark lines.
    ''' </summary>
    Protected Sub btnUpdateStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateStatus.Click
        Try
            Dim IsApproved As Integer = 0
            Dim DocPath As String = ""
            Dim WOHeaderId As Integer = 0
            Dim txtnewstatus As String = ""


            ' Val turns the selected value into a number; the "--Select--" placeholder gives -999,
            ' which matches none of the status branches below.
            Dim newStatus As Integer = Val(ddlChangeStatus.SelectedValue)
            Dim WoApprove As Boolean = False
            ''---Get Selected Row Count----''
            Dim rowscount As Integer = 0
            ' Counting pass only; no row is changed unless at least one checkbox is ticked.
            For Each row As GridViewRow In gvWoDetailBrowse.Rows
                Dim cbSelect As CheckBox = DirectCast(row.FindControl("cbSelect"), CheckBox)
                If cbSelect.Checked Then
                    rowscount = rowscount + 1
                End If
            Next
            If rowscount = 0 Then
                ShowMessage("Cannot Approve Work Order.Please Select Work order for Approve", "error")
                Exit Sub
            End If
            ''-----Get Selected Row Count END-----"

            Dim uName As String = Session("username")
            Dim CompName As String = Session("compname")
            Dim Remark As String = txtStatusChangeRemark.Text.Trim
            Dim cntstatus As Integer = 0
            Dim Cntnewstatus As Integer = 0
            Dim IsCncelEditAllow As Integer = 0

            ' The error column is hidden at the start and shown again by any row that gets an
            ' error message.
            gvWoDetailBrowse.Columns(1).Visible = False

            ' '<<<<==Budget Implementation Start===>>>>'
            Dim objInterface As New BudgetService.BudgetServices
            Dim objbudgetResponse As BudgetService.BudgetLockResponse
            Dim LockBudgetSucess As Boolean = False
            Dim structureProjectBudgetConfig As BudgetService.ProjectBudgetConfig
            ' Budget lock is used only when GetBudgetConfig for the page's project succeeds and
            ' reports Use_BudgetLock = 4; the resulting flag goes to every WOstatus_Update call.
            objbudgetResponse = objInterface.GetBudgetConfig(Convert.ToInt32(Me.hdProjID.Value), True)
            If (objbudgetResponse.IsSuccess AndAlso objbudgetResponse.Use_BudgetLock = 4) Then
                LockBudgetSucess = True
            Else
                LockBudgetSucess = False
            End If
            Dim objBudgetUtility As New BudgetUtility
            ' Delegate pointing at BudgetUtility.funConsumeBudget, passed to WOstatus_Update so
            ' the data layer can call it for each updated line.
            Dim objBudgetConsume As New HEntityFramework.delConsumeBudgetSingle(AddressOf BudgetUtility.funConsumeBudget)

            For Each row As GridViewRow In gvWoDetailBrowse.Rows

                Dim lblWODWoNo As Label = DirectCast(row.FindControl("lblWODWoNo1"), Label)
                Dim cbSelect As CheckBox = DirectCast(row.FindControl("cbSelect"), CheckBox)
                Dim lblWoDetailID As Label = DirectCast(row.FindControl("lblWoDetailID"), Label)
                Dim lblStatus As Label = DirectCast(row.FindControl("lblWODStatus"), Label)
                Dim lblError As Label = DirectCast(row.FindControl("lblError"), Label)
                Dim hdfBudgetHeadId As HiddenField = DirectCast(row.FindControl("hdfBudgetHeadId"), HiddenField)
                Dim lblWODQty As Label = DirectCast(row.FindControl("lblWODQty"), Label)
                Dim lblWODRate As Label = DirectCast(row.FindControl("lblWODRate"), Label)
                Dim lblTotTax As Label = DirectCast(row.FindControl("lblTottax"), Label)
                Dim lblWODDSTOn As Label = DirectCast(row.FindControl("lblWODDSTOn"), Label)
                Dim lblWODDVATON As Label = DirectCast(row.FindControl("lblWODDVATON"), Label)
                Dim lblWODDVATPer As Label = DirectCast(row.FindControl("lblWODDVATPer"), Label)
                Dim lblWODDSTPer As Label = DirectCast(row.FindControl("lblWODDSTPer"), Label)
                Dim hdfGridProject_Id As HiddenField = DirectCast(row.FindControl("hdfGridProject_Id"), HiddenField)

                Dim WOval As Decimal = 0
                Dim DSTPer As Double = 0
                Dim VATPer As Double = 0
                Dim ExtraTaxPer As Double = 0
                Dim TotalBudget As Double = 0
                Dim TotalTaxAmount As Double = 0


                ' Empty labels count as 0. Val reads the leading number from the text, so "12.5%"
                ' gives 12.5 and text with no leading number gives 0.
                If (lblWODDSTOn.Text.Trim() = String.Empty) Then DSTPer = 0 Else DSTPer = Val(lblWODDSTOn.Text)
                If (lblWODDVATON.Text.Trim() = String.Empty) Then VATPer = 0 Else VATPer = Val(lblWODDVATON.Text)
                If (lblWODDVATPer.Text.Trim() = String.Empty) Then ExtraTaxPer = 0 Else ExtraTaxPer = Val(lblWODDVATPer.Text)
                If (lblWODDSTPer.Text.Trim() = String.Empty) Then TotalTaxAmount = 0 Else TotalTaxAmount = Val(lblWODDSTPer.Text)

                ' Budget = qty × rate, plus two percentage-of-percentage add-ons each scaled by
                ' 0.0001, plus the row's total tax. Example: qty 10 and rate 100 give 1000;
                ' ExtraTaxPer 5 with VATPer 100 adds 1000×5×100×0.0001 = 50; TotalTaxAmount 10
                ' with DSTPer 50 adds another 50; a total tax of 18 then makes 1118.
                TotalBudget = Val(Val(lblWODQty.Text) * Val(Val(lblWODRate.Text)))
                TotalBudget = TotalBudget + (TotalBudget * Val(ExtraTaxPer) * Val(VATPer) * 0.0001) + (TotalBudget * Val(TotalTaxAmount) * Val(DSTPer) * 0.0001)

                Dim decTotTax As Decimal = Nothing
                ' An empty total tax becomes "0"; other text that is not a number makes
                ' Convert.ToDecimal throw, and the outer Catch ends the whole update loop at that
                ' row.
                decTotTax = Convert.ToDecimal(IIf(lblTotTax.Text.Trim() = "", "0", lblTotTax.Text.Trim()))
                TotalBudget = TotalBudget + (Convert.ToDouble(decTotTax))

                ' The row's old error text is cleared before it is processed, so only messages
                ' from this run remain.
                lblError.Text = ""
                lblError.ToolTip = lblError.Text

                Dim WODId As Integer = Convert.ToInt32(lblWODWoNo.Text)
                If cbSelect.Checked Then
                    Dim tblWorkFlow As New DataTable
                    ' Statuses 1, 3 and 4 ("Cancelled", "Completed", "Foreclose" in the label
                    ' mapping below) each need their own process right from
                    ' GetProcessListByUserId. Without it the row gets an error and Continue For
                    ' skips its update.
                    If newStatus = 1 Or newStatus = 4 Or newStatus = 3 Then

                        If Cancel_WO(row) Then
                            If newStatus = 1 Then

                                tblWorkFlow = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdfGridProject_Id.Value), 128)
                                If tblWorkFlow.Rows.Count = 0 Then
                                    lblError.Text = "You do not have rights to change WO status."
                                    lblError.ToolTip = lblError.Text
                                    gvWoDetailBrowse.Columns(1).Visible = True
                                    Continue For
                                Else

                                End If
                            ElseIf newStatus = 3 Then


                                tblWorkFlow = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdfGridProject_Id.Value), 129)
                                If tblWorkFlow.Rows.Count = 0 Then
                                    lblError.Text = "You do not have rights to change WO status."
                                    lblError.ToolTip = lblError.Text
                                    gvWoDetailBrowse.Columns(1).Visible = True
                                    Continue For
                                Else

                                End If
                            ElseIf newStatus = 4 Then
                                tblWorkFlow = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdfGridProject_Id.Value), 130)
                                If tblWorkFlow.Rows.Count = 0 Then
                                    lblError.Text = "You do not have rights to change WO status."
                                    lblError.ToolTip = lblError.Text
                                    gvWoDetailBrowse.Columns(1).Visible = True
                                    Continue For
                                Else
                                End If
                            End If


                            Dim objWODL As New DataAccessLayer.WODL
                            ' WOstatus_Update returns an ArrayList whose item 2 holds error text;
                            ' empty text means the line was updated.
                            Dim arrayStatusChange As ArrayList = objWODL.WOstatus_Update(Convert.ToInt32(lblWoDetailID.Text), newStatus, Remark, uName, CompName, 0, 0, Convert.ToInt32(hdfBudgetHeadId.Value), TotalBudget, LockBudgetSucess, objBudgetConsume)
                            If arrayStatusChange(2) <> "" Then
                                lblError.Text = arrayStatusChange(2)
                                lblError.ToolTip = lblError.Text
                                gvWoDetailBrowse.Columns(1).Visible = True
                            Else
                                ' The label shown is chosen from the dropdown value: 0 "Approved",
                                ' 1 "Cancelled", 2 "Un-Approved", -2 "Token", 3 "Completed", 4
                                ' "Foreclose".
                                Select Case ddlChangeStatus.SelectedValue
                                    Case 0
                                        lblStatus.Text = "Approved"
                                        IsApproved = 1
                                    Case 1
                                        lblStatus.Text = "Cancelled"
                                    Case 2
                                        lblStatus.Text = "Un-Approved"
                                    Case -2
                                        lblStatus.Text = "Token"
                                    Case 3
                                        lblStatus.Text = "Completed"
                                    Case 4
                                        lblStatus.Text = "Foreclose"

                                End Select
                                ' Counts only successful updates; Cntnewstatus decides whether
                                ' approval processing and the alert run after the loop.
                                cntstatus = cntstatus + 1
                                Cntnewstatus = Cntnewstatus + 1
                            End If
                        End If
                    Else

                        ' Among the remaining statuses, only 0 ("Approved") needs a process right;
                        ' other values go straight to the update.
                        If newStatus = 0 Then

                            tblWorkFlow = Services.GetProcessListByUserId(Session("UserId"), 14, Val(hdfGridProject_Id.Value), 37)
                            If tblWorkFlow.Rows.Count = 0 Then
                                lblError.Text = "You do not have rights to change WO status."
                                lblError.ToolTip = lblError.Text
                                gvWoDetailBrowse.Columns(1).Visible = True
                                Continue For
                            Else

                            End If
                        End If


                        Dim objWODL As New DataAccessLayer.WODL
                        Dim arrayStatusChange As ArrayList = objWODL.WOstatus_Update(Convert.ToInt32(lblWoDetailID.Text), newStatus, Remark, uName, CompName, 0, 0, Convert.ToInt32(hdfBudgetHeadId.Value), TotalBudget, LockBudgetSucess, objBudgetConsume)
                        ' WoApprove is set for status 0 whatever the update returned, but
                        ' WO_Approve still runs only when at least one row was counted as updated.
                        If newStatus = 0 Then WoApprove = True

                        If arrayStatusChange(2) <> "" Then
                            lblError.Text = Convert.ToString(arrayStatusChange(2))
                            lblError.ToolTip = lblError.Text
                            gvWoDetailBrowse.Columns(1).Visible = True
                        Else
                            Select Case ddlChangeStatus.SelectedValue
                                Case 0
                                    lblStatus.Text = "Approved"
                                    IsApproved = 1
                                Case 1
                                    lblStatus.Text = "Cancelled"
                                Case 2
                                    lblStatus.Text = "Un-Approved"
                                Case -2
                                    lblStatus.Text = "Token"
                                Case 3
                                    lblStatus.Text = "Completed"
                                Case 4
                                    lblStatus.Text = "Foreclose"

                            End Select
                            cntstatus = cntstatus + 1
                            Cntnewstatus = Cntnewstatus + 1
                        End If
                    End If
                End If

            Next
            ' When at least one row changed: an approval runs WO_Approve and then shows success,
            ' or shows its error message; if event 69 is enabled, an alert is sent using the work
            ' order number from the first detail row. When no row changed, the completion message
            ' is still shown.
            If Cntnewstatus > 0 Then
                If WoApprove Then
                    Try
                        WO_Approve()
                        ShowMessage("Status updation process have completed.", "success")
                    Catch ae As Exception
                        ShowMessage(ae.Message.ToString(), "error")
                    End Try

                End If
                If Services.CheckVaildEvent(69) Then
                    Dim Alerts As New AlertService.Service1
                    Alerts.SendEventAlerts(69, Val(hdProjID.Value), Convert.ToInt32(TryCast(gvWoDetailBrowse.Rows(0).FindControl("lblWODWoNo1"), Label).Text), Session("UserId"))
                End If
            Else
                ShowMessage("Status updation process have completed.", "success")
            End If
            btnUpdateStatus.Enabled = True


            'Remark insert
            Dim MaterialRequest As New DataAccessLayer.ContractorDL
            ' Remark lines are saved after the status changes. Heading rows, with parent id 0, are
            ' skipped, and an empty detail id is sent as 0. The work order number comes from the
            ' first detail row, which exists because the count check above required a checked row.
            For Each row As GridViewRow In gvRemark.Rows
                Dim objHdId As Label = DirectCast(row.FindControl("lblHeaderID"), Label)
                Dim objDtId As Label = DirectCast(row.FindControl("lblDetailid"), Label)
                Dim objHdName As TextBox = DirectCast(row.FindControl("txtRemark"), TextBox)

                Dim hdfparent As HiddenField = DirectCast(row.FindControl("hdparentid"), HiddenField)
                If (objDtId.Text = "") Then objDtId.Text = 0
                If (hdfparent.Value <> 0) Then
                    MaterialRequest.InsertUpdateRemark(Convert.ToInt32(objHdId.Text), Convert.ToInt32(objDtId.Text), objHdName.Text, Now, Convert.ToInt32(TryCast(gvWoDetailBrowse.Rows(0).FindControl("lblWODWoNo1"), Label).Text), 0, Session("username"), SessionManager.GUID, 4)
                End If
            Next

            'Remark insert


            gvWoDetailBrowse.HeaderRow.TableSection = TableRowSection.TableHeader


        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the approval document for the work order in hdWoNo. It loads the header totals,
    ''' checks that document type 2 has a folder that exists, and calls WODetail_Approve, which
    ''' returns the token id at index 0 and the document id at index 1. When the first row of
    ''' GetWorkFlowDetail has WorkFlow = 1, the Crystal report "Work Order.rpt" is exported as
    ''' WOWorkFlow&lt;token&gt;.pdf into that folder and the path is stored against the document id.
    ''' </summary>
    Private Sub WO_Approve()
        Try

            Dim WONo As Integer = hdWoNo.Value
            Dim objWOH As New BusinessLogicLayer.WOHeader(WONo)
            objWOH.Refresh()

            Dim objWODL As New DataAccessLayer.WODL()

            Dim strDocPath As String = ""
            Dim dt As New DataSet
            Dim DocUpload As New DocumentManagementService.DocumentManagementService
            dt = DocUpload.GetDocumentPath(2, SessionManager.GUID)
            If dt.Tables(0).Rows.Count <> 0 Then
                If Not IsNothing(dt.Tables(0).Rows(0).Item(2).ToString.Trim) Then
                    strDocPath = dt.Tables(0).Rows(0).Item(2).ToString.Trim
                Else
                    Throw New Exception("Document location is not set for Work Order WorkFlow ---> Doc Path ---> " & strDocPath)
                End If
                ' The folder must already exist; it is not created, and a missing folder throws
                ' with the configured path in the message.
                If System.IO.Directory.Exists(strDocPath.Trim) = False Then
                    Throw New Exception("Document location is not exist for Work Order WorkFlow ---> Doc Path ---> " & strDocPath)
                End If
                Dim TokenID As Long
                Dim DocumentID As Long
                ''---Client Side code Start
                Dim arr As ArrayList = objWODL.WODetail_Approve(Session("username"), WONo, 0, 0)
                If arr.Count > 0 Then
                    DocumentID = arr(1)
                    TokenID = arr(0)
                End If
                ''---Client Side code End
                Dim IsWorkFlow As Boolean = False
                Dim tblWorkFlow As DataTable = objWODL.GetWorkFlowDetail(SessionManager.GUID)
                If Not IsNothing(tblWorkFlow) Then
                    If tblWorkFlow.Rows.Count > 0 Then
                        If tblWorkFlow.Rows(0).Item("WorkFlow") = 1 Then
                            IsWorkFlow = True
                        End If
                    End If
                End If
                If (IsWorkFlow = True) Then
                    Dim FileName As String = "WOWorkFlow" & TokenID
                    Dim FilePath As String = strDocPath.Trim() & FileName.Trim() & ".pdf"
                    ' The report is limited to this work order's lines in status -2, the "Token"
                    ' status in btnUpdateStatus_Click's mapping, for the new token. For WO_no 57
                    ' and token 9 the formula reads {WO_Header.WO_no}=57 AND
                    ' {WO_Detail.WODetail_Status}=-2 and {WO_Detail.token_Id}=9.
                    Dim selectionFormula As String = "{WO_Header.WO_no}=" & objWOH.WO_no & " AND {WO_Detail.WODetail_Status}=-2 and {WO_Detail.token_Id}=" & TokenID & ""

                    ' A revision filter is added only when the hidden revision value is above 0.
                    If Val(hdWORevision.Value) > 0 Then
                        selectionFormula = selectionFormula & " AND {WO_Detail.Revision}=" & Val(hdWORevision.Value) & " "
                    End If

                    ' When IsExeceedReportLimit is present and true, the external
                    ' ReportExportService renders the PDF, and the local Crystal export is used
                    ' only when that service does not answer "Success". A missing key reads as
                    ' False through Convert.ToBoolean, so rendering then happens locally.
                    If Not (ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing) And (Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit"))) Then
                        Dim objreportExp As New ReportExportService.ReportExportService
                        Dim strdd As String = objreportExp.ExportReportToPDFWithService(FilePath, "Work Order.rpt", selectionFormula.ToString(), "", SessionManager.GUID, 106)
                        If strdd.ToString() <> "Success" Then
                            Dim objProjWOReport2 As String = Server.MapPath("Reports\Work Order.rpt")
                            Dim rptDoc2 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                            rptDoc2.Load(objProjWOReport2)
                            ' Header totals are passed into the report's formula fields as text;
                            ' TOTWOAMT1 is material amount plus labour amount.
                            rptDoc2.DataDefinition.FormulaFields("TOTWOLABAMT").Text = "" & objWOH.Tot_LabAmt & ""
                            rptDoc2.DataDefinition.FormulaFields("TOTWOMATAMT").Text = "" & objWOH.Material_Amount & ""
                            rptDoc2.DataDefinition.FormulaFields("TOTWOAMT1").Text = "" & objWOH.Material_Amount + objWOH.Tot_LabAmt & ""
                            rptDoc2.DataDefinition.FormulaFields("TOTWOWCTAMT").Text = "" & objWOH.Tot_WorkTax & ""
                            rptDoc2.DataDefinition.FormulaFields("TOTWOSTAXAMT").Text = "" & objWOH.Tot_ServiceTax & ""
                            ' ReportDelay waits for the report to report records before the
                            ' selection formula is set and the file is written.
                            ReportDelay(rptDoc2)
                            rptDoc2.RecordSelectionFormula = selectionFormula.ToString()
                            rptDoc2.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, FilePath)
                            Export(FilePath, rptDoc2)
                        End If
                    Else
                        Dim objProjWOReport As String = Server.MapPath("Reports\Work Order.rpt")
                        Dim rptDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                        rptDoc.Load(objProjWOReport)
                        rptDoc.DataDefinition.FormulaFields("TOTWOLABAMT").Text = "" & objWOH.Tot_LabAmt & ""
                        rptDoc.DataDefinition.FormulaFields("TOTWOMATAMT").Text = "" & objWOH.Material_Amount & ""
                        rptDoc.DataDefinition.FormulaFields("TOTWOAMT1").Text = "" & objWOH.Material_Amount + objWOH.Tot_LabAmt & ""
                        rptDoc.DataDefinition.FormulaFields("TOTWOWCTAMT").Text = "" & objWOH.Tot_WorkTax & ""
                        rptDoc.DataDefinition.FormulaFields("TOTWOSTAXAMT").Text = "" & objWOH.Tot_ServiceTax & ""
                        ReportDelay(rptDoc)
                        rptDoc.RecordSelectionFormula = selectionFormula.ToString()
                        rptDoc.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, FilePath)
                        Export(FilePath, rptDoc)
                    End If
                    ' The stored file path is linked to the document id returned by
                    ' WODetail_Approve.
                    objWODL.UpdateTokenFileName1(CType(DocumentID, Integer), FilePath.Trim)
                End If
            Else
                Throw New Exception("Document location is not set for Work Order WorkFlow")
            End If
        Catch ex As Exception
            ' Every failure is rethrown as a new Exception carrying only the message, which
            ' btnUpdateStatus_Click shows in the error popup.
            Throw New Exception(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Points every table of the report at the reporting database named in the Reports* app
    ''' settings, sets PDF-to-disk export options for strFIlePath and refreshes the report. User id
    ''' and password are applied only when ReportsIntegratedSecurity reads "FALSE" after trimming
    ''' and upper-casing; the same setting text is converted implicitly to the IntegratedSecurity
    ''' Boolean.
    ''' </summary>
    Private Sub Export(strFIlePath As String, rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Try

            Dim exportOptions As New CrystalDecisions.Shared.ExportOptions()
            Dim DiskOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions()
            Dim rtfFormats As New CrystalDecisions.Shared.PdfRtfWordFormatOptions()

            Dim crConnInfo As CrystalDecisions.Shared.ConnectionInfo = New CrystalDecisions.Shared.ConnectionInfo
            crConnInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString
            crConnInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceName").ToString
            crConnInfo.IntegratedSecurity = ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString
            If "FALSE" = ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString.Trim.ToUpper Then
                crConnInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString
                crConnInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString
            End If

            Dim reportTables As CrystalDecisions.CrystalReports.Engine.Tables = rptDoc.Database.Tables
            ' Log-on info has to be applied table by table; the report does not take one
            ' connection for all of its tables.
            For Each reportTable As CrystalDecisions.CrystalReports.Engine.Table In reportTables
                Dim tableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo = reportTable.LogOnInfo
                tableLogonInfo.ConnectionInfo = crConnInfo
                reportTable.ApplyLogOnInfo(tableLogonInfo)
            Next


            exportOptions = rptDoc.ExportOptions
            exportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.DiskFile
            exportOptions.FormatOptions = Nothing
            exportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat
            exportOptions.DestinationOptions = DiskOpts
            exportOptions.FormatOptions = rtfFormats
            DiskOpts.DiskFileName = strFIlePath
            rptDoc.Refresh()
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Exports the work order report filtered to one WO number as WOWorkFlow&lt;WONo&gt;.pdf in the
    ''' document folder for type 2, through ReportExportService when IsExeceedReportLimit is true
    ''' and through local ExportToDisk otherwise. Failures are logged through ExceptionHandler
    ''' rather than rethrown.
    ''' </summary>
    Private Sub ExportReport(WONo As String)


        Try
            Dim rptdoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument()


            Dim reportPath As String = "~\Reports\work order.rpt"

            rptdoc.Load(Server.MapPath(reportPath))

            rptdoc.RecordSelectionFormula = "{WO_Header.WO_No} = " & WONo

            Dim ds As New DataSet
            Dim strDocPath As String = ""

            Dim DocUpload As New DocumentManagementService.DocumentManagementService
            ds = DocUpload.GetDocumentPath(2, SessionManager.GUID)
            strDocPath = ds.Tables(0).Rows(0).Item(2).ToString.Trim & "WOWorkFlow" & WONo & ".pdf"
            If Not (ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing) And (Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit"))) Then
                Dim objreportExp As New ReportExportService.ReportExportService
                Dim strdd As String = objreportExp.ExportReportToPDF(strDocPath, "work order.rpt", rptdoc.RecordSelectionFormula, "", SessionManager.GUID, 106)
            Else
                rptdoc.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, strDocPath)
            End If

        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Polls HasRecords up to the number of times given by the ReportDelay setting and leaves as
    ''' soon as it is true. There is no pause between checks, so the setting is a try count, not a
    ''' time; the setting text is compared to the counter by implicit conversion.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Dim i As Integer = 0
        While i < ConfigurationManager.AppSettings("ReportDelay")
            If objReportDocument.HasRecords Then
                Exit While
            End If
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Keeps controls in step with the tab. On the header tab, 0, the print grouping dropdown is
    ''' enabled, status updates are disabled and the status and remark panels are collapsed. On the
    ''' detail tab it is the reverse. The matching section is shown and the other hidden.
    ''' </summary>
    Protected Sub TabContainer1_ActiveTabChanged(sender As Object, e As EventArgs) Handles TabContainer1.ActiveTabChanged
        Try

            If TabContainer1.ActiveTabIndex = CType("0", String) Then
                ddlPrintSelectedItemWise.Enabled = True
                btnUpdateStatus.Enabled = False
                CollapsiblePanelExtenderUpdateStatus.Collapsed = True
                CollapsiblePanelExtenderUpdateStatus.ClientState = True
                CollapsiblePanelExtender6.Collapsed = True
                CollapsiblePanelExtender6.ClientState = True
                secWOHeader.Visible = True
                secWODetails.Visible = False
            Else
                ddlPrintSelectedItemWise.Enabled = False
                btnUpdateStatus.Enabled = True
                CollapsiblePanelExtenderUpdateStatus.Collapsed = False
                CollapsiblePanelExtenderUpdateStatus.ClientState = False
                CollapsiblePanelExtender6.Collapsed = False
                CollapsiblePanelExtender6.ClientState = False
                secWOHeader.Visible = False
                secWODetails.Visible = True
            End If
        Catch ex As Exception
            Dim message As New StringBuilder
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves every non-heading remark line for the work order of the first detail row; m records
    ''' whether any line was sent. There is no Try here, so an empty detail grid makes Rows(0) throw
    ''' straight out of the handler.
    ''' </summary>
    Protected Sub btnSaveRemark_Click(sender As Object, e As EventArgs) Handles btnSaveRemark.Click
        Dim MaterialRequest As New DataAccessLayer.ContractorDL
        Dim m = 0
        For Each row As GridViewRow In gvRemark.Rows
            Dim objHdId As Label = DirectCast(row.FindControl("lblHeaderID"), Label)
            Dim objDtId As Label = DirectCast(row.FindControl("lblDetailid"), Label)
            Dim objHdName As TextBox = DirectCast(row.FindControl("txtRemark"), TextBox)

            Dim hdfparent As HiddenField = DirectCast(row.FindControl("hdparentid"), HiddenField)
            ' An empty detail id is written back as 0 before conversion so Convert.ToInt32 has a
            ' number to parse.
            If (objDtId.Text = "") Then objDtId.Text = 0
            If (hdfparent.Value <> 0) Then
                m = 1
                MaterialRequest.InsertUpdateRemark(Convert.ToInt32(objHdId.Text), Convert.ToInt32(objDtId.Text), objHdName.Text, Now, Convert.ToInt32(TryCast(gvWoDetailBrowse.Rows(0).FindControl("lblWODWoNo1"), Label).Text), 0, Session("username"), SessionManager.GUID, 4)
            End If
        Next
        If (m = 0) Then
            ShowMessage("Record not Saved Successfully", "error")
        Else
            ShowMessage("Record Saved Successfully", "success")
            ' Remarks are rebound only after a save, so the grid shows what the data layer now
            ' holds.
            BindRemarks()
        End If
    End Sub

    ' The remark lines of the clicked work order (its Remark_Master lines with what was written under each).
    Private Sub BindRemarks()
        ' Val turns an empty hdfWO_No into 0; lnkWODWoNo_Click fills it before calling this.
        gvRemark.DataSource = New DataAccessLayer.ContractorDL().GetRemarkdetails(4, Val(hdfWO_No.Value), SessionManager.GUID)
        gvRemark.DataBind()
    End Sub
#End Region

    ''' <summary>
    ''' Turns each DataRow into a dictionary from column name to value and serializes the list with
    ''' JavaScriptSerializer, so an empty table gives "[]". JavaScriptSerializer throws when the
    ''' output passes its MaxJsonLength limit.
    ''' </summary>
    Public Shared Function ConvertDataTableTojSonString(dataTable As DataTable) As String
        Dim serializer As New JavaScriptSerializer()
        Dim rows As New List(Of Dictionary(Of String, Object))()
        Dim row As Dictionary(Of String, Object)
        For Each dr As DataRow In dataTable.Rows
            row = New Dictionary(Of String, Object)()
            For Each col As DataColumn In dataTable.Columns
                row.Add(col.ColumnName, dr(col))
            Next
            rows.Add(row)
        Next
        Return serializer.Serialize(rows)
    End Function

    ''' <summary>
    ''' Returns the remark lines of one work order as a bare JSON array of table 0, with no Result
    ''' envelope; there is no Try, so failures reach the caller as a page method fault.
    ''' </summary>
    <WebMethod(enableSession:=True)>
    Public Shared Function GetRemarkdetails(WO_No As Integer) As String
        Dim serializer As New JavaScriptSerializer()
        Dim jSonString As String
        Dim MaterialRequest As New DataAccessLayer.ContractorDL()
        Dim ds As DataSet = MaterialRequest.GetRemarkdetails(4, WO_No, SessionManager.GUID)
        Dim dt As DataTable = ds.Tables(0)
        jSonString = ConvertDataTableTojSonString(dt)
        Return jSonString
    End Function
    ''' <summary>
    ''' Returns the remark headings as a bare JSON array, filled from ContractorDL.GetRemarkMaster
    ''' with the same 4 used by the other remark calls.
    ''' </summary>
    <WebMethod(enableSession:=True)>
    Public Shared Function GetRemarkMaster() As String
        Dim serializer As New JavaScriptSerializer()
        Dim jSonString As String
        Dim MaterialRequest As New DataAccessLayer.ContractorDL()
        Dim dt As DataTable = MaterialRequest.GetRemarkMaster(4, SessionManager.GUID)
        jSonString = ConvertDataTableTojSonString(dt)
        Return jSonString
    End Function
    ''' <summary>
    ''' Maps the posted object onto WORemark with JavaScriptSerializer.ConvertToType, then saves one
    ''' remark line with header id, detail id, text and work order reference. The success reply
    ''' echoes Ref_ID so the client knows which work order was saved.
    ''' </summary>
    <WebMethod(enableSession:=True)>
    Public Shared Function RemarkDetail_InsertUpdate(objRemDet As Object) As String
        Try


            Dim MaterialRequest As New DataAccessLayer.ContractorDL()
            Dim objMaterialRequest As HEntityFramework.WORemark
            Dim serializer As New JavaScriptSerializer()
            objMaterialRequest = serializer.ConvertToType(Of HEntityFramework.WORemark)(objRemDet)
            Dim output As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
            Dim m = 0
            ' User name and GUID come from the server session, replacing whatever the posted
            ' object carried.
            objMaterialRequest.UserName = Convert.ToString(HttpContext.Current.Session("username"))
            objMaterialRequest.GUID = SessionManager.GUID
            ' The date is formatted as dd/MM/yyyy and parsed back to drop the time of day;
            ' Convert.ToDateTime parses with the current culture, so that culture has to accept
            ' day-first dates.
            objMaterialRequest.RemDate = Convert.ToDateTime(Now().ToString("dd/MM/yyyy"))
            m = MaterialRequest.InsertUpdateRemark(Convert.ToInt32(objMaterialRequest.Header_ID), Convert.ToInt32(objMaterialRequest.Detail_ID), objMaterialRequest.Description, objMaterialRequest.RemDate, objMaterialRequest.Ref_ID, 0, "", SessionManager.GUID, 4)
            Return "{""Result"":""Success"",""Ref_ID"":""" + objMaterialRequest.Ref_ID.ToString() + """}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function
    ''' <summary>
    ''' Deletes one remark line by its Detail_ID, passing the session user name; errors come back in
    ''' the ErrorDesc envelope.
    ''' </summary>
    <WebMethod(enableSession:=True)>
    Public Shared Function RemarkDetail_Delete(objRemDet As Object) As String
        Try
            Dim MaterialRequest As New DataAccessLayer.ContractorDL()
            Dim objMaterialRequest As HEntityFramework.WORemark
            Dim serializer As New JavaScriptSerializer()
            Dim output As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
            objMaterialRequest = serializer.ConvertToType(Of HEntityFramework.WORemark)(objRemDet)
            Dim m = 0
            objMaterialRequest.UserName = Convert.ToString(HttpContext.Current.Session("username"))
            m = MaterialRequest.RemarkDetail_Delete(Convert.ToInt32(objMaterialRequest.Detail_ID), objMaterialRequest.UserName, "")
            Return "{""Result"":""Success""}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function
End Class
