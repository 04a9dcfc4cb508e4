' Serves a report-selection page and the script endpoints behind it. On first load the page fills
' a repeater of report groups, primes the date boxes and disables the dependent bill and revision
' lists; clicking a group runs LoadGroup, which binds that group's reports and bolds the chosen
' group. The shared WebMethod functions are page methods called from client script: most fetch a
' DataTable from a data-layer class and wrap it in a hand-built JSON envelope whose Result is
' Success or Error. excel and excelAll page through a report DataSet, write one spreadsheet per
' page and return the Temp/ paths as a serialized ExportExcelResponse. Session username and
' CompName and SessionManager.GUID are the state shared across these paths; page-event failures go
' to ExceptionHandler, while web-method failures are returned to the caller instead of thrown.
Imports System.Data
Imports BusinessLogicLayer.ContractingReportBL
Imports System.Text
Imports System.Configuration
Imports BusinessLogicLayer
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json

Partial Class ReportsbyCategory
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Instance fields are created with each page object; the Shared web methods below cannot reach
    ''' instance members, so each of them builds its own data-layer objects instead.
    ''' </summary>
    Private oblSearchBl As New SearchBL()
    Dim objReportsDL As New DataAccessLayer.ReportsDL()

#Region "Page Events"
    ''' <summary>
    ''' The base Page_Load runs first so PageBase setup is done before this page touches controls.
    ''' Everything else here happens only on the first GET; on postbacks the controls keep their
    ''' values from view state and the form.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)

        Try
            If Not IsPostBack Then

                ' Adds the HTML multiple attribute to the rendered elements so the browser lets
                ' the user pick several entries. It only changes the markup; the server-side
                ' controls are not reconfigured by it.
                ProjectCheckList.Attributes.Add("multiple", "multiple")
                ddlCategoryid.Attributes.Add("multiple", "multiple")
                ' Must run inside the IsPostBack guard, because rebinding the group repeater on
                ' every postback would rebuild its items and drop the state LoadGroup depends on.
                SetPageDefault()
                ' Exposes SessionManager.GUID to client-side script through a hidden field; the
                ' server-side export methods read the same GUID from SessionManager directly
                ' rather than from this field.
                hdGUID.Value = SessionManager.GUID
                ' These cascading lists start disabled on first load, and no method in this class
                ' sets Enabled back to True.
                ddlRABillNo.Enabled = False
                ddlWORevNo.Enabled = False
                ddlMWCBill.Enabled = False
                ddlExecutedBy.Enabled = False
                ' Default date window runs from 20 days before now to one day after now, a 21-day
                ' span that includes today. Format uses .NET custom formatting, so the slashes in
                ' "dd/MM/yyyy" become the current culture's date separator.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-20), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy")
            End If
        Catch ex As Exception
            ' Collects the user and company from session for the log entry. ExceptionHandler also
            ' prepends "User=", so the final logged text contains the user name twice.
            Dim _errorStr As New StringBuilder
            _errorStr.Append("User=" & Session("username"))
            _errorStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, _errorStr.ToString)
        End Try
    End Sub

#End Region

#Region "Method"
    ''' <summary>
    ''' Central logger for page-event failures. It builds "User=&lt;name&gt;" plus "; Additional
    ''' Info=&lt;text&gt;" when extra text is given, and hands it to Services.ErrorHandlingService
    ''' together with the exception. If building or sending the log throws, including when
    ''' strAdditionalInfo is Nothing and .Length fails, the inner catch writes a red error heading
    ''' and the full exception text straight into the page response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try

            Dim _errorStr As New StringBuilder
            _errorStr.Append("User=" & Session("username"))

            ' An empty string skips the Additional Info part, so callers can pass "" when they
            ' have nothing to add.
            If strAdditionalInfo.Length > 0 Then
                _errorStr.Append("; Additional Info=" & strAdditionalInfo)
            End If

            ' The page label and the user text are joined with no separator, for example "Report
            ' By Catogory.aspxUser=u1; Additional Info=User=u1; Comp=c1" when called from
            ' Page_Load.
            Services.ErrorHandlingService(ex, "Report By Catogory.aspx" + _errorStr.ToString())
        Catch exc As Exception
            ' Last-resort output when logging itself failed. exc.ToString includes the type,
            ' message and stack trace, and all of it goes into the HTML the user sees.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exc.ToString)
        End Try
    End Sub

#End Region

