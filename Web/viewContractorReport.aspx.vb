' Shows one of several Crystal Reports in a web viewer, picking the .rpt file by the FileName
' query-string key and filling its selection formula, formula fields and parameters from other
' query-string values. Control runs Page_Load → DisplayReport → ShowReport: DisplayReport loads
' and configures the page-level ReportDocument, and ShowReport points each main-report table at
' the database named in appSettings before binding the viewer. The Unload handler closes and
' disposes that same document, so it lives for exactly one request. Failures at each stage are
' caught and passed to ExceptionHandler along with the session user and company.
Imports System.Configuration
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web

''' <summary>
''' Implements IRequiresSessionState so the Session("username") and Session("CompName") values used
''' in every Catch block can be read.
''' </summary>
Public Class ViewContractorReport
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Receives the text returned by Services.ErrorHandlingService; it is where errors show up
    ''' unless that service call itself throws.
    ''' </summary>
    Protected WithEvents lblMessage As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Gets its ReportSource in ShowReport; the two aging cases also assign parameter values to it
    ''' directly instead of to the document.
    ''' </summary>
    Protected WithEvents CrystalReportViewer1 As CrystalReportViewer
    Protected WithEvents hdParentPage As System.Web.UI.HtmlControls.HtmlInputHidden

#Region "Variables"
    ''' <summary>
    ''' A single ReportDocument per page instance, created with the page. Every DisplayReport branch
    ''' loads into it, ShowReport binds it, and Unload closes and disposes it, so nothing may touch
    ''' it after Unload.
    ''' </summary>
    Dim objReportDocument As ReportDocument = New ReportDocument()
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds one ConnectionInfo from appSettings and applies it to every table in
    ''' rptDoc.Database.Tables, then binds the viewer. The loop covers only the main report's table
    ''' collection. Any failure, such as a missing setting, is logged through ExceptionHandler
    ''' rather than thrown to the caller.
    ''' </summary>
    Private Sub ShowReport(ByVal rptDoc As ReportDocument)
        Try
            Dim crConInfo As New CrystalDecisions.Shared.ConnectionInfo
            Dim crTables As Tables
            Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
            Dim crTableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo

            ' If an appSettings key is missing, AppSettings returns Nothing and .ToString() throws
            ' a NullReferenceException, which the Catch below reports.
            crConInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString()
            crConInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceName").ToString()
            ' VB's string-to-Boolean conversion accepts "True"/"False" in any case, and numeric
            ' text. Other text throws an InvalidCastException here, before any table is touched.
            crConInfo.IntegratedSecurity = CType(ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString(), Boolean)
            ' Credentials are read only when the trimmed, upper-cased setting is exactly "FALSE".
            ' For example, " false " becomes "FALSE" and loads ReportsUserID and ReportsPassword,
            ' while "True" leaves integrated security on with no user ID.
            If "FALSE" = ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString().Trim().ToUpper() Then
                crConInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString()
                crConInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString()
            End If

            'report main
            crTables = rptDoc.Database.Tables
            'Loop through tables collection (Main report)
            For Each crTable In crTables
                'Get the table Logoninfo Structure
                crTableLogOnInfo = crTable.LogOnInfo
                'insert connection info from Webconfig
                crTableLogOnInfo.ConnectionInfo = crConInfo
                'Set the Logon Info for the Report object
                crTable.ApplyLogOnInfo(crTableLogOnInfo)
            Next

            ' Hides the Crystal logo and the group-tree toggle button on the viewer toolbar.
            CrystalReportViewer1.HasCrystalLogo = False
            CrystalReportViewer1.HasToggleGroupTreeButton = False
            ' ReportSource is set only after logon info is on every table, so the viewer uses the
            ' configured server and catalog when it fetches data.
            CrystalReportViewer1.ReportSource = rptDoc
            CrystalReportViewer1.DataBind()

        Catch ex As Exception
            ' Builds context text of the form "User=<username>; Comp=<CompName>". A session value
            ' that is Nothing concatenates as an empty string.
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Passes the exception and "Report.aspx" followed directly by strAdditionalInfo to
    ''' Services.ErrorHandlingService, and shows the returned text in lblMessage. With the callers'
    ''' text, the location becomes "Report.aspxUser=u1; Comp=c1", with no separator. If that call or
    ''' the label assignment throws, the second exception is written raw into the response as an
    ''' error heading plus its ToString().
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
            lblMessage.Text = Services.ErrorHandlingService(ex, "Report.aspx" & strAdditionalInfo)
        Catch x As Exception
            'test case 2.5.3.3.1 crash report
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + x.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Polls HasRecords at most ReportDelay times and stops at the first True. There is no wait
    ''' between checks, so the setting bounds only the number of checks. For example, "3" gives up
    ''' to three checks, and "0" gives none.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As ReportDocument)
        Dim intRowInd As Integer = 0
        ' The setting is re-read and converted with CDbl on every pass. Non-numeric or missing
        ' text throws here, and because there is no Catch in this method, the exception goes to
        ' the caller.
        Do While intRowInd < CDbl(ConfigurationManager.AppSettings("ReportDelay"))
            If objReportDocument.HasRecords Then
                Exit Do
            End If
            intRowInd += 1
        Loop
    End Sub
    ''' <summary>
    ''' Reads every known query-string key into locals, then loads and configures the report chosen
    ''' by FileName, and finally calls ShowReport. Keys that are absent keep their defaults: "" for
    ''' strings, 0 for numbers and Date's default value for dates. A malformed value throws during
    ''' conversion, before any report is loaded, and ends in the Catch below.
    ''' </summary>
    Private Sub DisplayReport()
        Try
            ' Used as the working buffer for the selection formula in the branches that build
            ' their own formula instead of taking SelectionFormulas verbatim. It is new on each
            ' call.
            Dim strSBTotalAmtVal As New System.Text.StringBuilder
            Dim strReportName As String
            Dim iGUID As Integer = 0
            Dim sProjlist As String = ""
            Dim rabillno As Integer
            Dim strSelectionFormula As String = ""
            Dim strprojectname As String = ""
            Dim strcontractorname As String = ""
            Dim strstatus As String = ""
            Dim strWorkstatus As String = ""
            Dim dpWOOriginalValue As Double
            Dim dpWORevisedValue As Double
            Dim sWorkCatarray As String()
            Dim dtFromDate As Date
            Dim dtToDate As Date
            Dim icontlist As Integer

            If Not Me.Request.QueryString("SelectionFormulas") Is Nothing Then
                strSelectionFormula = Me.Request.QueryString("SelectionFormulas").ToString()
            End If
            If Not Me.Request.QueryString("FromDate") Is Nothing Then
                ' CType from String to Date parses with the current culture, so the caller must
                ' send dates in a form that culture accepts.
                dtFromDate = CType(Me.Request.QueryString("FromDate").ToString(), Date)
            End If
            If Not Me.Request.QueryString("ToDate") Is Nothing Then
                dtToDate = CType(Me.Request.QueryString("ToDate").ToString(), Date)
            End If
            If Not Me.Request.QueryString("Contractor") Is Nothing Then
                ' Contractor must be integer text. Anything else throws and skips the whole
                ' report.
                icontlist = CType(Me.Request.QueryString("Contractor").ToString(), Integer)
            End If
            If Not Me.Request.QueryString("ProjList") Is Nothing Then
                sProjlist = CType(Me.Request.QueryString("ProjList").ToString(), String)
            End If
            ' In VB, a string compared with "" treats Nothing as equal, so both a missing key and
            ' an empty value skip the Double conversion and leave 0.
            If (Me.Request.QueryString("WOoriginalvalue") <> "") Then
                dpWOOriginalValue = CType(Me.Request.QueryString("WOoriginalvalue"), Double)
            End If
            If (Me.Request.QueryString("WO_RevisionValue") <> "") Then
                dpWORevisedValue = CType(Me.Request.QueryString("WO_RevisionValue"), Double)
            End If
            If Not Me.Request.QueryString("GUID") Is Nothing Then
                iGUID = CType(Me.Request.QueryString("GUID").ToString(), Integer)
            End If
            If Not Me.Request.QueryString("RABill") Is Nothing Then
                rabillno = CType(Me.Request.QueryString("RABill").ToString(), Integer)
            End If
            ' The same comparison rule applies: a missing or empty ProjName leaves strprojectname
            ' as "".
            If Not Me.Request.QueryString("ProjName") = "" Then
                strprojectname = Me.Request.QueryString("ProjName")
            End If
            If Not Me.Request.QueryString("ContractorName") Is Nothing Then
                strcontractorname = Me.Request.QueryString("ContractorName").ToString()
            End If
            If Not Me.Request.QueryString("PolicyStatus") Is Nothing Then
                strstatus = Me.Request.QueryString("PolicyStatus").ToString()
            End If
            If Not Me.Request.QueryString("WorkStatus") Is Nothing Then
                strWorkstatus = Me.Request.QueryString("WorkStatus").ToString()
            End If

            ' There is no Case Else. An unknown or missing FileName loads nothing, and ShowReport
            ' is still called with the unloaded document.
            Select Case Me.Request.QueryString("FileName")

                Case "ContractorList" 'contractor vise work order vise
                    ' Each branch follows the same order: resolve the file with
                    ' Services.ReportCall, Load it, then set formula fields, parameters and the
                    ' selection formula, which all need a loaded report.
                    strReportName = Services.ReportCall("Contractors_List_Category.rpt")
                    objReportDocument.Load(strReportName)
                    ' ContractorList is a ";"-separated list of category codes. Each entry goes
                    ' through CInt, so an empty entry (for example from a trailing ";") or
                    ' non-numeric text throws.
                    If Not Me.Request.QueryString("ContractorList") Is Nothing Then
                        Dim sWorkStatus As String = Me.Request.QueryString("ContractorList").ToString()
                        Dim sList() As Char = New Char(0) {";"c}
                        sWorkCatarray = sWorkStatus.Split(sList)
                        For i As Integer = 0 To sWorkCatarray.Count - 1
                            ' The first term has no leading OR. For example, "3;7" builds
                            ' "{Contractor_Category.Category_Code} = 3 OR
                            ' {Contractor_Category.Category_Code} = 7".
                            If (strSBTotalAmtVal.ToString() = "") Then
                                strSBTotalAmtVal.Append("{Contractor_Category.Category_Code} = " & CInt(sWorkCatarray(i)) & "")
                            Else

                                strSBTotalAmtVal.Append(" OR {Contractor_Category.Category_Code} = " & CInt(sWorkCatarray(i)) & "")
                            End If
                        Next
                    End If
                    ' The OR list is wrapped in parentheses so it binds before the GUID test. For
                    ' example, "3;7" with GUID 12 gives "({…} = 3 OR {…} = 7) and
                    ' {Contractor.GUID} = 12". With no list, the formula is just
                    ' "{Contractor.GUID} = 12".
                    If strSBTotalAmtVal.Length > 0 Then
                        strSBTotalAmtVal.Insert(0, "(").Append(") and ")
                    End If
                    strSBTotalAmtVal.Append("{Contractor.GUID} = " & iGUID & "")
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()
                Case "AllContractorList" 'contractor vise work order vise
                    strReportName = Services.ReportCall("contractors_List.rpt")
                    objReportDocument.Load(strReportName)
                    ' Filters on the GUID alone. A missing GUID key leaves iGUID at 0, giving
                    ' "{Contractor.GUID} = 0".
                    strSBTotalAmtVal.Append("{Contractor.GUID} = " & iGUID)
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()

                Case "WOWise" 'contractor vise work order vise
                    strReportName = Services.ReportCall("WOLabour_TaskLib.rpt")
                    objReportDocument.Load(strReportName)
                    ' The SelectionFormulas query value is used as the record selection formula
                    ' exactly as sent.
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "ContractorInsurance" 'contractor details wise
                    strReportName = Services.ReportCall("Insurance_Details.rpt")
                    objReportDocument.Load(strReportName)
                    ' Each value becomes a Crystal string literal in single quotes, with embedded
                    ' quotes doubled. For example, O'Neil becomes 'O''Neil'. Each named formula
                    ' field must exist in the .rpt, or Item() throws.
                    objReportDocument.DataDefinition.FormulaFields.Item("rptProject").Text = "'" & Replace(strprojectname, "'", "''") & "'"
                    objReportDocument.DataDefinition.FormulaFields.Item("rptContractor").Text = "'" & Replace(strcontractorname, "'", "''") & "'"
                    objReportDocument.DataDefinition.FormulaFields.Item("rptWorkStatus").Text = "'" & Replace(strWorkstatus, "'", "''") & "'"
                    objReportDocument.DataDefinition.FormulaFields.Item("rptPolicyStatus").Text = "'" & Replace(strstatus, "'", "''") & "'"
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "LabourSummery" 'contractor details wise
                    strReportName = Services.ReportCall("Labour_Summary.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.DataDefinition.FormulaFields.Item("Proj_Nm").Text = "'" & Replace(strprojectname, "'", "''") & "'"
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "RABillWise"
                    strReportName = Services.ReportCall("RabillsLabour_TaskLib.rpt")
                    objReportDocument.Load(strReportName)
                    ' Assigning a Double to Text converts it to a string in the current culture.
                    ' WOtotalvalue is the numeric sum, so 1000 and 250 give "1250".
                    objReportDocument.DataDefinition.FormulaFields.Item("WOoriginalvalue").Text = dpWOOriginalValue
                    objReportDocument.DataDefinition.FormulaFields.Item("WOrevisionvalue").Text = dpWORevisedValue
                    objReportDocument.DataDefinition.FormulaFields.Item("WOtotalvalue").Text = dpWORevisedValue + dpWOOriginalValue
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "MPCBill"
                    strReportName = Services.ReportCall("Rpt_MPCertificate_Summary.rpt")
                    objReportDocument.Load(strReportName)
                    ' ADVANCE is read without a Nothing check, so this branch throws if the key is
                    ' absent.
                    objReportDocument.DataDefinition.FormulaFields.Item("ADVANCE").Text = Me.Request.QueryString("ADVANCE").ToString()
                    objReportDocument.RecordSelectionFormula = strSelectionFormula

                Case "WPCRpt"
                    strReportName = Services.ReportCall("Rpt_WPCertificate.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "RABillPrint"
                    strReportName = Services.ReportCall("rptRABill.rpt")
                    objReportDocument.Load(strReportName)
                    ' The formula field gets the raw RABill text, while the selection uses the
                    ' integer parsed earlier. For example, "5" gives field text "5" and
                    ' "{RA_bills.RA_BillNo} = 5".
                    objReportDocument.DataDefinition.FormulaFields.Item("RABillNo").Text = Me.Request.QueryString("RABill").ToString()
                    strSBTotalAmtVal.Append("{RA_bills.RA_BillNo} = " & rabillno)
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()
                Case "PaymentSummery"
                    strReportName = Services.ReportCall("Contractors_Payment_Report.rpt")
                    objReportDocument.Load(strReportName)
                    ' Produces a Crystal Date(year, month, day) call. Month and day have no
                    ' leading zeros, so the seventh of March gives "…, 3, 7)".
                    objReportDocument.DataDefinition.FormulaFields.Item("Fromdate").Text = "Date(" & Format(dtFromDate, "yyyy, M, d") & ")"
                    objReportDocument.DataDefinition.FormulaFields.Item("ToDate").Text = "Date(" & Format(dtToDate, "yyyy, M, d") & ")"
                    ' Parameter names must match those defined in each .rpt. This report uses
                    ' "Fromdate"/"todate", while PaymentDetail uses "From"/"to".
                    objReportDocument.SetParameterValue("Fromdate", dtFromDate)
                    objReportDocument.SetParameterValue("todate", dtToDate)
                    ' sbSelectionFormula_payment is required here and is used verbatim. A missing
                    ' key throws a NullReferenceException.
                    strSBTotalAmtVal.Append(Me.Request.QueryString("sbSelectionFormula_payment").ToString())
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()
                Case "PaymentDetail"
                    strReportName = Services.ReportCall("Contractors_Payment_Report_det1.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.DataDefinition.FormulaFields.Item("FromDate").Text = "Date(" & Format(dtFromDate, "yyyy, M, d") & ")"
                    objReportDocument.DataDefinition.FormulaFields.Item("ToDate").Text = "Date(" & Format(dtToDate, "yyyy, M, d") & ")"
                    objReportDocument.SetParameterValue("From", dtFromDate)
                    objReportDocument.SetParameterValue("to", dtToDate)
                    strSBTotalAmtVal.Append(Me.Request.QueryString("sbSelectionFormula_payment").ToString())
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()
                ' Sets up the same date fields and parameter names as PaymentSummery, but against
                ' the date-tracking report.
                Case "DateTracking"
                    strReportName = Services.ReportCall("Cont_DateTracking_Report.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.DataDefinition.FormulaFields.Item("FromDate").Text = "Date(" & Format(dtFromDate, "yyyy, M, d") & ")"
                    objReportDocument.DataDefinition.FormulaFields.Item("ToDate").Text = "Date(" & Format(dtToDate, "yyyy, M, d") & ")"
                    objReportDocument.SetParameterValue("Fromdate", dtFromDate)
                    objReportDocument.SetParameterValue("todate", dtToDate)
                    strSBTotalAmtVal.Append(Me.Request.QueryString("sbSelectionFormula_payment").ToString())
                    objReportDocument.RecordSelectionFormula = strSBTotalAmtVal.ToString()
                ' The parameters here go to the viewer's ParameterFieldInfo, not to the document.
                ' Each value gets a new ParameterField and ParameterDiscreteValue, so every name
                ' keeps its own value in the collection.
                Case "AgingDetails"
                    strReportName = Services.ReportCall("Contractor_PaymentAgeing.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.RecordSelectionFormula = strSelectionFormula

                    Dim prParam As CrystalDecisions.Shared.ParameterFields = New CrystalDecisions.Shared.ParameterFields()
                    Dim prParameter As CrystalDecisions.Shared.ParameterField = New CrystalDecisions.Shared.ParameterField()
                    Dim Val As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P1"
                    ' P1, P2 and P3 are fixed at 30, 60 and 90 and are not read from the request.
                    Val.Value = 30
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P2"
                    Val.Value = 60
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P3"
                    Val.Value = 90
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@FromDate"
                    ' Dates are passed as "yyyy-MM-dd" strings, not Date values. An absent
                    ' FromDate sends the default date formatted this way.
                    Val.Value = Format(dtFromDate, "yyyy-MM-dd")
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@ToDate"
                    Val.Value = Format(dtToDate, "yyyy-MM-dd")
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Contractor"
                    ' Both the contractor id and the project list come from the query string. If
                    ' they are missing, they are 0 and "".
                    Val.Value = icontlist
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Project"
                    Val.Value = sProjlist
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Report_id"
                    Val.Value = 1
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    ' Replaces any parameter info the viewer held with the seven values built
                    ' above.
                    CrystalReportViewer1.ParameterFieldInfo = prParam

                ' Builds the same seven parameters as AgingDetails for the summary report. A
                ' change to one branch's names or values has to be made in both.
                Case "AgingSummery"
                    strReportName = Services.ReportCall("Contractor_PaymentAgeing_Summary.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.RecordSelectionFormula = strSelectionFormula

                    Dim prParam As CrystalDecisions.Shared.ParameterFields = New CrystalDecisions.Shared.ParameterFields()
                    Dim prParameter As CrystalDecisions.Shared.ParameterField = New CrystalDecisions.Shared.ParameterField()
                    Dim Val As CrystalDecisions.Shared.ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P1"
                    Val.Value = 30
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P2"
                    Val.Value = 60
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "P3"
                    Val.Value = 90
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@FromDate"
                    Val.Value = Format(dtFromDate, "yyyy-MM-dd")
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@ToDate"
                    Val.Value = Format(dtToDate, "yyyy-MM-dd")
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Contractor"
                    Val.Value = icontlist
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Project"
                    Val.Value = sProjlist
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    prParameter = New CrystalDecisions.Shared.ParameterField()
                    Val = New CrystalDecisions.Shared.ParameterDiscreteValue()
                    prParameter.ParameterFieldName = "@Report_id"
                    Val.Value = 1
                    prParameter.CurrentValues.Add(Val)
                    prParam.Add(prParameter)

                    CrystalReportViewer1.ParameterFieldInfo = prParam

                Case "RABillSummery"
                    strReportName = Services.ReportCall("raBill_Summary.rpt")
                    objReportDocument.Load(strReportName)
                    ' Builds a Crystal string literal such as "' From 07/03/Y To 09/03/Y'". In
                    ' .NET custom formats, "/" is replaced by the current culture's date
                    ' separator.
                    objReportDocument.DataDefinition.FormulaFields.Item("DateRange").Text = "' From " & Format(dtFromDate, "dd/MM/yyyy") & " To " & Format(dtToDate, "dd/MM/yyyy") & "'"
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "RABillSummerySheet"
                    strReportName = Services.ReportCall("raBill_Summarysheet.rpt")
                    objReportDocument.Load(strReportName)
                    ' Uses the same DateRange literal as RABillSummery, but for the summary-sheet
                    ' layout.
                    objReportDocument.DataDefinition.FormulaFields.Item("DateRange").Text = "' From " & Format(dtFromDate, "dd/MM/yyyy") & " To " & Format(dtToDate, "dd/MM/yyyy") & "'"
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
                Case "LRM"
                    strReportName = Services.ReportCall("LRM.rpt")
                    objReportDocument.Load(strReportName)
                    objReportDocument.RecordSelectionFormula = strSelectionFormula
            End Select
            ' Runs after whichever branch matched, applying the database logon and binding the
            ' viewer.
            ShowReport(objReportDocument)
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Runs the base page logic first, then DisplayReport. There is no IsPostBack check, so the
    ''' report is reloaded and rebound on every request, including postbacks.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        ' Put user code to initialize the page here
        Try
            DisplayReport()
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Closes and disposes the page's ReportDocument once the request finishes, then forces a
    ''' garbage collection. Unload runs after rendering, so any error text set on lblMessage here
    ''' does not reach the page already sent.
    ''' </summary>
    Sub ViewContractorReport_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objReportDocument.Close()
            objReportDocument.Dispose()
            GC.Collect()
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString())
        End Try
    End Sub
#End Region

End Class
