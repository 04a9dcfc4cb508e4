' Renders one of many Crystal Reports in a viewer. The report is chosen by the FileName URL value,
' and its filters are built from further URL values read through URLMessage.GetParam. Page_Load
' runs the base page load and then DisplayReport, whose Select Case loads a .rpt file located by
' Services.ReportCall, sets formula field text, parameter values and a record selection formula,
' and hands the document to ShowReport. ShowReport points every table of the main document at the
' database named in the application settings and binds the document to CrystalReportViewer1. Some
' branches first call ContractingDL methods with the request's values before loading, and
' ReportDelay polls a loaded document for records before its formula is set. Failures go to
' ExceptionHandler with the session user and company, and the Unload handler closes and disposes
' the page-level document.
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Configuration
Imports System.Web
Imports BusinessLogicLayer
Imports DataAccessLayer
Imports CrystalDecisions.Shared


Partial Class ContractingviewBrowseReport

    Inherits PageBase
    ''' <summary>
    ''' Created with each page instance, and only the Unload handler uses it, closing and disposing
    ''' it. DisplayReport builds its own local document instead, and ReportDelay's parameter of the
    ''' same name shadows this field inside that method.
    ''' </summary>
    Dim objReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>
    ''' Gives every table of the document one connection, built from the Reports* application
    ''' settings, then binds the document to the viewer. Every branch of DisplayReport calls it as
    ''' the last step, after Load and after the formula fields and selection formula are set,
    ''' because it ends with DataBind. A missing settings key makes ToString throw a
    ''' NullReferenceException, which reaches the caller's Catch.
    ''' </summary>
    Private Sub ShowReport(ByVal rptDoc As ReportDocument)


        ' This single ConnectionInfo instance is shared by all tables of the report.
        Dim CrInfo As New CrystalDecisions.Shared.ConnectionInfo

        CrInfo.DatabaseName = ConfigurationManager.AppSettings.Item("ReportsInitialCatalog").ToString
        CrInfo.ServerName = ConfigurationManager.AppSettings.Item("ReportsDatasourceName").ToString
        ' IntegratedSecurity is Boolean, so the setting text is converted implicitly: "True" or
        ' "false" in any letter case works, while other text throws InvalidCastException.
        CrInfo.IntegratedSecurity = ConfigurationManager.AppSettings.Item("ReportsIntegratedSecurity").ToString
        ' The user name and password are applied only when integrated security is off. The test
        ' trims and upper-cases the setting, so " False" and "false " both match, while a value
        ' such as "0" does not and leaves the credentials unset.
        If "FALSE" = ConfigurationManager.AppSettings.Item("ReportsIntegratedSecurity").ToString.Trim.ToUpper Then
            CrInfo.UserID = ConfigurationManager.AppSettings.Item("ReportsUserID").ToString
            CrInfo.Password = ConfigurationManager.AppSettings.Item("ReportsPassword").ToString
        End If

        ' Only the tables in the main document's Database are visited. Each one has the shared
        ' ConnectionInfo placed into its LogOnInfo, and ApplyLogOnInfo then sets that LogOnInfo
        ' back on the table.
        Dim tables As CrystalDecisions.CrystalReports.Engine.Tables = rptDoc.Database.Tables
        For Each table As CrystalDecisions.CrystalReports.Engine.Table In tables
            Dim tableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo = table.LogOnInfo
            tableLogonInfo.ConnectionInfo = CrInfo
            table.ApplyLogOnInfo(tableLogonInfo)
        Next
        ' Hides the Crystal logo and the group tree toggle button in the viewer toolbar.
        CrystalReportViewer1.HasCrystalLogo = False
        CrystalReportViewer1.HasToggleGroupTreeButton = False

        ' The source is assigned only after every table has its logon info, so the viewer queries
        ' the configured server and database.
        CrystalReportViewer1.ReportSource = rptDoc
        CrystalReportViewer1.DataBind()
    End Sub

    ''' <summary>
    ''' Shows the message returned by Services.ErrorHandlingService in lblMessage. The context is
    ''' "Report.aspx" followed directly by the extra info with no separator, so user u1 and company
    ''' C1 give "Report.aspxUser=u1; Comp=C1". If the service itself throws, the fallback writes a
    ''' red heading and the full text of that second exception straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")

        Try
            Me.lblMessage.Text = Services.ErrorHandlingService(ex, "Report.aspx" & strAdditionalInfo)

        Catch ex2 As Exception
            Me.Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex2.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Calls HasRecords on the given document up to ReportDelay times, as read from the application
    ''' settings, and stops at the first True. Nothing pauses between checks, so the setting is a
    ''' number of attempts, not a length of time. Callers run it after Load and before assigning the
    ''' selection formula.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Dim i As Integer = 0
        ' The setting text is compared with the Integer counter through implicit numeric
        ' conversion, so a value of 5 allows attempts with i from 0 to 4.
        Do While i < ConfigurationManager.AppSettings.Item("ReportDelay")
            If objReportDocument.HasRecords Then Exit Do
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Prepares text for a single-quoted Crystal formula literal by doubling each apostrophe, and
    ''' callers add the surrounding quotes. Nothing becomes an empty string. For example A'B yields
    ''' A''B, and the caller builds 'A''B'.
    ''' </summary>
    Private Shared Function QuoteFormulaText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The base page load runs outside the Try, so its exceptions are not caught here.
    ''' DisplayReport reports its own failures through the same handler with the session user and
    ''' company.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try

            DisplayReport()

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder

            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, strAdditionalInfo.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the page unloads, after rendering. It closes and then disposes the page-level
    ''' document and forces a collection. Any failure goes to ExceptionHandler with the same user
    ''' and company context as the load path.
    ''' </summary>
    Sub ViewLabourReqReports_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objReportDocument.Close()
            objReportDocument.Dispose()
            GC.Collect() ' force garbage collection to release memory


        Catch ex As Exception

            Dim strAdditionalInfo As New StringBuilder

            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Picks a report by the FileName URL value and prepares it. Each case resolves its .rpt path
    ''' through Services.ReportCall, with the same first argument 106 and the request's GUID value,
    ''' then loads it, sets formula field text, parameters and a record selection formula, and calls
    ''' ShowReport. A FileName that matches no case leaves the viewer without a source and raises no
    ''' error. Some branches leave early with Exit Sub, and exceptions in the Try are reported by
    ''' the Catch at the end.
    ''' </summary>
    Private Sub DisplayReport()


        '''''''''''''''''''''' Declaration of Variables
        Dim objURLMessage As URLMessage
        ' All locals are declared once and shared by every branch. Numbers default to 0, Booleans
        ' to False and strings to Nothing, and many branches rely on a filter staying at 0 to mean
        ' that it is not applied.
        Dim boolApproved, boolBilled, boolUnApproved, boolUnBilled As Boolean
        Dim strSql As String
        Dim intLabourNo, intExecutedBy, intRevision, intWONO, intSttNo, intCVoucher_Id As Integer
        Dim strFileName As String
        Dim FromDT As Date
        Dim TODT As Date
        Dim CatNo As Integer
        Dim i As Integer
        Dim RaBillNo As Integer
        Dim intEnquiryID As Integer
        Dim RETURNS As Integer


        Dim strContName As String
        Dim strLabourName As String
        Dim strExecutedByName As String
        Dim strWONOName As String
        Dim strProjName As String
        Dim strRABILL_id As String
        Dim strPerformance As String
        Dim strLineTot As String
        Dim strREVISION As String

        Dim Status As Integer
        Dim ContNo As Integer
        Dim CVoucher_Type As Integer
        Dim CVoucherType As String
        Dim WO_NO As Integer
        Dim RApr_No As Integer
        Dim dblTot_WOAmt As Integer
        Dim ToBill As Integer
        Dim RetRABill As Integer
        Dim RetAmt As Integer
        Dim customerCode As Integer
        Dim intPRINT As Integer
        Dim Contractor_id As String
        Dim selectionFormulas, SelectionFormula_IS As String
        Dim dtcontvoucher As DataTable
        Dim dtVoucher As DataTable
        Dim ObjCont As ContractingDL
        Dim ObjCont1 As ContractingDL
        Dim ObjContractingDL As ContractingDL
        Dim ObjWOHeader As BusinessLogicLayer.WOHeader
        Dim dtRateVar As DataTable
        Dim SmRAAmt As Integer
        Dim SmRAbill As Integer
        Dim RABill As Integer
        Dim AmtFromdt As Integer
        Dim dtWO As DataTable
        Dim Header_id As Integer
        Dim DtAmt As Integer
        Dim VoucherAmt As Integer
        Dim DtRet As Integer

        Dim dsLabourControl As DataTable
        Dim strMaterialNo As String
        Dim strProject As String
        Dim intReportID As Integer
        Dim strPATH1 As String
        Dim ObjContractingDL1 As ContractingDL

        Dim strtreeid As String
        Dim strUName As String
        Dim strComp As String
        ' This local shares its name with the Crystal ReportDocument type, so inside this method
        ' the type is always written with its full namespace.
        Dim ReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument


        ''''''''''''''''''''''''''''''Variable Declaration Ends

        Dim ObjContractingDL3 As ContractingDL
        Dim ProjectCo As Integer

        Try

            ' Declaration of A Object Instance

            objURLMessage = New URLMessage

            ''''' Initialization of Variables

            strFileName = ""
            ' A new document is created per request and loaded inside the chosen case.
            ' FormulaFields and RecordSelectionFormula are set only after Load, because those
            ' fields come from the loaded .rpt file.
            ReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument

            Dim strReportID As String
            ' This value picks the Select Case branch. It names a kind of report, not a path.
            strReportID = objURLMessage.GetParam("FileName", "").ToString
            ' Strings that are later concatenated start as empty text, so "strSql & ..." begins
            ' from an empty formula. RABillPrint, ContractorList and both ageing cases depend on
            ' this.
            strRABILL_id = ""
            strLineTot = ""
            strExecutedByName = ""
            strProjName = ""
            CVoucherType = ""
            strSql = ""
            strtreeid = String.Empty
            intLabourNo = 0
            strContName = ""
            Select Case strReportID

                Case "WOWise"
                    ' WOWise takes a ready-made selection formula from the SelectionFormulas
                    ' value.
                    strFileName = Services.ReportCall(CStr(106), "WOLabour_TaskLib.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    selectionFormulas = objURLMessage.GetParam("SelectionFormulas", "").ToString


                    ' The formula arrives with "EQ" standing for "=". Replace rewrites every
                    ' occurrence, including any "EQ" inside a field name or literal, so "{T.A} EQ
                    ' 3" becomes "{T.A} = 3".
                    selectionFormulas = selectionFormulas.Replace("EQ", "=")

                    ReportDocument.RecordSelectionFormula = selectionFormulas

                    ShowReport(ReportDocument)

                Case "LabourSummery"
                    ' LabourSummery uses the passed formula and also shows the project name
                    ' through the Proj_Nm formula field.
                    strFileName = Services.ReportCall(CStr(106), "Labour_Summary.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")
                    strProjName = objURLMessage.GetParam("ProjName", "").ToString
                    ' Formula field text is formula source, so the escaped name is wrapped in
                    ' quotes to form a string literal. Without the escaping, an apostrophe in the
                    ' name would end the literal early.
                    ReportDocument.DataDefinition.FormulaFields("Proj_Nm").Text = "'" & QuoteFormulaText(strProjName) & "'"
                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS
                    ShowReport(ReportDocument)

                Case "RABillPrint"
                    strFileName = Services.ReportCall(CStr(106), "rptRABill.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    ' The URL text is converted to Integer implicitly. An empty or non-numeric
                    ' RABill value throws InvalidCastException, and the report is not shown.
                    RaBillNo = objURLMessage.GetParam("RABill", "").ToString

                    ' The Integer is turned back into text, so the field's formula is a bare
                    ' number such as 12.
                    ReportDocument.DataDefinition.FormulaFields("RABillNo").Text = RaBillNo
                    ' strSql is still empty here, so bill 12 gives exactly "{RA_bills.RA_BillNo} =
                    ' 12".
                    strSql = strSql & "{RA_bills.RA_BillNo} = " & RaBillNo

                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)
                Case "RABillWise"
                    strFileName = Services.ReportCall(CStr(106), "RabillsLabour_TaskLib.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    ' The two work-order values are copied into their formula fields as raw text.
                    ' The total is their decimal sum, turned back into text with the current
                    ' culture, so WOoriginalvalue 1000 and WO_RevisionValue 250.5 give 1250.5.
                    ReportDocument.DataDefinition.FormulaFields("WOoriginalvalue").Text = objURLMessage.GetParam("WOoriginalvalue", "").ToString
                    ReportDocument.DataDefinition.FormulaFields("WOrevisionvalue").Text = objURLMessage.GetParam("WO_RevisionValue", "").ToString
                    ReportDocument.DataDefinition.FormulaFields("WOtotalvalue").Text = Convert.ToDecimal(objURLMessage.GetParam("WO_RevisionValue", "").ToString) + Convert.ToDecimal(objURLMessage.GetParam("WOoriginalvalue", "").ToString)
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString

                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")

                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS

                    ShowReport(ReportDocument)

                Case "AgingDetails"
                    ' AgingDetails and AgingSummery pass their inputs as report parameters, not as
                    ' a selection formula. The dates are converted from URL text by the current
                    ' culture's date rules, and the contractor value must be numeric.
                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    TODT = objURLMessage.GetParam("ToDate", "").ToString
                    intSttNo = objURLMessage.GetParam("Contractor", "").ToString
                    strProjName = objURLMessage.GetParam("ProjList", "").ToString

                    strFileName = Services.ReportCall(CStr(106), "Contractor_PaymentAgeing_old.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)

                    ' Clears any formula stored in the .rpt, so only the parameters restrict the
                    ' data.
                    ReportDocument.RecordSelectionFormula = ""
                    ' Each parameter gets a fresh ParameterField and ParameterDiscreteValue.
                    ' Reusing one object would make every entry in the collection point at the
                    ' same instance and the same value.
                    Dim objParams As CrystalDecisions.[Shared].ParameterFields = New CrystalDecisions.[Shared].ParameterFields()
                    Dim objParam As CrystalDecisions.[Shared].ParameterField = New CrystalDecisions.[Shared].ParameterField()
                    Dim objValue As CrystalDecisions.[Shared].ParameterDiscreteValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P1"
                    ' P1, P2 and P3 receive the fixed values 30, 60 and 90 on every request, and
                    ' both ageing cases send the same three.
                    objValue.Value = 30
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P2"
                    objValue.Value = 60
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P3"
                    objValue.Value = 90
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@FromDate"
                    ' Dates are sent as yyyy-MM-dd text, not as Date values.
                    objValue.Value = Format(FromDT, "yyyy-MM-dd")
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@ToDate"
                    objValue.Value = Format(TODT, "yyyy-MM-dd")
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)


                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()

                    objParam.ParameterFieldName = "@Contractor"
                    objValue.Value = intSttNo
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@Project"
                    ' ProjList is passed exactly as received, with no splitting or escaping.
                    objValue.Value = strProjName
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()

                    objParam.ParameterFieldName = "@Report_id"
                    ' Both ageing cases send 1 here.
                    objValue.Value = 1
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)


                    ' The parameters are attached to the viewer, not to the document. ShowReport
                    ' then sets the viewer's ReportSource to the loaded document.
                    Me.CrystalReportViewer1.ParameterFieldInfo = objParams

                    ShowReport(ReportDocument)

                Case "AgingSummery"

                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    TODT = objURLMessage.GetParam("ToDate", "").ToString
                    intSttNo = objURLMessage.GetParam("Contractor", "").ToString
                    strProjName = objURLMessage.GetParam("ProjList", "").ToString

                    strFileName = Services.ReportCall(CStr(106), "Contractor_PaymentAgeing_Summary_old.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    ' strSql is still the empty string set before the Select, so this clears any
                    ' stored formula, the same as in AgingDetails.
                    ReportDocument.RecordSelectionFormula = strSql

                    Dim objParams As CrystalDecisions.[Shared].ParameterFields = New CrystalDecisions.[Shared].ParameterFields()
                    Dim objParam As CrystalDecisions.[Shared].ParameterField = New CrystalDecisions.[Shared].ParameterField()
                    Dim objValue As CrystalDecisions.[Shared].ParameterDiscreteValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P1"
                    objValue.Value = 30
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P2"
                    objValue.Value = 60
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "P3"
                    objValue.Value = 90
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@FromDate"
                    objValue.Value = Format(FromDT, "yyyy-MM-dd")
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@ToDate"
                    objValue.Value = Format(TODT, "yyyy-MM-dd")
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@Contractor"
                    objValue.Value = intSttNo
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()
                    objParam.ParameterFieldName = "@Project"
                    objValue.Value = strProjName
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    objParam = New CrystalDecisions.[Shared].ParameterField()
                    objValue = New CrystalDecisions.[Shared].ParameterDiscreteValue()

                    objParam.ParameterFieldName = "@Report_id"
                    objValue.Value = 1
                    objParam.CurrentValues.Add(objValue)
                    objParams.Add(objParam)

                    Me.CrystalReportViewer1.ParameterFieldInfo = objParams

                    ShowReport(ReportDocument)


                Case "PaymentSummery"
                    ' PaymentSummery, PaymentDetail and DateTracking share one pattern. The dates
                    ' go both into formula fields and into report parameters, and the selection
                    ' formula comes from sbSelectionFormula_payment with EQ rewritten as =.
                    strFileName = Services.ReportCall(CStr(106), "Contractors_Payment_Report.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    ' The end date is read from txtToDate, while the start date comes from
                    ' FromDate. Both are converted with the current culture.
                    TODT = objURLMessage.GetParam("txtToDate", "").ToString
                    strSql = objURLMessage.GetParam("sbSelectionFormula_payment", "").ToString
                    strSql = strSql.Replace("EQ", "=")
                    ' Assigning a Date to Text converts it with the current culture and without
                    ' quotes. The other branches use a quoted dd/MM/yyyy form instead.
                    ReportDocument.DataDefinition.FormulaFields("Fromdate").Text = FromDT
                    ReportDocument.DataDefinition.FormulaFields("ToDate").Text = TODT
                    ' Parameter names must match the .rpt exactly. This case and DateTracking use
                    ' Fromdate and todate, while PaymentDetail uses From and to.
                    ReportDocument.SetParameterValue("Fromdate", FromDT)
                    ReportDocument.SetParameterValue("todate", TODT)
                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)

                Case "PaymentDetail"
                    strFileName = Services.ReportCall(CStr(106), "Contractors_Payment_Report_det1.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    TODT = objURLMessage.GetParam("txtToDate", "").ToString
                    strSql = objURLMessage.GetParam("sbSelectionFormula_payment", "").ToString
                    strSql = strSql.Replace("EQ", "=")
                    ReportDocument.DataDefinition.FormulaFields("FromDate").Text = FromDT
                    ReportDocument.DataDefinition.FormulaFields("ToDate").Text = TODT
                    ReportDocument.SetParameterValue("From", FromDT)
                    ReportDocument.SetParameterValue("to", TODT)
                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)
                Case "DateTracking"
                    strFileName = Services.ReportCall(CStr(106), "Cont_DateTracking_Report.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    TODT = objURLMessage.GetParam("txtToDate", "").ToString
                    strSql = objURLMessage.GetParam("sbSelectionFormula_payment", "").ToString
                    strSql = strSql.Replace("EQ", "=")
                    ReportDocument.DataDefinition.FormulaFields("FromDate").Text = FromDT
                    ReportDocument.DataDefinition.FormulaFields("ToDate").Text = TODT
                    ReportDocument.SetParameterValue("Fromdate", FromDT)
                    ReportDocument.SetParameterValue("todate", TODT)
                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)

                Case "MPCBill"
                    ' MPCBill uses the passed formula with two tokens rewritten and copies ADVANCE
                    ' into its formula field as raw formula text.
                    strFileName = Services.ReportCall(CStr(106), "Rpt_MPCertificate_Summary.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")
                    ' After EQ is rewritten, each "GES" becomes "<=", so "{T.A} GES 5" turns into
                    ' "{T.A} <= 5".
                    SelectionFormula_IS = SelectionFormula_IS.Replace("GES", "<=")
                    ReportDocument.DataDefinition.FormulaFields("ADVANCE").Text = objURLMessage.GetParam("ADVANCE", "").ToString
                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS
                    ShowReport(ReportDocument)

                Case "WPCRpt"
                    ' WPCRpt, AllContractorList, LabourRate and LabourRequisitionBrowse all pass
                    ' the caller's formula through with only EQ rewritten.
                    strFileName = Services.ReportCall(CStr(106), "Rpt_WPCertificate.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    selectionFormulas = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    selectionFormulas = selectionFormulas.Replace("EQ", "=")
                    ReportDocument.RecordSelectionFormula = selectionFormulas
                    ShowReport(ReportDocument)


                Case "ContractorList"
                    ' ContractorList builds its own formula from a semicolon-separated list of
                    ' category codes, and it uses the GUID value as the contractor key.
                    strFileName = Services.ReportCall(CStr(106), "Contractors_List_Category.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    Dim ContractorList As String = objURLMessage.GetParam("ContractorList", "").ToString
                    Contractor_id = objURLMessage.GetParam("GUID", "").ToString
                    If objURLMessage.GetParam("ContractorList", "").ToString IsNot Nothing Then
                        ' Each code adds one equality test joined with OR. For "3;7" the loop
                        ' gives "{Contractor_Category.Category_Code} = 3 OR
                        ' {Contractor_Category.Category_Code} = 7". The codes are inserted
                        ' unquoted, so the formula treats them as numbers.
                        Dim result As String() = ContractorList.Split(New Char() {";"c})
                        For i = 0 To result.Count - 1
                            If strSql.ToString = "" Then
                                strSql = "{Contractor_Category.Category_Code} = " & result(i) & ""
                            Else
                                strSql = strSql & " OR {Contractor_Category.Category_Code} = " & result(i) & ""

                            End If

                        Next

                    End If
                    ' The GUID clause is appended after the whole OR chain, with no parentheses
                    ' and unquoted, giving "... = 3 OR ... = 7 and {Contractor.GUID} = g".
                    strSql = strSql & " and {Contractor.GUID} = " & Contractor_id & ""


                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)

                Case "AllContractorList"
                    strFileName = Services.ReportCall(CStr(106), "contractors_List.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")
                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS
                    ShowReport(ReportDocument)

                Case "ContractorInsurance"
                    ' ContractorInsurance starts its four display values as empty strings, so an
                    ' absent value still yields the empty quoted literal ''.
                    strProjName = ""
                    strPerformance = ""
                    strREVISION = ""
                    strContName = ""
                    If objURLMessage.GetParam("ProjName", "").ToString IsNot Nothing Then
                        strProjName = objURLMessage.GetParam("ProjName", "").ToString
                    End If

                    If objURLMessage.GetParam("ContractorName", "").ToString IsNot Nothing Then
                        strContName = objURLMessage.GetParam("ContractorName", "").ToString
                    End If
                    If objURLMessage.GetParam("PolicyStatus", "").ToString IsNot Nothing Then
                        strPerformance = objURLMessage.GetParam("PolicyStatus", "").ToString
                    End If
                    If objURLMessage.GetParam("WorkStatus", "").ToString IsNot Nothing Then
                        strREVISION = objURLMessage.GetParam("WorkStatus", "").ToString
                    End If
                    strFileName = Services.ReportCall(CStr(106), "Insurance_Details.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    ' Each display value is escaped and then quoted, so a project named A'B
                    ' becomes the formula text 'A''B'.
                    ReportDocument.DataDefinition.FormulaFields("rptProject").Text = "'" & QuoteFormulaText(strProjName) & "'"
                    ReportDocument.DataDefinition.FormulaFields("rptContractor").Text = "'" & QuoteFormulaText(strContName) & "'"
                    ReportDocument.DataDefinition.FormulaFields("rptWorkStatus").Text = "'" & QuoteFormulaText(strREVISION) & "'"
                    ReportDocument.DataDefinition.FormulaFields("rptPolicyStatus").Text = "'" & QuoteFormulaText(strPerformance) & "'"

                    ReportDocument.RecordSelectionFormula = strSql
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")
                    ' Three tokens are rewritten: EQ to =, GS to < and LES to >=. No token
                    ' contains another, so "{T.D} LES 5 and {T.E} GS 9" becomes "{T.D} >= 5 and
                    ' {T.E} < 9" whatever the order.
                    SelectionFormula_IS = SelectionFormula_IS.Replace("GS", "<")
                    SelectionFormula_IS = SelectionFormula_IS.Replace("LES", ">=")
                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS
                    ShowReport(ReportDocument)

                Case "LabourRate"
                    strFileName = Services.ReportCall(CStr(106), "LRM.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    SelectionFormula_IS = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    SelectionFormula_IS = SelectionFormula_IS.Replace("EQ", "=")
                    ReportDocument.RecordSelectionFormula = SelectionFormula_IS
                    ShowReport(ReportDocument)


                Case "WC Browse"

                    ' WC Browse reads every filter straight from the URL and converts each one
                    ' implicitly. All of these values must be present and well-formed, because an
                    ' empty number, date or Boolean throws and the Catch reports it. A numeric
                    ' filter of 0 means that filter is skipped below.
                    CatNo = objURLMessage.GetParam("Projectno", "").ToString
                    strProjName = objURLMessage.GetParam("ProjectName", "").ToString
                    FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    TODT = objURLMessage.GetParam("ToDate", "").ToString
                    intSttNo = objURLMessage.GetParam("ContractorNo", "").ToString
                    strContName = objURLMessage.GetParam("ContName", "").ToString
                    boolUnBilled = objURLMessage.GetParam("UnBilled", "").ToString
                    intLabourNo = objURLMessage.GetParam("LabourNo", "").ToString
                    strLabourName = objURLMessage.GetParam("LabourName", "").ToString
                    intWONO = objURLMessage.GetParam("WONO", "").ToString
                    strWONOName = objURLMessage.GetParam("WONOName", "").ToString

                    intExecutedBy = objURLMessage.GetParam("ExecutedBy", "").ToString
                    strExecutedByName = objURLMessage.GetParam("ExecutedByName", "").ToString

                    boolBilled = objURLMessage.GetParam("Billed", "").ToString
                    boolApproved = objURLMessage.GetParam("Approved", "").ToString
                    boolUnApproved = objURLMessage.GetParam("UnApproved", "").ToString

                    strFileName = Services.ReportCall(CStr(106), "WC_Browse.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)

                    ' The date range is inclusive at both ends through Crystal's "in date(...) to
                    ' date(...)". Month and day are written without leading zeros, so month 3 and
                    ' day 7 appear as "3 ,7" inside date().
                    strSql = "{Work_Completion.WC_Date} in date(" & FromDT.Year & "," & FromDT.Month & " ," & FromDT.Day & ") to date(" & TODT.Year & "," & TODT.Month & " ," & TODT.Day & ")"


                    ' Each ID filter is appended with And only when it is nonzero. Any mix of
                    ' project, labour, contractor, work order and executing contractor therefore
                    ' narrows the result.
                    If CatNo <> 0 Then
                        strSql = strSql & " And {Project.Projno} = " & CatNo & ""

                    End If

                    If intLabourNo <> 0 Then
                        strSql = strSql & " And {WO_Detail.Labour_No} = " & intLabourNo & ""
                    End If

                    If intSttNo <> 0 Then
                        strSql = strSql & " And {WO_Header.Contractor_Id} =  " & intSttNo & ""
                    End If
                    If intWONO <> 0 Then
                        strSql = strSql & " And {WO_Header.WO_No} = " & intWONO & ""
                    End If
                    ' intRevision is not read from the URL in this case, so it keeps its default 0
                    ' and this clause is not added.
                    If intRevision <> 0 Then
                        strSql = strSql & " And {WO_Detail.Revision} = " & intRevision & ""
                    End If
                    If intExecutedBy <> 0 Then
                        strSql = strSql & " And {contractor_BY.contno} = " & intExecutedBy & ""
                    End If


                    ' Billed and unbilled are separate flags. If both are True, both clauses are
                    ' added, and no row can have RABill_Id both <> 0 and = 0. Approved and
                    ' UnApproved combine the same way.
                    If boolBilled = True Then
                        strSql = strSql & " and {Work_Completion.RABill_Id} <> 0 "
                    End If

                    If boolUnBilled = True Then
                        strSql = strSql & " and {Work_Completion.RABill_Id} = 0 "
                    End If

                    If boolApproved = True Then
                        strSql = strSql & " and {Work_Completion.Status} = 1 "
                    End If

                    If boolUnApproved = True Then
                        strSql = strSql & " and {Work_Completion.Status} = 0 "
                    End If

                    ' The dates shown on the report are quoted day/month/year strings, separate
                    ' from the date() values used in the selection.
                    ReportDocument.DataDefinition.FormulaFields("From_Date").Text = "'" & Format(FromDT, "dd/MM/yyyy") & "'"
                    ReportDocument.DataDefinition.FormulaFields("To_Date").Text = "'" & Format(TODT, "dd/MM/yyyy") & "'"

                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)


                Case "LabourRequisition"
                    ' LabourRequisition converts FromDate and ToDate only to show them in its
                    ' formula fields. The filtering comes entirely from the SelectionFormulas
                    ' value.
                    strFileName = Services.ReportCall(CStr(106), "Labour_Req_Report.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    selectionFormulas = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    If objURLMessage.GetParam("FromDate", "").ToString IsNot Nothing Then
                        FromDT = objURLMessage.GetParam("FromDate", "").ToString
                    End If
                    If objURLMessage.GetParam("ToDate", "").ToString IsNot Nothing Then
                        TODT = objURLMessage.GetParam("ToDate", "").ToString
                    End If
                    selectionFormulas = selectionFormulas.Replace("EQ", "=")
                    ReportDocument.DataDefinition.FormulaFields("FromDate").Text = "'" & Format(FromDT, "dd/MM/yyyy") & "'"
                    ReportDocument.DataDefinition.FormulaFields("ToDate").Text = "'" & Format(TODT, "dd/MM/yyyy") & "'"

                    ReportDocument.RecordSelectionFormula = selectionFormulas
                    ShowReport(ReportDocument)

                Case "LabourRequisitionBrowse"
                    ' Only EQ is rewritten before the caller's formula is applied.
                    strFileName = Services.ReportCall(CStr(106), "rpt_LabourRequisition.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strFileName)
                    selectionFormulas = objURLMessage.GetParam("SelectionFormulas", "").ToString
                    selectionFormulas = selectionFormulas.Replace("EQ", "=")
                    ReportDocument.RecordSelectionFormula = selectionFormulas
                    ShowReport(ReportDocument)

                Case "LabourControl"

                    ' LabourControl prepares data before loading its report. It fetches rows with
                    ' GetRPTLabourControl, calls DeleteRPTLabourControl once for this user and
                    ' company, and then calls InsertRPTLabourControl for each fetched row. The
                    ' report then selects Rpt_LabourControl rows by the same user and company.
                    ObjContractingDL = New ContractingDL
                    strMaterialNo = ""
                    strProject = ""
                    ' The GUID value is also converted to Integer here and passed as intReportID
                    ' to the fetch and to every insert, so a non-numeric GUID throws.
                    intReportID = objURLMessage.GetParam("GUID", "").ToString
                    strUName = objURLMessage.GetParam("UserName", "").ToString
                    strComp = objURLMessage.GetParam("CompName", "").ToString


                    ' AndAlso stops at the first failed test, and the last test compares the text
                    ' numerically. "0" leaves strMaterialNo empty, "12" is kept as the text "12",
                    ' and a non-numeric value throws during the comparison.
                    If objURLMessage.GetParam("materialNo", "").ToString IsNot Nothing _
                        AndAlso objURLMessage.GetParam("materialNo", "").ToString <> "" _
                        AndAlso objURLMessage.GetParam("materialNo", "").ToString > 0 Then
                        strMaterialNo = objURLMessage.GetParam("materialNo", "").ToString
                    End If
                    If objURLMessage.GetParam("ProjectList", "").ToString IsNot Nothing _
                    AndAlso objURLMessage.GetParam("ProjectList", "").ToString <> "" _
                    AndAlso objURLMessage.GetParam("ProjectList", "").ToString > 0 Then
                        strProject = objURLMessage.GetParam("ProjectList", "").ToString
                    End If

                    dsLabourControl = ObjContractingDL.GetRPTLabourControl(strMaterialNo, strProject, intReportID)

                    ObjContractingDL.DeleteRPTLabourControl(strUName, strComp)
                    For Each dr2 As DataRow In dsLabourControl.Rows
                        ' These three values are reset for every row, so a null projno, Lead_Time
                        ' or WO_LeadTime is passed as 0.
                        ProjectCo = 0
                        intCVoucher_Id = 0
                        Header_id = 0
                        If Not IsDBNull(dr2("projno")) Then
                            ProjectCo = dr2("projno")
                        End If
                        If Not IsDBNull(dr2("Labour_No")) Then
                            intLabourNo = dr2("Labour_No")
                        End If

                        If Not IsDBNull(dr2("Lead_Time")) Then
                            ' Lead_Time is carried in intCVoucher_Id and WO_LeadTime in Header_id.
                            ' The insert receives WO_LeadTime before Lead_Time.
                            intCVoucher_Id = dr2("Lead_Time")
                        End If


                        If Not IsDBNull(dr2("WO_LeadTime")) Then
                            Header_id = dr2("WO_LeadTime")
                        End If

                        ObjContractingDL.InsertRPTLabourControl(ProjectCo, dr2("projnm"), intLabourNo, dr2("Item_Name"), Header_id, intCVoucher_Id, strUName, strComp, intReportID)

                    Next
                    ' Both values are escaped inside quoted literals. User u1 and company C'1 give
                    ' "{Rpt_LabourControl.User_Name}='u1' and
                    ' {Rpt_LabourControl.Comp_Name}='C''1'".
                    strSql = "{Rpt_LabourControl.User_Name}='" & QuoteFormulaText(strUName) & "'" & " and {Rpt_LabourControl.Comp_Name}='" & QuoteFormulaText(strComp) & "'"
                    strPATH1 = Services.ReportCall(CStr(106), "Labour_Control.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    ReportDocument.Load(strPATH1)
                    ' The poll runs after Load and before the selection formula is set.
                    ReportDelay(ReportDocument)
                    ReportDocument.RecordSelectionFormula = strSql
                    ShowReport(ReportDocument)
                Case "WOBrowse"


                    ' WOBrowse reads each optional number with the same three nested tests. A
                    ' value is taken only when it is non-empty and compares greater than 0;
                    ' otherwise the variable keeps its default 0. For example, ProjId "" or "0"
                    ' leaves CatNo at 0, while "5" sets it to 5.
                    If objURLMessage.GetParam("ProjId", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("ProjId", "").ToString <> "" Then
                            If objURLMessage.GetParam("ProjId", "").ToString > 0 Then
                                CatNo = objURLMessage.GetParam("ProjId", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("WONo", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("WONo", "").ToString <> "" Then
                            If objURLMessage.GetParam("WONo", "").ToString > 0 Then
                                intWONO = objURLMessage.GetParam("WONo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("LabourNo", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("LabourNo", "").ToString <> "" Then
                            If objURLMessage.GetParam("LabourNo", "").ToString > 0 Then
                                intLabourNo = objURLMessage.GetParam("LabourNo", "").ToString
                            End If
                        End If

                    End If

                    ' Dates are taken whenever they are non-empty, with no numeric test. If
                    ' absent, they keep Date's default value, Date.MinValue.
                    If objURLMessage.GetParam("dtToDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtToDate", "").ToString <> "" Then
                            TODT = objURLMessage.GetParam("dtToDate", "").ToString
                        End If
                    End If
                    If objURLMessage.GetParam("dtFromDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtFromDate", "").ToString <> "" Then
                            FromDT = objURLMessage.GetParam("dtFromDate", "").ToString
                        End If
                    End If
                    If objURLMessage.GetParam("TreeID", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("TreeID", "").ToString <> "" Then
                            strtreeid = objURLMessage.GetParam("TreeID", "").ToString
                        End If
                    End If

                    ' PrintSelectedItemWise picks the layout. 1 gives project_wo.rpt when no work
                    ' order is given, 2 gives labour_wo.rpt and 3 gives cont_wo.rpt. A work order
                    ' number or the value 4 leads to the work order layouts in the Else branch.
                    If objURLMessage.GetParam("PrintSelectedItemWise", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("PrintSelectedItemWise", "").ToString <> "" Then
                            If objURLMessage.GetParam("PrintSelectedItemWise", "").ToString > 0 Then
                                intPRINT = objURLMessage.GetParam("PrintSelectedItemWise", "").ToString
                            End If
                        End If

                    End If

                    If intPRINT = 1 And intWONO = 0 Then
                        strFileName = Services.ReportCall(CStr(106), "project_wo.rpt", objURLMessage.GetParam("GUID", "").ToString)

                    End If
                    If intPRINT = 2 Then
                        strFileName = Services.ReportCall(CStr(106), "labour_wo.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    End If
                    If intPRINT = 3 Then
                        strFileName = Services.ReportCall(CStr(106), "cont_wo.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    End If
                    ' The list layouts are used only when no work order number is given. With
                    ' intPRINT 2 and WONo 15, the labour_wo path chosen above is replaced in the
                    ' Else branch by work order.rpt.
                    If (intPRINT = 1 Or intPRINT = 2 Or intPRINT = 3) And intWONO = 0 Then


                        ReportDocument.Load(strFileName)
                        If CatNo > 0 Then
                            strSql = strSql & "{Project.Projno}=" & CatNo & ""
                        End If
                        ' The start date is inclusive and the end date exclusive. The yyyy,MM,dd
                        ' format writes zero-padded parts, so month 3 and day 7 appear as "03,07"
                        ' inside date().
                        strSql = strSql & " and {WO_Detail.WODetail_Date} >= date(" & Format(FromDT, "yyyy,MM,dd") & ")  "
                        strSql = strSql & " and {WO_Detail.WODetail_Date} < date(" & Format(TODT, "yyyy,MM,dd") & ") "
                        ' Status, ContNo and RevisionID use the same non-empty and positive tests,
                        ' and each adds its clause only when it passes.
                        If objURLMessage.GetParam("Status", "").ToString IsNot Nothing Then
                            If objURLMessage.GetParam("Status", "").ToString <> "" Then
                                If objURLMessage.GetParam("Status", "").ToString > 0 Then
                                    Status = objURLMessage.GetParam("Status", "").ToString
                                    strSql = strSql & " and {WO_Detail.WOdetail_Status}=" & Status & ""
                                End If
                            End If
                        End If
                        If objURLMessage.GetParam("ContNo", "").ToString IsNot Nothing Then
                            If objURLMessage.GetParam("ContNo", "").ToString <> "" Then
                                If objURLMessage.GetParam("ContNo", "").ToString > 0 Then
                                    ContNo = objURLMessage.GetParam("ContNo", "").ToString
                                    strSql = strSql & " AND {Contractor.Contno}=" & ContNo & ""
                                End If
                            End If
                        End If
                        If intLabourNo > 0 Then
                            strSql = strSql & " AND {WO_Detail.Labour_No}=" & intLabourNo & ""
                        End If
                        If objURLMessage.GetParam("RevisionID", "").ToString IsNot Nothing Then
                            If objURLMessage.GetParam("RevisionID", "").ToString <> "" Then
                                If objURLMessage.GetParam("RevisionID", "").ToString > 0 Then
                                    intRevision = objURLMessage.GetParam("RevisionID", "").ToString
                                    strSql = strSql & " AND {WO_Detail.Revision}=" & intRevision & ""
                                End If
                            End If
                        End If

                        ' The tree filter keeps tasks whose Tree_id begins with the trimmed
                        ' TreeID. For " 01.02 " the trimmed length is 5, and the clause is
                        ' Left({task.Tree_id},5) = '01.02'.
                        If strtreeid <> "" Then
                            strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                        End If
                        ReportDocument.DataDefinition.FormulaFields("FromDate").Text = "'" & Format(FromDT, "dd/MM/yyyy") & "'"
                        ReportDocument.DataDefinition.FormulaFields("ToDate").Text = "'" & Format(TODT, "dd/MM/yyyy") & "'"

                        ReportDocument.RecordSelectionFormula = strSql
                        ShowReport(ReportDocument)
                    Else

                        ' This block runs for a positive work order number or for intPRINT 4.
                        If intWONO > 0 Or intPRINT = 4 Then

                            If intWONO > 0 Then

                                ObjContractingDL1 = New ContractingDL
                                ' RptWOBudgetInsert is called with the work order number before
                                ' work order.rpt is loaded.
                                ObjContractingDL1.RptWOBudgetInsert(intWONO)
                                strFileName = Services.ReportCall(CStr(106), "work order.rpt", objURLMessage.GetParam("GUID", "").ToString)



                            Else
                                strFileName = Services.ReportCall(CStr(106), "WorkOrderProjwise.rpt", objURLMessage.GetParam("GUID", "").ToString)

                            End If

                            ' Project_Id always leads this formula, and it is 0 when no ProjId was
                            ' accepted.
                            strSql = "{WO_Header.Project_Id}=" & CatNo & ""
                            If intWONO > 0 Then
                                strSql = strSql & " and {WO_Header.WO_no}=" & intWONO & ""
                            End If
                            If intLabourNo > 0 Then
                                strSql = strSql & " and {WO_Detail.Labour_No}=" & intLabourNo & ""
                            End If
                            If objURLMessage.GetParam("RevisionID", "").ToString IsNot Nothing Then
                                If objURLMessage.GetParam("RevisionID", "").ToString <> "" Then
                                    If objURLMessage.GetParam("RevisionID", "").ToString > 0 Then
                                        intRevision = objURLMessage.GetParam("RevisionID", "").ToString
                                        strSql = strSql & " and {WO_Detail.Revision}=" & intRevision & ""
                                    End If
                                End If
                            End If

                            If objURLMessage.GetParam("Status", "").ToString IsNot Nothing Then
                                If objURLMessage.GetParam("Status", "").ToString <> "" Then
                                    If objURLMessage.GetParam("Status", "").ToString > 0 Then
                                        Status = objURLMessage.GetParam("Status", "").ToString
                                        strSql = strSql & " and {WO_Detail.WOdetail_Status}=" & Status & ""
                                    End If
                                End If
                            End If
                            If strtreeid <> "" Then
                                strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                            End If
                            strSql = strSql & " and {WO_Detail.WODetail_Date} >= date(" & Format(FromDT, "yyyy,MM,dd") & ")  "
                            strSql = strSql & " and {WO_Detail.WODetail_Date} < date(" & Format(TODT, "yyyy,MM,dd") & ") "

                            ' ObjCont is refreshed only for a single work order. Its amounts are
                            ' read after Load, because they are written into the loaded file's
                            ' formula fields.
                            ObjCont = New ContractingDL
                            If intWONO > 0 Then
                                ObjCont.Refresh()
                            End If
                            ReportDocument.Load(strFileName)

                            If intWONO > 0 Then
                                ReportDocument.DataDefinition.FormulaFields("TOTWOMATAMT").Text = "" & ObjCont.Material_Amount & ""
                                ReportDocument.DataDefinition.FormulaFields("TOTWOLABAMT").Text = "" & ObjCont.Tot_LabAmt & ""
                                ' + binds tighter than &, so the two amounts are added first and
                                ' the total is then quoted: 100 and 250 give '350'. The other
                                ' totals are written unquoted.
                                ReportDocument.DataDefinition.FormulaFields("TOTWOAMT1").Text = "'" & ObjCont.Material_Amount + ObjCont.Tot_LabAmt & "'"
                                ReportDocument.DataDefinition.FormulaFields("TOTWOWCTAMT").Text = "" & ObjCont.Tot_WorkTax & ""
                                ReportDocument.DataDefinition.FormulaFields("TOTWOSTAXAMT").Text = "" & ObjCont.Tot_ServiceTax & ""
                            End If

                        End If

                        ' These shared steps run for both the single work order and the
                        ' project-wise layout.
                        ReportDelay(ReportDocument)
                        ReportDocument.RecordSelectionFormula = strSql
                        ShowReport(ReportDocument)

                    End If
                ' RABill chooses a layout from the values present. A bill and a work order give
                ' RABillNew.rpt, and a work order alone gives WO_Rabills.rpt. Otherwise a labour
                ' number decides first, then a contractor, then a project, each with its own
                ' layout. Optional numbers use the same tests as WOBrowse.
                Case "RABill"
                    If objURLMessage.GetParam("RaBillsNo", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("RaBillsNo", "").ToString <> "" Then
                            If objURLMessage.GetParam("RaBillsNo", "").ToString > 0 Then
                                RaBillNo = objURLMessage.GetParam("RaBillsNo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("WONo", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("WONo", "").ToString <> "" Then
                            If objURLMessage.GetParam("WONo", "").ToString > 0 Then
                                intWONO = objURLMessage.GetParam("WONo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("TreeID", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("TreeID", "").ToString <> "" Then
                            strtreeid = objURLMessage.GetParam("TreeID", "").ToString
                        End If

                    End If
                    If objURLMessage.GetParam("ProjId", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("ProjId", "").ToString <> "" Then
                            If objURLMessage.GetParam("ProjId", "").ToString > 0 Then
                                CatNo = objURLMessage.GetParam("ProjId", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("LabourNo", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("LabourNo", "").ToString <> "" Then
                            If objURLMessage.GetParam("LabourNo", "").ToString > 0 Then
                                intLabourNo = objURLMessage.GetParam("LabourNo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("dtToDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtToDate", "").ToString <> "" Then
                            TODT = objURLMessage.GetParam("dtToDate", "").ToString
                        End If
                    End If
                    If objURLMessage.GetParam("dtFromDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtFromDate", "").ToString <> "" Then
                            FromDT = objURLMessage.GetParam("dtFromDate", "").ToString
                        End If
                    End If

                    ' Both numbers must be positive here. A bill number with no work order falls
                    ' to the labour, contractor and project branches.
                    If RaBillNo > 0 And intWONO > 0 Then

                        ObjContractingDL = New ContractingDL
                        strFileName = Services.ReportCall(CStr(106), "RABillNew.rpt", objURLMessage.GetParam("GUID", "").ToString)
                        ' RABILLRPT is called with the bill, the work order and the GUID before
                        ' any lookup or Load.
                        ObjContractingDL.RABILLRPT(RaBillNo, intWONO, objURLMessage.GetParam("GUID", "").ToString)
                        dtRateVar = ObjContractingDL.GetRABillsNoWise(RaBillNo)
                        ' When no rows are found for the bill, the page shows "Error in RA Bill"
                        ' and returns without a report.
                        If dtRateVar.Rows.Count = 0 Then
                            lblMessage.Text = "Error in RA Bill"
                            Exit Sub
                        End If


                        Dim OBJcOVRate As New ContractingDL
                        OBJcOVRate.Refresh()

                        ' The retention shown is the summed retention minus the amount from
                        ' Get_SumAmtFromDate, or the full sum when that amount is 0. So 1000 and
                        ' 400 give 600, and 1000 and 0 give 1000.
                        SmRAAmt = ObjContractingDL.Get_Sum_RetAmt(RaBillNo, intWONO)
                        AmtFromdt = ObjContractingDL.Get_SumAmtFromDate(RaBillNo, intWONO)
                        If (AmtFromdt = 0) Then
                            AmtFromdt = SmRAAmt
                        Else
                            AmtFromdt = SmRAAmt - AmtFromdt
                        End If

                        ReportDocument.Load(strFileName)
                        ReportDocument.DataDefinition.FormulaFields("WorkOrderAmount").Text = "" & OBJcOVRate.TotAmt & ""
                        ReportDocument.DataDefinition.FormulaFields("TotWORAbillret").Text = "" & AmtFromdt & ""
                        ' The rate and quantity variation amounts are fetched by bill number
                        ' alone, without the work order.
                        ReportDocument.DataDefinition.FormulaFields("RatevarAmt").Text = "" & ObjContractingDL.GetRateVarAmt(RaBillNo) & ""
                        ReportDocument.DataDefinition.FormulaFields("QtyvarAmt").Text = "" & ObjContractingDL.GetQtyVarAmt(RaBillNo) & ""
                        RABill = ObjContractingDL.Get_TotRABILLAmt(RaBillNo, intWONO)
                        ' Both branches write the same number, and a 0 becomes the formula 0.
                        If RABill = 0 Then
                            ReportDocument.DataDefinition.FormulaFields("TotWORAbillAmt").Text = 0
                        Else
                            ReportDocument.DataDefinition.FormulaFields("TotWORAbillAmt").Text = RABill
                        End If

                        ' The selection combines both keys. Work order 15 and bill 4 give
                        ' "{WO_Header.WO_No}=15 and {RA_bills.RA_BillNo}=4".
                        strSql = "{WO_Header.WO_No}=" & intWONO & " and {RA_bills.RA_BillNo}=" & RaBillNo & ""
                        If strtreeid <> "" Then
                            strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                        End If

                        ReportDocument.Load(strFileName)
                        ReportDocument.RecordSelectionFormula = strSql.ToString
                        ShowReport(ReportDocument)
                    Else

                        ' For WO_Rabills, Status 1 selects approved bills and 2 selects unapproved
                        ' ones. Any other value adds no approval clause.
                        If intWONO > 0 And RaBillNo = 0 Then

                            strFileName = Services.ReportCall(CStr(106), "WO_Rabills.rpt", objURLMessage.GetParam("GUID", "").ToString)

                            strSql = "{WO_Header.WO_no}=" & intWONO & ""
                            If intLabourNo > 0 Then
                                strSql = strSql & " and {Wo_Detail.labour_no}=" & intLabourNo & ""
                            End If

                            If objURLMessage.GetParam("Status", "").ToString IsNot Nothing Then
                                If objURLMessage.GetParam("Status", "").ToString <> "" Then
                                    If objURLMessage.GetParam("Status", "").ToString > 0 Then
                                        Status = objURLMessage.GetParam("Status", "").ToString
                                    End If
                                End If
                            End If

                            If Status = 1 Then
                                strSql = strSql & " and {RA_bills.Is_Approved}=1"
                            ElseIf Status = 2 Then
                                strSql = strSql & " and {RA_bills.Is_Approved}=0"
                            End If


                            ' The dates are read again without the non-empty test, so a missing
                            ' date here throws and the Catch reports it.
                            TODT = objURLMessage.GetParam("dtToDate", "").ToString
                            FromDT = objURLMessage.GetParam("dtFromDate", "").ToString


                            ' Only bills with Status 0 are selected in this branch, dated
                            ' inclusively between the two dates, with month and day unpadded.
                            strSql = strSql & " and {RA_bills.Status}=0 and {RA_bills.Date} in date(" & Year(FromDT) & "," & Month(FromDT) & "," & Day(FromDT) & ") to date(" & Year(TODT) & "," & Month(TODT) & "," & Day(TODT) & ")"


                            ReportDocument.Load(strFileName)
                            ReportDelay(ReportDocument)
                            ReportDocument.RecordSelectionFormula = strSql.ToString
                            ShowReport(ReportDocument)

                        Else


                            ' ContractorID is read with the same tests. A positive labour number
                            ' takes priority over it, and the project is used on its own only when
                            ' neither is positive.
                            If objURLMessage.GetParam("ContractorID", "").ToString IsNot Nothing Then

                                If objURLMessage.GetParam("ContractorID", "").ToString <> "" Then
                                    If objURLMessage.GetParam("ContractorID", "").ToString > 0 Then
                                        ContNo = objURLMessage.GetParam("ContractorID", "").ToString
                                    End If
                                End If

                            End If

                            If intLabourNo > 0 Then

                                strFileName = Services.ReportCall(CStr(106), "Labour_rabills.rpt", objURLMessage.GetParam("GUID", "").ToString)

                                strSql = "{WO_Detail.Labour_No}=" & intLabourNo & ""

                                If ContNo > 0 Then
                                    strSql = strSql & " and {RA_Bills.Cont_No}=" & ContNo & ""
                                End If

                                If CatNo > 0 Then

                                    ' The RA_bills.Status=0 clause is added only together with a
                                    ' project.
                                    strSql = strSql & " and {RA_Bills.Proj_no}=" & CatNo & " and {RA_bills.Status}=0"

                                End If

                                If Status = 1 Then
                                    strSql = strSql & " and {RA_bills.Is_Approved}=1"
                                ElseIf Status = 2 Then
                                    strSql = strSql & " and {RA_bills.Is_Approved}=0"
                                End If

                                TODT = objURLMessage.GetParam("dtToDate", "").ToString
                                FromDT = objURLMessage.GetParam("dtFromDate", "").ToString

                                strSql = strSql & " and {RA_bills.Date} in date(" & Year(FromDT) & "," & Month(FromDT) & "," & Day(FromDT) & ") to date(" & Year(TODT) & "," & Month(TODT) & "," & Day(TODT) & ")"
                                If Trim(strtreeid) <> "" Then
                                    strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                                End If


                                ReportDocument.Load(strFileName)
                                ReportDelay(ReportDocument)
                                ReportDocument.RecordSelectionFormula = strSql.ToString
                                ShowReport(ReportDocument)
                            Else

                                ' When no labour, contractor or project number is positive, none
                                ' of these branches runs and the viewer gets no source.
                                If ContNo > 0 Then

                                    strFileName = Services.ReportCall(CStr(106), "cont_RABills.rpt", objURLMessage.GetParam("GUID", "").ToString)

                                    strSql = "{Contractor.Contno}=" & ContNo & ""

                                    If CatNo > 0 Then

                                        strSql = strSql & " and {RA_Bills.Proj_no}=" & CatNo & " and {RA_bills.Status}=0"

                                    End If

                                    If Status = 1 Then
                                        strSql = strSql & " and {RA_bills.Is_Approved}=1"
                                    ElseIf Status = 2 Then
                                        strSql = strSql & " and {RA_bills.Is_Approved}=0"
                                    End If

                                    TODT = objURLMessage.GetParam("dtToDate", "").ToString
                                    FromDT = objURLMessage.GetParam("dtFromDate", "").ToString

                                    strSql = strSql & " and {RA_bills.Date} in date(" & Year(FromDT) & "," & Month(FromDT) & "," & Day(FromDT) & ") to date(" & Year(TODT) & "," & Month(TODT) & "," & Day(TODT) & ")"
                                    If Trim(strtreeid) <> "" Then
                                        strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                                    End If


                                    ReportDocument.Load(strFileName)
                                    ReportDelay(ReportDocument)
                                    ReportDocument.RecordSelectionFormula = strSql.ToString
                                    ShowReport(ReportDocument)

                                ElseIf CatNo > 0 Then

                                    strFileName = Services.ReportCall(CStr(106), "proj_rabills.rpt", objURLMessage.GetParam("GUID", "").ToString)
                                    strSql = "{Project.Projno}=" & CatNo & ""

                                    TODT = objURLMessage.GetParam("dtToDate", "").ToString
                                    FromDT = objURLMessage.GetParam("dtFromDate", "").ToString



                                    strSql = strSql & " and {RA_bills.Status}=0 and {RA_bills.Date} in date(" & Year(FromDT) & "," & Month(FromDT) & "," & Day(FromDT) & ") to date(" & Year(TODT) & "," & Month(TODT) & "," & Day(TODT) & ")"


                                    If Status = 1 Then
                                        strSql = strSql & " and {RA_bills.Is_Approved}=1"
                                    ElseIf Status = 2 Then
                                        strSql = strSql & " and {RA_bills.Is_Approved}=0"
                                    End If
                                    If Trim(strtreeid) <> "" Then
                                        strSql = strSql & " and Left({task.Tree_id}," & CStr(Len(Trim(strtreeid))) & ") = '" & QuoteFormulaText(Trim(strtreeid)) & "'"
                                    End If
                                    ReportDocument.Load(strFileName)
                                    ReportDelay(ReportDocument)
                                    ReportDocument.RecordSelectionFormula = strSql.ToString
                                    ShowReport(ReportDocument)
                                End If
                            End If

                        End If

                    End If
                ' Advance prints one contractor voucher. The voucher id, type and other values
                ' come from the URL with the same non-empty and positive tests, and the voucher
                ' type picks the layout.
                Case "Advance"
                    ObjCont1 = New ContractingDL

                    If objURLMessage.GetParam("cvoucher_Id", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("cvoucher_Id", "").ToString <> "" Then
                            If objURLMessage.GetParam("cvoucher_Id", "").ToString > 0 Then
                                intCVoucher_Id = objURLMessage.GetParam("cvoucher_Id", "").ToString
                            End If
                        End If


                    End If
                    If objURLMessage.GetParam("CVoucher_Type", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("CVoucher_Type", "").ToString <> "" Then
                            If objURLMessage.GetParam("CVoucher_Type", "").ToString > 0 Then
                                CVoucher_Type = objURLMessage.GetParam("CVoucher_Type", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("ContractorID", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("ContractorID", "").ToString <> "" Then
                            If objURLMessage.GetParam("ContractorID", "").ToString > 0 Then
                                ContNo = objURLMessage.GetParam("ContractorID", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("Status", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("Status", "").ToString <> "" Then
                            If objURLMessage.GetParam("Status", "").ToString > 0 Then
                                Status = objURLMessage.GetParam("Status", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("WONo", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("WONo", "").ToString <> "" Then
                            If objURLMessage.GetParam("WONo", "").ToString > 0 Then
                                WO_NO = objURLMessage.GetParam("WONo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("ProjId", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("ProjId", "").ToString <> "" Then
                            If objURLMessage.GetParam("ProjId", "").ToString > 0 Then
                                CatNo = objURLMessage.GetParam("ProjId", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("dtToDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtToDate", "").ToString <> "" Then
                            TODT = objURLMessage.GetParam("dtToDate", "").ToString
                        End If
                    End If
                    If objURLMessage.GetParam("dtFromDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtFromDate", "").ToString <> "" Then
                            FromDT = objURLMessage.GetParam("dtFromDate", "").ToString
                        End If
                    End If
                    ' Rows(0) is read without a row check, so an unknown voucher id throws
                    ' IndexOutOfRangeException, which the Catch reports. IsNothing is False for a
                    ' DBNull field, so only a field that is Nothing ends the method here.
                    dtcontvoucher = ObjCont1.GetVoucherTypeAndWO(intCVoucher_Id)

                    If IsNothing(dtcontvoucher.Rows(0).Item(1)) Then
                        Exit Sub
                    End If
                    ' Voucher types 1, 2, 5 and 7 choose a layout and formula and then fall
                    ' through to the shared Load below. Type 3 loads and shows its own report and
                    ' returns, and type 4 returns with no report.
                    Select Case CVoucher_Type
                        Case 1


                            strFileName = Services.ReportCall(CStr(106), "Debit Note.rpt", objURLMessage.GetParam("GUID", "").ToString)
                            strSql = "{Cont_Voucher.CVoucher_Type}=1 and {Cont_Voucher.CVoucher_Id}=" & intCVoucher_Id & ""

                        Case 2


                            strFileName = Services.ReportCall(CStr(106), "Credit Note.rpt", objURLMessage.GetParam("GUID", "").ToString)
                            strSql = "{Cont_Voucher.CVoucher_Type}=2 and {Cont_Voucher.CVoucher_Id}=" & intCVoucher_Id & ""
                        Case 3


                            ' The work order, contractor and project come from the voucher row and
                            ' replace any URL values. If any of them is 0, the method returns
                            ' without a report.
                            WO_NO = dtcontvoucher.Rows(0).Item("WO_NO")


                            ContNo = dtcontvoucher.Rows(0).Item("Cont_No")
                            CatNo = dtcontvoucher.Rows(0).Item("Proj_no")
                            If WO_NO = 0 Or ContNo = 0 Or CatNo = 0 Then
                                Exit Sub
                            End If

                            dtVoucher = New DataTable
                            dtVoucher = ObjCont1.GetVoucherDetailsForReport(intCVoucher_Id)

                            strFileName = Services.ReportCall(CStr(106), "Advance.rpt", objURLMessage.GetParam("GUID", "").ToString)
                            ReportDocument.Load(strFileName)
                            ' The eight advance totals come from the first row of
                            ' GetVoucherDetailsForReport, so an empty table throws
                            ' IndexOutOfRangeException.
                            ReportDocument.DataDefinition.FormulaFields("wotot").Text = dtVoucher.Rows(0).Item("WOTot")
                            ReportDocument.DataDefinition.FormulaFields("ptot").Text = dtVoucher.Rows(0).Item("PTot")
                            ReportDocument.DataDefinition.FormulaFields("wobal").Text = dtVoucher.Rows(0).Item("WOBal")
                            ReportDocument.DataDefinition.FormulaFields("pbal").Text = dtVoucher.Rows(0).Item("PBal")
                            ReportDocument.DataDefinition.FormulaFields("wototadv").Text = dtVoucher.Rows(0).Item("WoCompl")
                            ReportDocument.DataDefinition.FormulaFields("ptotadv").Text = dtVoucher.Rows(0).Item("PCompl")
                            ReportDocument.DataDefinition.FormulaFields("wobaladv").Text = dtVoucher.Rows(0).Item("WOAdvBal")
                            ReportDocument.DataDefinition.FormulaFields("pbaladv").Text = dtVoucher.Rows(0).Item("PAdvBal")

                            strSql = "{Cont_Voucher.CVoucher_Type}=3 and {Cont_Voucher.CVoucher_Id}=" & intCVoucher_Id & ""

                            ReportDelay(ReportDocument)
                            ReportDocument.RecordSelectionFormula = strSql.ToString
                            ShowReport(ReportDocument)
                            ' Returning here skips the shared Load and formula steps after the
                            ' Select.
                            Exit Sub
                        Case 4


                            Exit Sub

                        Case 5

                            ' Retention release needs a work order from Get_DataContVoucher. With
                            ' no row, the page shows "error finding details" and returns.
                            dtWO = ObjCont1.Get_DataContVoucher(intCVoucher_Id)
                            If dtWO.Rows.Count = 0 Then
                                WO_NO = 0
                                lblMessage.Text = "error finding details"
                                Exit Sub
                            End If
                            WO_NO = dtWO.Rows(0).Item("WO_No")

                            ' Each "if 0 then 0 else value" pair below leaves the variable equal
                            ' to the fetched sum in both branches. These sums are held in Integer
                            ' variables, so a fractional result is rounded by the implicit
                            ' conversion.
                            Header_id = ObjCont1.Get_Sum_DetailHeader(WO_NO)
                            If Header_id = 0 Then
                                dblTot_WOAmt = 0
                            Else
                                dblTot_WOAmt = Header_id
                            End If

                            DtAmt = ObjCont1.Get_Sum_RABill(WO_NO)

                            If DtAmt = 0 Then
                                ToBill = 0
                            Else
                                ToBill = DtAmt
                            End If

                            ' Voucher sums are taken for type 3 and type 4 vouchers of the same
                            ' work order.
                            VoucherAmt = ObjCont1.Get_Sum_ContVoucher(WO_NO, 3)

                            If VoucherAmt = 0 Then
                                RApr_No = 0
                            Else
                                RApr_No = VoucherAmt
                            End If

                            DtRet = ObjCont1.Get_Sum_ContVoucher(WO_NO, 4)
                            If DtRet = 0 Then
                                RetRABill = 0
                            Else
                                RetRABill = DtRet
                            End If

                            RetAmt = dblTot_WOAmt - SmRAbill
                            ' pbal shows the type 3 and type 4 voucher sums added together, so 300
                            ' and 200 give 500. wobaladv shows the type 3 sum alone.
                            customerCode = RApr_No + RetRABill


                            ' NetRetention is read after Refresh on a WOHeader built for the same
                            ' work order.
                            ObjWOHeader = New BusinessLogicLayer.WOHeader(WO_NO)
                            ObjWOHeader.Refresh()

                            strFileName = Services.ReportCall(CStr(106), "Retention Release.rpt", objURLMessage.GetParam("GUID", "").ToString)
                            ReportDocument.Load(strFileName)
                            ReportDocument.DataDefinition.FormulaFields("wotot").Text = dblTot_WOAmt
                            ReportDocument.DataDefinition.FormulaFields("WORABILLS").Text = ToBill
                            ReportDocument.DataDefinition.FormulaFields("WOBALRET").Text = ObjWOHeader.NetRetention
                            ReportDocument.DataDefinition.FormulaFields("pbal").Text = customerCode
                            ReportDocument.DataDefinition.FormulaFields("wobaladv").Text = RApr_No
                            strSql = "{Cont_Voucher.CVoucher_Type}=5 and {Cont_Voucher.CVoucher_Id}=" & intCVoucher_Id & ""

                        Case 7


                            strFileName = Services.ReportCall(CStr(106), "Payment Release.rpt", objURLMessage.GetParam("GUID", "").ToString)

                            strSql = "{Cont_Voucher.CVoucher_Type} = 7 and {Cont_Voucher.CVoucher_Id}=" & intCVoucher_Id & ""

                    End Select



                    ' This is the shared tail for voucher types 1, 2, 5 and 7.
                    ReportDocument.Load(strFileName)
                    ReportDelay(ReportDocument)
                    ReportDocument.RecordSelectionFormula = strSql.ToString
                    ShowReport(ReportDocument)


                ' AdvanceDebit lists vouchers in a date range. Optional filters cover contractor,
                ' project, work order, pending, approval, status and voucher type.
                Case "AdvanceDebit"

                    If objURLMessage.GetParam("ContractorID", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("ContractorID", "").ToString <> "" Then
                            If objURLMessage.GetParam("ContractorID", "").ToString > 0 Then
                                ContNo = objURLMessage.GetParam("ContractorID", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("Pending", "").ToString IsNot Nothing Then


                        ' The text itself is used as a Boolean condition. "True" sets the flag,
                        ' "False" leaves it False, and any other non-empty text throws.
                        If objURLMessage.GetParam("Pending", "").ToString Then
                            boolUnBilled = objURLMessage.GetParam("Pending", "").ToString
                        End If
                    End If


                    If objURLMessage.GetParam("Approve", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("Approve", "").ToString Then
                            boolApproved = objURLMessage.GetParam("Approve", "").ToString
                        End If
                    End If

                    If objURLMessage.GetParam("Status", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("Status", "").ToString <> "" Then
                            If objURLMessage.GetParam("Status", "").ToString > 0 Then
                                Status = objURLMessage.GetParam("Status", "").ToString
                            End If
                        End If
                    End If

                    ' The Filter value carries the voucher type to list.
                    If objURLMessage.GetParam("Filter", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("Filter", "").ToString <> "" Then
                            If objURLMessage.GetParam("Filter", "").ToString > 0 Then
                                CVoucher_Type = objURLMessage.GetParam("Filter", "").ToString
                            End If
                        End If
                    End If

                    If objURLMessage.GetParam("WONo", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("WONo", "").ToString <> "" Then
                            If objURLMessage.GetParam("WONo", "").ToString > 0 Then
                                WO_NO = objURLMessage.GetParam("WONo", "").ToString
                            End If
                        End If

                    End If
                    If objURLMessage.GetParam("ProjId", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("ProjId", "").ToString <> "" Then
                            If objURLMessage.GetParam("ProjId", "").ToString > 0 Then
                                CatNo = objURLMessage.GetParam("ProjId", "").ToString
                            End If
                        End If

                    End If

                    If objURLMessage.GetParam("dtToDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtToDate", "").ToString <> "" Then
                            TODT = objURLMessage.GetParam("dtToDate", "").ToString
                        End If
                    End If
                    If objURLMessage.GetParam("dtFromDate", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("dtFromDate", "").ToString <> "" Then
                            FromDT = objURLMessage.GetParam("dtFromDate", "").ToString
                        End If
                    End If

                    strFileName = Services.ReportCall(CStr(106), "Advance Browse.rpt", objURLMessage.GetParam("GUID", "").ToString)

                    ' The voucher date range is inclusive at both ends.
                    strSql = "{Cont_Voucher.CVoucher_Date} in Date (" & Year(FromDT) & "," & Month(FromDT) & "," & Day(FromDT) & ") to date(" & Year(TODT) & "," & Month(TODT) & "," & Day(TODT) & ")"

                    If ContNo > 0 Then

                        strSql = strSql & " AND {Cont_Voucher.Cont_No}=" & ContNo & ""
                    End If

                    If CatNo > 0 Then

                        strSql = strSql & " AND {Cont_Voucher.Proj_No}=" & CatNo & ""
                    End If
                    If WO_NO > 0 Then
                        strSql = strSql & " AND {Cont_Voucher.wo_No}=" & WO_NO & ""
                    End If


                    If boolUnBilled = True Then
                        strSql = strSql & " AND {Cont_Voucher.RAbill_id}=0"
                    End If

                    ' Here Status 1 selects is_Approved = 0 and Status 2 selects is_Approved = 1,
                    ' the reverse of the RA bill branches.
                    If Status > 0 Then
                        If Status = 1 Then
                            strSql = strSql & " AND {Cont_Voucher.is_Approved} = 0 "
                        ElseIf Status = 2 Then
                            strSql = strSql & " AND {Cont_Voucher.is_Approved} = 1 "
                        End If

                    End If

                    If boolApproved = True Then
                        strSql = strSql & " AND {Cont_Voucher.Status}=0"
                    End If
                    ' Only types 1, 2, 3, 4, 5 and 7 add a type clause, so any other Filter value,
                    ' such as 6, lists every type.
                    If CVoucher_Type = 1 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=1"
                    End If

                    If CVoucher_Type = 2 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=2"
                    End If

                    If CVoucher_Type = 3 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=3"
                    End If
                    If CVoucher_Type = 4 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=4"
                    End If
                    If CVoucher_Type = 5 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=5"
                    End If
                    If CVoucher_Type = 7 Then
                        strSql = strSql & " AND {Cont_Voucher.CVoucher_Type}=7"
                    End If

                    ReportDocument.Load(strFileName)
                    ' The displayed range uses quoted dd/MM/yyyy strings.
                    ReportDocument.DataDefinition.FormulaFields("From").Text = "'" & Format(FromDT, "dd/MM/yyyy") & "'"
                    ReportDocument.DataDefinition.FormulaFields("To").Text = "'" & Format(TODT, "dd/MM/yyyy") & "'"
                    ReportDocument.RecordSelectionFormula = strSql.ToString
                    ShowReport(ReportDocument)


                ' EnquiryFloat selects enquiry rows for one enquiry and a set of contractors.
                Case "EnquiryFloat"

                    If objURLMessage.GetParam("ContractorIds", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("ContractorIds", "").ToString <> "" Then
                            If objURLMessage.GetParam("ContractorIds", "").ToString > 0 Then
                                strContName = objURLMessage.GetParam("ContractorIds", "").ToString
                            End If
                        End If
                    End If

                    If objURLMessage.GetParam("EnquiryId", "").ToString IsNot Nothing Then


                        If objURLMessage.GetParam("EnquiryId", "").ToString <> "" Then
                            If objURLMessage.GetParam("EnquiryId", "").ToString > 0 Then
                                intEnquiryID = objURLMessage.GetParam("EnquiryId", "").ToString
                            End If
                        End If

                    End If


                    strFileName = Services.ReportCall(CStr(106), "Enquiry.rpt", objURLMessage.GetParam("GUID", "").ToString)

                    ' ContractorIds is placed inside Crystal's in [...] list exactly as received,
                    ' so a value of 12 gives "in[12]". An absent EnquiryId stays 0.
                    strSql = "{Enquiry_Detail_Web.Enquiry_Id} = " & intEnquiryID & " and {Enquiry_Float_Web.Contractor_Id} in[" & strContName & "]"
                    ReportDocument.Load(strFileName)
                    ReportDelay(ReportDocument)
                    ReportDocument.RecordSelectionFormula = strSql.ToString
                    ShowReport(ReportDocument)
                ' QuotationComparison calls QuotationCompareDetails_QuotIDWisePrint with the
                ' comparison id before loading its report. The report then selects
                ' TempQotationComparison rows with the same QuotComp_Id, and a missing id stays 0.
                Case "QuotationComparison"
                    If objURLMessage.GetParam("QuotationCompareId", "").ToString IsNot Nothing Then

                        If objURLMessage.GetParam("QuotationCompareId", "").ToString <> "" Then
                            If objURLMessage.GetParam("QuotationCompareId", "").ToString > 0 Then
                                RETURNS = objURLMessage.GetParam("QuotationCompareId", "").ToString
                            End If
                        End If


                    End If
                    ObjContractingDL3 = New ContractingDL
                    ObjContractingDL3.QuotationCompareDetails_QuotIDWisePrint(RETURNS)
                    strFileName = Services.ReportCall(CStr(106), "QuotationComparision.rpt", objURLMessage.GetParam("GUID", "").ToString)
                    strSql = "{TempQotationComparison.QuotComp_Id} =" & RETURNS & ""
                    ReportDocument.Load(strFileName)
                    ReportDelay(ReportDocument)
                    ReportDocument.RecordSelectionFormula = strSql.ToString
                    ShowReport(ReportDocument)
            End Select



        Catch ex As Exception
            ' A failure in any branch ends here without showing the report. Any data-layer calls
            ' made before the failure, such as the LabourControl inserts, are not undone by this
            ' handler.
            Dim strAdditionalInfo As New StringBuilder

            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub
End Class