#Region "Webmethod"

    ''' <summary>
    ''' Page method returning work-order revisions for a project and work order. Only the payload is
    ''' serialized by Json.NET; the surrounding object is literal text, giving
    ''' {"Result":"Success","Data":[...]} where a DataTable becomes an array of row objects. Because
    ''' the method returns a string under a JSON response format, ASP.NET AJAX wraps it again as
    ''' {"d":"..."}, so the client has to parse d a second time.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GETWoRevision(ProjNO As Integer, WONO As Integer) As String

        Try
            Dim objRABillDL As New DataAccessLayer.RABillDL
            Dim objWoList As DataTable
            ' RABillDL is used here, while most other lookups in this class go through ReportsDL.
            objWoList = objRABillDL.GetWORevisionNo(ProjNO, WONO)

            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objWoList) & "}"
        Catch ex As Exception
            ' ex.Message is passed through JsonConvert so quotes and backslashes in it are escaped
            ' and the envelope stays valid JSON, for example
            ' {"Result":"Error","ErrorDesc":"Timeout \"x\""}.
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the bills tied to one work order, using the same Success/Error envelope as the other
    ''' lookups.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetMWCBillNo(WONO As Integer) As String
        Try
            Dim objRABillDL As New DataAccessLayer.ReportsDL
            Dim objWoList As DataTable

            objWoList = objRABillDL.GetMWCBills(WONO)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objWoList) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function


    ''' <summary>
    ''' Returns the full supplier table with no filter argument.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetSupplier() As String
        Try
            Dim objRABillDL As New DataAccessLayer.ReportsDL
            ' The empty DataTable created here is replaced by the table returned from
            ' GetAllSuppliers on the next step.
            Dim objWoList As New DataTable()

            objWoList = objRABillDL.GetAllSuppliers()
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objWoList) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Calls the same GetAllSuppliers query as GetSupplier, so both methods return the same JSON
    ''' for the same data.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetMenu() As String
        Try
            Dim objRABillDL As New DataAccessLayer.ReportsDL
            Dim objWoList As New DataTable()

            objWoList = objRABillDL.GetAllSuppliers()
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objWoList) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns a single number rather than a table. It asks GetVoucherAmount for key 0 and reads
    ''' the "amount" column of the first row only.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetVoucherAmt() As String
        Try
            Dim ApprovedAdvanceAmount As Double = 0.0
            Dim objWODL As New DataAccessLayer.ReportsDL
            Dim objVoucher As DataTable
            objVoucher = objWODL.GetVoucherAmount(0)

            ' No rows, a blank amount or a database null (whose ToString is "") all leave the
            ' result at 0.0. For an amount of "1250.5" the reply is
            ' {"Result":"Success","Advance":1250.5}; the string is parsed with the current
            ' culture's number format.
            If objVoucher.Rows.Count > 0 Then
                If objVoucher.Rows(0).Item("amount").ToString() <> "" Then
                    ApprovedAdvanceAmount = Convert.ToDouble(objVoucher.Rows(0).Item("amount").ToString())
                End If
            End If

            Return "{""Result"":""Success"",""Advance"":" & JsonConvert.SerializeObject(ApprovedAdvanceAmount) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    ''' <summary>
    ''' Returns both the original and the revised value of one work order in one object:
    ''' {"Result":"Success","WoOriginal":&lt;n&gt;,"WORevisionValue":&lt;n&gt;}.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetWoriginal(ByVal WoNo As Integer) As String
        Try
            Dim objRaBill As New DataAccessLayer.ReportsDL
            Dim dblRevisionvalue As Double
            Dim dblOriginalvalue As Double

            ' Each lookup must return at least one row with a non-null value. An empty table makes
            ' Rows(0) throw and a null makes CDbl throw, and either case comes back as the Error
            ' envelope instead of a partial result.
            dblOriginalvalue = CDbl(objRaBill.GetWOOriginalValue(WoNo).Rows(0).Item("OriginalValue"))
            dblRevisionvalue = CDbl(objRaBill.GetWORevisionValue(WoNo).Rows(0).Item("RevisionValue"))

            Return "{""Result"":""Success"",""WoOriginal"":" & JsonConvert.SerializeObject(dblOriginalvalue) & ",""WORevisionValue"":" & JsonConvert.SerializeObject(dblRevisionvalue) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Runs the WPC report step for a project, work order and RA bill, passing the session's
    ''' username and company, then echoes those two session values back so the caller can see which
    ''' identity was used.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function InsertWPCReport(ProjNo As Integer, WONO As Integer, RabillNo As Integer) As String
        Try
            Dim objRABillDL As New DataAccessLayer.ReportsDL()
            ' Session values are Object and go to WPCReport as they are; a missing key passes
            ' Nothing.
            objRABillDL.WPCReport(ProjNo, WONO, RabillNo, System.Web.HttpContext.Current.Session("username"), System.Web.HttpContext.Current.Session("CompName"))

            ' The echoed values are serialized individually, so a missing session entry appears as
            ' null in the reply.
            Return "{""Result"":""Success"",""Uname"":" & JsonConvert.SerializeObject(System.Web.HttpContext.Current.Session("username")) & ",""CompName"":" & JsonConvert.SerializeObject(System.Web.HttpContext.Current.Session("CompName")) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the rate libraries for the current session, keyed by SessionManager.GUID.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetLibraryList() As String
        Try
            Dim objRateMasterDL As New DataAccessLayer.RateMasterDL
            Dim objLibList As New DataTable

            objLibList = objRateMasterDL.GetLibraryList(SessionManager.GUID)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objLibList) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the contractor categories of one library. The local objReportsDL is separate from
    ''' the instance field of the same name, which a Shared method cannot use.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetContCat(LibNo As Integer) As String
        Try
            Dim objReportsDL As New DataAccessLayer.ReportsDL
            Dim objCat As DataTable

            objCat = objReportsDL.GetCategoryListLibWise(LibNo)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objCat) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Decides whether reports are opened through an external reporting URL. When the
    ''' IsExeceedReportLimit setting is true it returns Code "1" and the ReportingUrl setting
    ''' followed by the encrypted request string; otherwise it returns Code "0" with an empty Data
    ''' string.
    ''' </summary>
    <System.Web.Services.WebMethod()> <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function printAll(URLstring As String) As String

        Try
            Dim objURL As New URLMessage


            ' VB And evaluates both sides. This is harmless for a missing key because
            ' Convert.ToBoolean returns False for a null string, but a value other than true or
            ' false throws FormatException, which comes back as the Error envelope.
            If (ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing) And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                Dim encrStr = objURL.Encrypt(URLstring)

                ' Requires the ReportingUrl setting when the flag is on; a missing key makes
                ' .ToString throw, and the caller gets the Error envelope.
                Dim Reporturl As String = ConfigurationManager.AppSettings("ReportingUrl").ToString()

                ' Joined with no separator, so ReportingUrl must already end where the encrypted
                ' text belongs, for example a base ending in "?q=" followed by the token.
                Dim str As String = Reporturl + encrStr
                Return "{""Result"":""Success"",""Code"":""1"",""Data"":" & JsonConvert.SerializeObject(str) & "}"
            End If
            ' Data is the literal empty string here rather than serialized output; the reply is
            ' {"Result":"Success","Code":"0","Data":""}.
            Return "{""Result"":""Success"",""Code"":""0"",""Data"":""" & String.Empty & """}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"

        End Try
    End Function
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <System.Web.Services.WebMethod(EnableSession:=True)>
    Public Shared Function excelAll() As String

        ' Created outside the Try so both the normal path and the catch fill the same object, and
        ' it is always serialized at the end.
        Dim response As New ExportExcelResponse

        Try
            Dim exportlist As New List(Of ExportExcelFileList)
            Dim blnSuccess As Boolean = False
            Dim Contractorlist As DataSet
            Dim ContractorDL As New DataAccessLayer.ContractorDL()
            Dim PageNo As Integer = 1
            ' Page 1 is fetched first to learn the page count. The DataSet layout this code
            ' depends on: Tables(0) row 0 carries Total_Pages, ReportFileName and LogoFilePath,
            ' and Tables(2) holds the data rows. A set with fewer than three tables throws on
            ' Tables(2) and ends in the catch.
            Contractorlist = ContractorDL.ExpRpt_ContractorsList(Sessionmanager.guid, PageNo)

            ' Only an existing, non-empty Tables(2) counts as data; otherwise the reply is "No
            ' Record" with IsSuccess False and no file is written.
            If Not Contractorlist.Tables(2) Is Nothing AndAlso Contractorlist.Tables(2).Rows.Count > 0 Then

                ' The text value is converted to Integer implicitly, so "3" gives 3 and a
                ' non-numeric value throws into the catch.
                Dim TotalPage As Integer = Contractorlist.Tables(0).Rows(0)("Total_Pages").ToString()
                Dim expotxlist As New ExportExcelFileList
                Dim Result As New ArrayList
                Dim fileUploadNm As String
                ' One tick stamp is shared by every page of this export so the files of one run
                ' have a common name stem; two exports started in the same tick would produce the
                ' same names.
                fileUploadNm = System.DateTime.Now.Ticks.ToString()

                If TotalPage = 1 Then
                    ' The file name is ReportFileName, then the tick stamp, then "_" and the page
                    ' number padded to five digits: "Rpt" with stamp 123 on page 1 gives
                    ' "Rpt123_00001". Result(0) is the success flag and Result(1) the produced
                    ' file name.
                    Result = CustomSpreadsheetService.CreateExcelDocument(Contractorlist, Contractorlist.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), Contractorlist.Tables(0).Rows(0)("LogoFilePath").ToString())

                    If Result(0) = True Then
                        blnSuccess = True
                        ' The path is relative to the site and points into the Temp folder where
                        ' the spreadsheet service is expected to place the file.
                        expotxlist.FileNmae = "Temp/" & Result(1)
                        exportlist.Add(expotxlist)
                    Else
                        blnSuccess = False

                    End If

                Else

                    ' Loops 0 to TotalPage-1 but requests PageNo+1, so pages 1..TotalPage are
                    ' fetched, page 1 a second time. If TotalPage is 0 or less the loop never
                    ' runs, blnSuccess stays False and the reply fails with no message.
                    For PageNo = 0 To TotalPage - 1
                        expotxlist = New ExportExcelFileList
                        Contractorlist = ContractorDL.ExpRpt_ContractorsList(Sessionmanager.guid, PageNo + 1)
                        ' In this method the spreadsheet is written before the Tables(2) check
                        ' below, so a page with no data rows still causes a file to be created; it
                        ' is just not added to the list.
                        Result = CustomSpreadsheetService.CreateExcelDocument(Contractorlist, Contractorlist.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), Contractorlist.Tables(0).Rows(0)("LogoFilePath").ToString())

                        ' A page with no data rows leaves blnSuccess as it was. If pages 1 and 2
                        ' succeed and page 3 is empty, the export still reports success with two
                        ' files.
                        If Not Contractorlist.Tables(2) Is Nothing AndAlso Contractorlist.Tables(2).Rows.Count > 0 Then
                            If Result(0) = True Then
                                blnSuccess = True

                                expotxlist.FileNmae = "Temp/" & Result(1)
                                exportlist.Add(expotxlist)
                            Else
                                blnSuccess = False
                                ' The first failed page stops the loop. Files from earlier pages
                                ' remain in exportlist, but since blnSuccess is now False they are
                                ' not returned.
                                Exit For

                            End If
                        End If
                    Next PageNo

                End If
                ' The list is attached only on overall success; on failure this method sets no
                ' ClientMessage, so the client sees IsSuccess False with a null message.
                If blnSuccess Then

                    response.IsSuccess = True
                    response.ExportExcelFileList = exportlist
                Else
                    response.IsSuccess = False

                End If
            Else
                response.ClientMessage = "No Record"
                response.IsSuccess = False
            End If


        Catch ex As Exception
            ' Any exception, including missing tables or columns, becomes IsSuccess False with the
            ' exception message as ClientMessage.
            response.IsSuccess = False
            response.ClientMessage = ex.Message.ToString()

        End Try

        ' Serialized by hand and returned as a string, so with the JSON response format the client
        ' receives it inside the "d" wrapper and must parse it again.
        Dim json As String = JsonConvert.SerializeObject(response)
        Return json
    End Function

    ''' <summary>
    ''' Single export entry point for the category reports, dispatched on ReportName. Each branch
    ''' follows the excelAll pattern: fetch page 1, check Tables(2), read Total_Pages, write one
    ''' spreadsheet per page and return the Temp/ paths. Unlike excelAll, a failed page puts
    ''' Result(2) from the spreadsheet service into ClientMessage. Each branch reads only the
    ''' parameters its data method needs.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <System.Web.Services.WebMethod(EnableSession:=True)>
    Public Shared Function excel(ByVal ReportName As String, ByVal Category_Code As String,
                                 ByVal ProjectName As String, ByVal WO_No As String, ByVal ProjNo As String, ByVal Revision As String,
                                 ByVal RA_billNo As String, ByVal FromDate As String, ByVal ToDate As String, ByVal contno As String) As String

        ' A ReportName that matches no branch skips every block, so the reply keeps the defaults:
        ' IsSuccess False and a null ClientMessage.
        Dim response As New ExportExcelResponse

        Try
            Dim ContractorDL As New DataAccessLayer.ContractorDL()
            Dim ReportDL As New DataAccessLayer.ReportsDL()
            ' Contractor list filtered by Category_Code for the session GUID.
            If ReportName = "Contractors_List_Category" Then
                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim Contractorlist As DataSet
                Dim PageNo As Integer = 1
                Contractorlist = ContractorDL.ExpRpt_ContractorsListCategory(SessionManager.GUID, Category_Code, PageNo)

                ' Empty or missing data on page 1 ends this branch with "No Record" and no files.
                If Not Contractorlist.Tables(2) Is Nothing AndAlso Contractorlist.Tables(2).Rows.Count > 0 Then

                    ' Total_Pages from row 0 of Tables(0) drives the single-page or multi-page
                    ' path; text is converted implicitly, so a non-numeric value throws into the
                    ' catch.
                    Dim TotalPage As Integer = Contractorlist.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    ' With exactly one page the page-1 DataSet already in hand is written
                    ' directly, without a second fetch.
                    If TotalPage = 1 Then
                        Result = CustomSpreadsheetService.CreateExcelDocument(Contractorlist, Contractorlist.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), Contractorlist.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            ' On failure Result(2) becomes the client message, so the spreadsheet
                            ' service's third element is the text shown to the user.
                            Result_FileName = Result(2)
                        End If

                    Else

                        ' Requests pages 1..TotalPage by passing PageNo+1; page 1 is fetched again
                        ' here rather than reused.
                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            Contractorlist = ContractorDL.ExpRpt_ContractorsListCategory(SessionManager.GUID, Category_Code, PageNo + 1)
                            ' Here the data check comes before the write, so an empty page
                            ' produces no file and leaves blnSuccess unchanged.
                            If Not Contractorlist.Tables(2) Is Nothing AndAlso Contractorlist.Tables(2).Rows.Count > 0 Then
                                Result = CustomSpreadsheetService.CreateExcelDocument(Contractorlist, Contractorlist.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), Contractorlist.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    ' Stops at the first failed page and reports that page's
                                    ' message; files written for earlier pages are not returned.
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    ' blnSuccess reflects the last page that had data, so a run where every page
                    ' after page 1 was empty still returns page 1's file.
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName

                    End If
                Else
                    ' Reached when page 1 has no data rows, whatever the page count says.
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If

            ElseIf ReportName = "Labour_Summary_WOwise" Then
                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim LabSummWOList As DataSet
                Dim PageNo As Integer = 1
                ' Work-order-wise labour summary keyed by WO_No, ProjNo and Revision, fetched
                ' through ReportsDL.
                LabSummWOList = ReportDL.ExpRpt_LabSummWOwise(WO_No, ProjNo, Revision, PageNo)

                ' Same page-1 data gate as the other branches; no rows gives "No Record".
                If Not LabSummWOList.Tables(2) Is Nothing AndAlso LabSummWOList.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = LabSummWOList.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()
                    ' A single page writes the already fetched set with suffix "_00001".
                    If TotalPage = 1 Then
                        Result = CustomSpreadsheetService.CreateExcelDocument(LabSummWOList, LabSummWOList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), LabSummWOList.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        ' Multi-page loop for this report; each iteration refetches with the same
                        ' WO_No, ProjNo and Revision and the next page number.
                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList

                            ' The page number is the only argument that changes between
                            ' iterations, so all pages come from one consistent filter.
                            LabSummWOList = ReportDL.ExpRpt_LabSummWOwise(WO_No, ProjNo, Revision, PageNo + 1)
                            If Not LabSummWOList.Tables(2) Is Nothing AndAlso LabSummWOList.Tables(2).Rows.Count > 0 Then
                                Result = CustomSpreadsheetService.CreateExcelDocument(LabSummWOList, LabSummWOList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), LabSummWOList.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        ' Carries the failing page's Result(2) text to the client.
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If

            ElseIf ReportName = "Labour_Summary" Then
                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim LabSummList As DataSet
                Dim PageNo As Integer = 1
                ' General labour summary keyed by WO_No and ProjNo, fetched through ContractorDL
                ' rather than ReportsDL.
                LabSummList = ContractorDL.ExpRpt_LabSummary(WO_No, ProjNo, PageNo)

                If Not LabSummList.Tables(2) Is Nothing AndAlso LabSummList.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = LabSummList.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then
                        ' The file name stem comes from the report's own ReportFileName column, so
                        ' each report type names its files independently of ReportName.
                        Result = CustomSpreadsheetService.CreateExcelDocument(LabSummList, LabSummList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), LabSummList.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else

                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If
                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Pages 1..TotalPage of the labour summary, one spreadsheet each,
                            ' stopping at the first failure.
                            LabSummList = ContractorDL.ExpRpt_LabSummary(WO_No, ProjNo, PageNo + 1)
                            If Not LabSummList.Tables(2) Is Nothing AndAlso LabSummList.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(LabSummList, LabSummList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), LabSummList.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "Labour_Summary_RABillwise" Then
                ' Before the export starts, this branch requires a work-order original value and
                ' revision value for WO_No. If either lookup returns no rows or a null, the
                ' exception ends the whole request in the catch with its message.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim LabSummRABillList As DataSet
                Dim PageNo As Integer = 1
                ' RA-bill-wise labour summary keyed only by RA_billNo and the page number.
                LabSummRABillList = ReportDL.ExpRpt_LabSummRABillwise(RA_billNo, PageNo)

                If Not LabSummRABillList.Tables(2) Is Nothing AndAlso LabSummRABillList.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = LabSummRABillList.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then
                        Result = CustomSpreadsheetService.CreateExcelDocument(LabSummRABillList, LabSummRABillList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), LabSummRABillList.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Each later page is fetched with the same RA_billNo, so the loop
                            ' covers one bill across pages.
                            LabSummRABillList = ReportDL.ExpRpt_LabSummRABillwise(RA_billNo, PageNo + 1)
                            If Not LabSummRABillList.Tables(2) Is Nothing AndAlso LabSummRABillList.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(LabSummRABillList, LabSummRABillList.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), LabSummRABillList.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "PaymentSummery" Then
                ' Same work-order lookups as the RA-bill branch; an unknown WO_No fails the
                ' request before any data is fetched.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim RABillPaymentSummery As DataSet
                Dim PageNo As Integer = 1
                ' Payment summary filtered by the FromDate..ToDate range, contno and ProjNo; the
                ' dates pass through as the strings the client sent.
                RABillPaymentSummery = ReportDL.ExpRpt_RABillPaySumm(FromDate, ToDate, contno, ProjNo, PageNo)

                If Not RABillPaymentSummery.Tables(2) Is Nothing AndAlso RABillPaymentSummery.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = RABillPaymentSummery.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then
                        Result = CustomSpreadsheetService.CreateExcelDocument(RABillPaymentSummery, RABillPaymentSummery.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), RABillPaymentSummery.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Refetches each page with the same date range and filters so all
                            ' files describe one query.
                            RABillPaymentSummery = ReportDL.ExpRpt_RABillPaySumm(FromDate, ToDate, contno, ProjNo, PageNo + 1)
                            If Not RABillPaymentSummery.Tables(2) Is Nothing AndAlso RABillPaymentSummery.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(RABillPaymentSummery, RABillPaymentSummery.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), RABillPaymentSummery.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "PaymentDetail" Then
                ' Payment detail also requires the work-order value lookups to succeed before
                ' exporting.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim RABillPaymentDetail As DataSet
                Dim PageNo As Integer = 1

                ' Payment detail uses the same four filters as the payment summary, differing only
                ' in the data method called.
                RABillPaymentDetail = ReportDL.ExpRpt_RABillPayDet(FromDate, ToDate, contno, ProjNo, PageNo)

                If Not RABillPaymentDetail.Tables(2) Is Nothing AndAlso RABillPaymentDetail.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = RABillPaymentDetail.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then

                        Result = CustomSpreadsheetService.CreateExcelDocument(RABillPaymentDetail, RABillPaymentDetail.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), RABillPaymentDetail.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Per-page fetch for payment detail, pages 1..TotalPage.
                            RABillPaymentDetail = ReportDL.ExpRpt_RABillPayDet(FromDate, ToDate, contno, ProjNo, PageNo + 1)
                            If Not RABillPaymentDetail.Tables(2) Is Nothing AndAlso RABillPaymentDetail.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(RABillPaymentDetail, RABillPaymentDetail.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), RABillPaymentDetail.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "DateTracking" Then
                ' The date-tracking export likewise depends on the two work-order value lookups
                ' succeeding first.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim DateTracking As DataSet
                Dim PageNo As Integer = 1
                ' Date tracking for RA bills, filtered by date range, contno and ProjNo.
                DateTracking = ReportDL.ExpRpt_RABillDateTracking(FromDate, ToDate, contno, ProjNo, PageNo)

                If Not DateTracking.Tables(2) Is Nothing AndAlso DateTracking.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = DateTracking.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then

                        Result = CustomSpreadsheetService.CreateExcelDocument(DateTracking, DateTracking.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), DateTracking.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Per-page fetch for date tracking; a page without data rows is
                            ' skipped without a file.
                            DateTracking = ReportDL.ExpRpt_RABillDateTracking(FromDate, ToDate, contno, ProjNo, PageNo + 1)
                            If Not DateTracking.Tables(2) Is Nothing AndAlso DateTracking.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(DateTracking, DateTracking.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), DateTracking.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "AgingDetails" Then
                ' The aging-details export also fails early if the work-order value lookups find
                ' nothing for WO_No.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim AgingDetails As DataSet
                Dim PageNo As Integer = 1
                ' Aging details for RA bill payments over the given date range, contractor and
                ' project.
                AgingDetails = ReportDL.ExpRpt_RABillPayAgingDetails(FromDate, ToDate, contno, ProjNo, PageNo)

                If Not AgingDetails.Tables(2) Is Nothing AndAlso AgingDetails.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = AgingDetails.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()

                    If TotalPage = 1 Then

                        Result = CustomSpreadsheetService.CreateExcelDocument(AgingDetails, AgingDetails.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), AgingDetails.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Per-page fetch for aging details, pages 1..TotalPage.
                            AgingDetails = ReportDL.ExpRpt_RABillPayAgingDetails(FromDate, ToDate, contno, ProjNo, PageNo + 1)
                            If Not AgingDetails.Tables(2) Is Nothing AndAlso AgingDetails.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(AgingDetails, AgingDetails.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), AgingDetails.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If


            ElseIf ReportName = "AgingSummery" Then
                ' The aging summary runs the same work-order lookups before exporting.
                Dim dblOriginalvalue As Double = CDbl(ReportDL.GetWOOriginalValue(WO_No).Rows(0).Item("OriginalValue"))
                Dim dblRevisionvalue As Double = CDbl(ReportDL.GetWORevisionValue(WO_No).Rows(0).Item("RevisionValue"))

                Dim exportlist As New List(Of ExportExcelFileList)
                Dim Result_FileName As String = ""
                Dim blnSuccess As Boolean = False
                Dim AgingSummery As DataSet
                Dim PageNo As Integer = 1
                ' Aging summary uses the same four filters as aging details, with a different data
                ' method.
                AgingSummery = ReportDL.ExpRpt_RABillPayAgingSummery(FromDate, ToDate, contno, ProjNo, PageNo)

                If Not AgingSummery.Tables(2) Is Nothing AndAlso AgingSummery.Tables(2).Rows.Count > 0 Then

                    Dim TotalPage As Integer = AgingSummery.Tables(0).Rows(0)("Total_Pages").ToString()
                    Dim expotxlist As New ExportExcelFileList
                    Dim Result As New ArrayList
                    Dim fileUploadNm As String
                    fileUploadNm = System.DateTime.Now.Ticks.ToString()
                    If TotalPage = 1 Then

                        Result = CustomSpreadsheetService.CreateExcelDocument(AgingSummery, AgingSummery.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & PageNo.ToString("D5"), AgingSummery.Tables(0).Rows(0)("LogoFilePath").ToString())
                        If Result(0) = True Then
                            blnSuccess = True
                            expotxlist.FileNmae = "Temp/" & Result(1)
                            exportlist.Add(expotxlist)
                        Else
                            blnSuccess = False
                            Result_FileName = Result(2)
                        End If

                    Else

                        For PageNo = 0 To TotalPage - 1
                            expotxlist = New ExportExcelFileList
                            ' Per-page fetch for the aging summary; the first failed page ends the
                            ' loop.
                            AgingSummery = ReportDL.ExpRpt_RABillPayAgingSummery(FromDate, ToDate, contno, ProjNo, PageNo + 1)
                            If Not AgingSummery.Tables(2) Is Nothing AndAlso AgingSummery.Tables(2).Rows.Count > 0 Then

                                Result = CustomSpreadsheetService.CreateExcelDocument(AgingSummery, AgingSummery.Tables(0).Rows(0)("ReportFileName").ToString() & fileUploadNm & "_" & (PageNo + 1).ToString("D5"), AgingSummery.Tables(0).Rows(0)("LogoFilePath").ToString())
                                If Result(0) = True Then
                                    blnSuccess = True

                                    expotxlist.FileNmae = "Temp/" & Result(1)
                                    exportlist.Add(expotxlist)
                                Else
                                    blnSuccess = False
                                    Result_FileName = Result(2)
                                    Exit For
                                End If
                            End If
                        Next PageNo

                    End If
                    If blnSuccess Then

                        response.IsSuccess = True
                        response.ExportExcelFileList = exportlist
                    Else
                        response.IsSuccess = False
                        response.ClientMessage = Result_FileName
                    End If
                Else
                    response.ClientMessage = "No Record"
                    response.IsSuccess = False
                End If
            End If


        Catch ex As Exception
            ' Any exception in any branch, including the early work-order lookups and missing
            ' tables or columns, becomes IsSuccess False with the exception message.
            response.IsSuccess = False
            response.ClientMessage = ex.Message
        End Try


        ' Serialized the same way as in excelAll, so the client handles both exports with one
        ' response shape.
        Dim json As String = JsonConvert.SerializeObject(response)
        Return json
    End Function

    ''' <summary>
    ''' Reply object for the export methods. Json.NET writes each public property, so the client
    ''' always receives all five keys; properties not assigned by a given path appear as null, false
    ''' or 0.
    ''' </summary>
    Public Class ExportExcelResponse

        Public Property IsSuccess As Boolean
        Public Property ClientMessage As String
        Public Property Result As String
        ''' <summary>
        ''' Set only when an export succeeds; on failure it serializes as null rather than an empty
        ''' array.
        ''' </summary>
        Public Property ExportExcelFileList As List(Of ExportExcelFileList)
        Public Property TotalPages As Integer
    End Class


    ''' <summary>
    ''' One entry per written spreadsheet. The property name is the JSON key the client reads, so
    ''' renaming it changes the reply format.
    ''' </summary>
    Public Class ExportExcelFileList
        Public Property FileNmae As String
    End Class

    ''' <summary>
    ''' Returns approved RA bills for a project and work order, filtered by ExecuteBy, through
    ''' AdvanceAndDebitDL, in the usual Success/Error envelope.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GETApprovedRAbillNo(ProjNo As Integer, WONO As Integer, ExecuteBy As Integer) As String
        Try
            Dim objAddvanceDebitDL As New DataAccessLayer.AdvanceAndDebitDL
            Dim objRABillDL As New DataAccessLayer.RABillDL
            Dim objApprovedWoList As DataTable
            objApprovedWoList = objAddvanceDebitDL.GetApprovedRABills(ProjNo, WONO, ExecuteBy)

            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(objApprovedWoList) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
#End Region

#Region "page Method"
    ''' <summary>
    ''' Shows a browser alert after the page renders by registering a script that calls a swal
    ''' function expected on the client page, with the ModuleName setting as the title and
    ''' MessageType as the type.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim moduleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' Prepares the text for the single-quoted script string: backslashes are doubled, line
        ' breaks removed and single quotes dropped, so "Can't save" followed by a new line and
        ' "now" becomes "Cant savenow".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)


        Dim appAlertMsg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", moduleName, Message, MessageType)
        Dim cstext As New StringBuilder()
        cstext.Append("<script language='javascript'>")
        cstext.Append(appAlertMsg)
        cstext.Append("</script>")

        ' The script tags are already added above, so addScriptTags is False. The key "ajax" is
        ' fixed, and ScriptManager keeps only the first script registered under the same type and
        ' key in one request, so a second ShowMessage in the same request is ignored.
        ScriptManager.RegisterStartupScript(Me, [GetType](), "ajax", cstext.ToString(), False)

    End Sub
    ''' <summary>
    ''' Loads the report groups into the dtlistGrp repeater, called only on the first load from
    ''' Page_Load. The arguments 6 and "0" are passed to ReportGroup_Get as they stand.
    ''' </summary>
    Protected Sub SetPageDefault()
        Try

            Dim oblreport As New BusinessLogicLayer.ContractingReportBL()
            Dim dtReport_Grp As New DataTable()
            Dim dtReport_Master As New DataTable()
            dtReport_Grp = oblreport.ReportGroup_Get(6, "0")
            ' Binds only when groups exist; with no rows the repeater is left unbound and renders
            ' no items.
            If dtReport_Grp.Rows.Count > 0 Then
                dtlistGrp.DataSource = dtReport_Grp
                dtlistGrp.DataBind()
            End If

        Catch ex As Exception
            Dim _errorStr As New StringBuilder
            _errorStr.Append("User=" & Session("username"))
            _errorStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, _errorStr.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Click handler for the anchor inside each group repeater item. It finds the item's hidden
    ''' group id, binds that group's reports into dlistReport, clears the selected report name and
    ''' bolds the clicked group's label. If sender is not an HtmlAnchor, TryCast yields Nothing, the
    ''' NamingContainer access throws and the error is logged.
    ''' </summary>
    Protected Sub LoadGroup(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim oblreport As New BusinessLogicLayer.ContractingReportBL()
            Dim dtReport_Grp As New DataTable()
            Dim dtReport_Master As New DataTable()
            Dim anchurl = TryCast(sender, HtmlControls.HtmlAnchor)
            Dim rpt_txt As HtmlControls.HtmlGenericControl
            Dim Litxt As System.Web.UI.WebControls.Label
            Dim item As RepeaterItem = TryCast(anchurl.NamingContainer, RepeaterItem)
            ' The group id travels in the hidden field hdfgrdId of the same repeater item; an
            ' empty or non-numeric value makes Convert.ToInt32 throw, which is logged.
            Dim GrpId As HiddenField = TryCast(item.FindControl("hdfgrdId"), HiddenField)
            dtReport_Master = oblreport.Report_Master_Get(Convert.ToInt32(GrpId.Value))
            ' With no reports for the group, dlistReport is not rebound and keeps showing the
            ' previously bound list.
            If dtReport_Master.Rows.Count > 0 Then
                dlistReport.DataSource = dtReport_Master
                dlistReport.DataBind()
            End If
            ' Clears the previously chosen report name so no report appears selected after
            ' switching groups.
            lblreportName.Text = ""

            Dim v As Integer
            Dim hd_cId As HiddenField
            ' Walks every group item and compares its hidden id with the clicked one as strings; a
            ' match sets the label's Style attribute to bold, every other label is set to normal,
            ' so exactly one group stands out.
            For v = 0 To (dtlistGrp.Items.Count - 1)
                hd_cId = TryCast((dtlistGrp.Items(v).FindControl("hdfgrdId")), System.Web.UI.WebControls.HiddenField)
                rpt_txt = TryCast((dtlistGrp.Items(v).FindControl("ligrp")), HtmlControls.HtmlGenericControl)
                Litxt = TryCast((dtlistGrp.Items(v).FindControl("lblgrp")), System.Web.UI.WebControls.Label)


                ' The comparison is by exact text, so ids must be written identically in each
                ' item, for example "3" does not match "03".
                If GrpId.Value = hd_cId.Value Then
                    Litxt.Attributes.Add("Style", "font-weight:bold")
                Else
                    Litxt.Attributes.Add("Style", "font-weight:normal")
                End If
            Next

        Catch ex As Exception
            ' Same logging path as Page_Load; the page continues without the report list update.
            Dim _errorStr As New StringBuilder
            _errorStr.Append("User=" & Session("username"))
            _errorStr.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, _errorStr.ToString)

        End Try
    End Sub

#End Region

End Class
