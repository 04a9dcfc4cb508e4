' Renders a Crystal Reports report, chosen by the FileName query-string value, into the CRReport
' viewer. Page_Load calls DisplayReport, which first parses the common filters (project, work
' order, labour, dates, tree id). Then, for each report name, it picks a .rpt file through
' Services.ReportCall and sometimes calls data-layer or business-layer methods first. It loads the
' page's single ReportDocument, sets formula fields and a Crystal record-selection formula, and
' passes the document to ShowReport. ShowReport points every table at the configured server and
' binds the viewer, and Page_Unload later closes and disposes that same document. Failures at each
' stage go through ExceptionHandler, which puts the message in lblMessage.
Imports BusinessLogicLayer
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.Exception
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI.WebControls.PlaceHolder
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' Report viewer page. One instance serves one request, and its single ReportDocument is used from
''' DisplayReport until Page_Unload.
''' </summary>
Public Class WOBudget
    Inherits PageBase

    ''' <summary>
    ''' This document is shared by three methods. DisplayReport loads the chosen .rpt into it and
    ''' sets its formulas, ShowReport binds it to the viewer, and Page_Unload closes and disposes
    ''' it. ShowReport leaves it open, so unload is the one place it is released.
    ''' </summary>
    Dim objReportDocument As New ReportDocument

    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The base page's load runs before any report work starts.
        MyBase.Page_Load(sender, e)
        Try

            DisplayReport()

        Catch ex As Exception
            ' Logging context is built from the session as "User=...; Comp=..." and passed as
            ' extra info to ExceptionHandler. The same pattern is repeated in every catch block of
            ' the page.
            Dim additionalInfo As New StringBuilder
            additionalInfo.Append("User=" & Session("username"))
            additionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, additionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs at the end of the request, after the viewer has used the document. Closing before
    ''' disposing releases the report engine's hold on the loaded file and connections for this
    ''' request. Errors here are reported the same way as load errors.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try

            objReportDocument.Close()
            objReportDocument.Dispose()
            ' Forces a full garbage collection at once rather than waiting for the runtime to
            ' schedule one.
            GC.Collect()
        Catch ex As Exception
            Dim additionalInfo As New StringBuilder
            additionalInfo.Append("User=" & Session("username"))
            additionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, additionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same logon rewrite as ShowReport, but takes the catalog and server from the ...Test
    ''' app-setting keys. It has no Try, so a missing setting or a logon failure propagates to the
    ''' caller. It closes and disposes rptDoc right after binding, so the caller must not use that
    ''' document afterwards.
    ''' </summary>
    Private Sub ShowDSNLessReport(ByVal rptDoc As ReportDocument)

        Dim objDatabase As Database
        Dim objTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim objTableLogOnInfo As TableLogOnInfo

        Dim objConnectionInfo As New ConnectionInfo
        ' AppSettings returns Nothing for a missing key, and calling ToString on it then throws
        ' NullReferenceException.
        objConnectionInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalogTest").ToString
        objConnectionInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceNameTest").ToString
        ' CBool converts the setting's text to the flag. Text that it cannot convert throws
        ' InvalidCastException before any table is touched.
        objConnectionInfo.IntegratedSecurity = CBool(ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString)

        ' SQL user name and password are set only when the setting reads FALSE after trimming and
        ' upper-casing. Otherwise the connection relies on integrated security.
        If ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString.Trim.ToUpper = "FALSE" Then
            objConnectionInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString
            objConnectionInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString
        End If

        ' Every table of the report gets the same ConnectionInfo, so all of its tables query one
        ' server and catalog.
        objDatabase = rptDoc.Database
        'change the database in CR to access new server 
        For Each objTable In objDatabase.Tables
            objTableLogOnInfo = objTable.LogOnInfo
            objTableLogOnInfo.ConnectionInfo = objConnectionInfo
            ' Changing the LogOnInfo object alone is not enough; ApplyLogOnInfo is what pushes the
            ' new connection into the table.
            objTable.ApplyLogOnInfo(objTableLogOnInfo)


        Next
        CRReport.HasCrystalLogo = False
        CRReport.HasToggleGroupTreeButton = False 'should be available in Crystal Enterprize.
        ' The viewer is bound only after all tables carry the new logon, so it queries the
        ' configured server rather than the one saved in the .rpt file.
        CRReport.ReportSource = rptDoc
        CRReport.DataBind()
        rptDoc.Close()
        rptDoc.Dispose()
    End Sub

    ''' <summary>
    ''' Connects every table of an already loaded document to the catalog and server named by the
    ''' ReportsInitialCatalog and ReportsDatasourceName keys, then binds it to CRReport. Callers
    ''' must set RecordSelectionFormula and formula fields before calling, because the viewer takes
    ''' the document as it is here. The document is left open for Page_Unload, and errors are
    ''' reported through ExceptionHandler rather than thrown.
    ''' </summary>
    Private Sub ShowReport(ByVal rptDoc As ReportDocument)
        Try

            Dim objDatabase As Database
            Dim objTable As CrystalDecisions.CrystalReports.Engine.Table
            Dim objTableLogOnInfo As TableLogOnInfo

            Dim objConnectionInfo As New ConnectionInfo
            objConnectionInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString
            objConnectionInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceName").ToString

            ' Same credential rule as ShowDSNLessReport: UserID and Password are filled in only
            ' when ReportsIntegratedSecurity is FALSE.
            objConnectionInfo.IntegratedSecurity = CBool(ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString)
            If ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString.Trim.ToUpper = "FALSE" Then
                objConnectionInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString
                objConnectionInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString
            End If

            objDatabase = rptDoc.Database

            'change the database in CR to access new server 
            For Each objTable In objDatabase.Tables
                objTableLogOnInfo = objTable.LogOnInfo
                objTableLogOnInfo.ConnectionInfo = objConnectionInfo
                objTable.ApplyLogOnInfo(objTableLogOnInfo)
            Next
            CRReport.HasCrystalLogo = False
            CRReport.HasToggleGroupTreeButton = False 'should be available in Crystal Enterprize.
            ' From here on the viewer uses the selection formula and formula fields that
            ' DisplayReport set on this document.
            CRReport.ReportSource = rptDoc
            CRReport.DataBind()
        Catch ex As Exception
            Dim additionalInfo As New StringBuilder
            additionalInfo.Append("User=" & Session("username"))
            additionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, additionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns an exception into display text through Services.ErrorHandlingService and shows it in
    ''' lblMessage. The page label "Report.aspx" is joined directly to the caller's extra info (user
    ''' and company) and passed along with the exception.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As System.Exception, Optional strAdditionalInfo As String = "")

        Try
            lblMessage.Text = Services.ErrorHandlingService(ex, "Report.aspx" & strAdditionalInfo)
        Catch ex3 As Exception
            ' Reached only if the error service itself fails. The second exception's full text is
            ' written straight into the response under a red "Error in Application" heading.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex3.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Polls HasRecords at most as many times as the integer value of the ReportDelay app setting,
    ''' leaving as soon as it reads True. Each pass is one property read with no pause between
    ''' passes. For example, with a setting of 5 and HasRecords False throughout, it reads the
    ''' property five times and returns. Callers run it after Load and before setting
    ''' RecordSelectionFormula.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Dim iReportDelay As Integer = 0
        ' The app setting is text, so it is converted to a number for each comparison.
        Do While iReportDelay < ConfigurationManager.AppSettings("ReportDelay")
            ' Comparing a Boolean with Nothing is the same as comparing it with False, so the
            ' empty Then branch keeps looping while HasRecords is False.
            If objReportDocument.HasRecords = Nothing Then
            Else
                Exit Do
            End If
            iReportDelay += 1
        Loop
    End Sub

    ''' <summary>
    ''' Builds a Crystal string literal by wrapping value in single quotes and doubling any quote
    ''' inside it, so A'B becomes 'A''B' and cannot end the literal early. value must not be
    ''' Nothing, because Replace is called on it.
    ''' </summary>
    Private Function CrystalString(ByVal value As String) As String
        Return "'" & value.Replace("'", "''") & "'"
    End Function
    ''' <summary>
    ''' Fills a DataSet from the SP_Web_GetReportTables stored procedure and gives it to the report
    ''' with SetDataSource, instead of using a database logon, then binds the viewer. Result sets
    ''' are matched to report table names purely by position, so the procedure must return them in
    ''' the order listed below.
    ''' </summary>
    Private Sub ReportByDataset(ByVal rptDoc As ReportDocument)

        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        Dim ds As New DataSet()
        myConnection.ConnectionString = ConfigurationManager.ConnectionStrings("HighriseContractingWebConnectionString").ConnectionString
        myConnection.Open()
        myCommand.Connection = myConnection
        myCommand.CommandText = "SP_Web_GetReportTables"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim dsD As New DataSet()
        Dim da As New SqlDataAdapter()
        da.SelectCommand = myCommand
        ' Fill reads every result set the procedure returns into dsD as Table, Table1, Table2 and
        ' so on, in the order they arrive.
        da.Fill(dsD)

        ' After Fill, the rest of the method works only on the in-memory tables.
        myConnection.Close()
        ds.Tables("RABill_RPT").Merge(dsD.Tables(0))
        ' Reset clears result set 0, rows and columns, once it has been merged.
        dsD.Tables(0).Reset()
        ds.Tables("RA_bills").Merge(dsD.Tables(1))
        ds.Tables("Work_Completion").Merge(dsD.Tables(2))
        ds.Tables("contractor").Merge(dsD.Tables(3))
        ds.Tables("WO_Header").Merge(dsD.Tables(4))
        ds.Tables("Project").Merge(dsD.Tables(5))
        ds.Tables("contractor_1").Merge(dsD.Tables(6))
        ds.Tables("Users").Merge(dsD.Tables(7))
        ds.Tables("Users_Approved").Merge(dsD.Tables(8))
        ds.Tables("voucher").Merge(dsD.Tables(9))

        ds.Tables("Employee_Approve").Merge(dsD.Tables(10))
        ds.Tables("Employee").Merge(dsD.Tables(11))
        ds.Tables("Account").Merge(dsD.Tables(12))
        ds.Tables("TDS").Merge(dsD.Tables(13))
        ds.Tables("WO_Detail").Merge(dsD.Tables(14))
        ds.Tables("V_WO_BlockTaskNo").Merge(dsD.Tables(15))
        ds.Tables("TASK").Merge(dsD.Tables(16))
        ds.Tables("Cont_Voucher").Merge(dsD.Tables(17))
        ' Result set 17 is merged into three report tables: Cont_Voucher, Cont_Voucher_1 and
        ' Cont_Voucher_2.
        ds.Tables("Cont_Voucher_1").Merge(dsD.Tables(17))
        ds.Tables("Cont_Voucher_2").Merge(dsD.Tables(17))
        ' Result set 18 is the highest index read here; any later result sets are ignored.
        ds.Tables("Company").Merge(dsD.Tables(18))
        ' With SetDataSource the report reads these in-memory tables instead of opening its own
        ' connection.
        rptDoc.SetDataSource(ds)
        CRReport.HasCrystalLogo = False
        CRReport.HasToggleGroupTreeButton = False 'should be available in Crystal Enterprize.
        CRReport.ReportSource = rptDoc
        CRReport.DataBind()


    End Sub
    ''' <summary>
    ''' Dispatches to one report and does nothing unless FileName is in the query string. It parses
    ''' the common filters once, and then Select Case on FileName picks the report and builds its
    ''' Crystal record-selection formula in sqlwhereStr. Each branch follows the same order: choose
    ''' the .rpt name, make any data-preparation call, Load, set formula fields, optionally call
    ''' ReportDelay, set RecordSelectionFormula, then ShowReport. Formula fields can only be set
    ''' after Load. A query value that fails conversion ends in the outer Catch.
    ''' </summary>
    Private Sub DisplayReport()
        Try

            Dim strReportName As String = ""

            Dim iWOProjno As Integer
            Dim iWOLLabourno As Integer
            Dim iStatusno As Integer
            Dim iRaBillNo As Integer
            Dim iRAwono As Integer
            Dim iRetToDate As Integer
            Dim dtToDate As Date
            Dim dtFromDate As Date
            Dim iRevisionNo As Integer
            ' Collects the Crystal record-selection formula clause by clause, using {Table.Field}
            ' references and Crystal functions. It is assigned to RecordSelectionFormula just
            ' before ShowReport.
            Dim sqlwhereStr As New StringBuilder

            Dim iReportID As Integer
            Dim iContractorNo As Integer
            Dim strTreeid As String = String.Empty
            Dim iCvoucherID As Integer  'cvoucher_Id
            Dim iCVoucherType As Integer
            Dim iPrintItemWise As Integer
            ' Zero stands for "not given"; the > 0 tests below treat 0 as absent.
            iWOProjno = 0
            iWOLLabourno = 0
            Dim strContID As String = ""

            ' All filters depend on FileName being present, so a request without it renders an
            ' empty page with no message.
            If Not IsNothing(Request.QueryString("FileName")) Then
                If Not IsNothing(Request.QueryString("ProjId")) AndAlso Request.QueryString("ProjId") <> "" Then
                    ' Under late binding the query text is converted to a number for this
                    ' comparison; non-numeric text throws InvalidCastException, which the outer
                    ' Catch reports.
                    If Request.QueryString("ProjId") > 0 Then
                        ' Assigning the text to an Integer converts it, so ProjId=12 gives 12.
                        iWOProjno = Request.QueryString("ProjId")
                    End If
                End If

                If Not IsNothing(Request.QueryString("WONo")) AndAlso Request.QueryString("WONo") <> "" Then
                    If Request.QueryString("WONo") > 0 Then
                        iRAwono = Request.QueryString("WONo")
                    End If
                End If

                If Not IsNothing(Request.QueryString("LabourNo")) AndAlso Request.QueryString("LabourNo") <> "" Then
                    If Request.QueryString("LabourNo") > 0 Then
                        iWOLLabourno = Request.QueryString("LabourNo")
                    End If
                End If

                ' The date text is converted using the server's current culture. If it is omitted,
                ' the variable keeps Date's default value, and that value goes into the date
                ' filters of the branches that do not re-read it.
                If Not IsNothing(Request.QueryString("dtToDate")) AndAlso Request.QueryString("dtToDate") <> "" Then

                    dtToDate = Request.QueryString("dtToDate")
                End If

                If Not IsNothing(Request.QueryString("dtFromDate")) AndAlso Request.QueryString("dtFromDate") <> "" Then

                    dtFromDate = Request.QueryString("dtFromDate")

                End If

                ' Tree id later filters tasks by prefix: Left({task.Tree_id}, n) = 'prefix', where
                ' n is the trimmed length. For example, TreeID 01.02 gives Left({task.Tree_id},5)
                ' = '01.02'.
                If Not IsNothing(Request.QueryString("TreeID")) AndAlso Request.QueryString("TreeID") <> "" Then

                    strTreeid = Request.QueryString("TreeID")

                End If

                ' FileName is compared as an exact string. A name that matches no Case shows no
                ' report and no message.
                Select Case Request.QueryString("FileName")

                    ' Work-order reports. PrintSelectedItemWise picks the layout: 1 is
                    ' project-wise, 2 labour-wise and 3 contractor-wise, each only when there is
                    ' no WONo, and 4 is the project-wise work-order report. Any WONo above 0
                    ' switches to the single work-order budget report, whatever the print mode.
                    Case "WOBrowse" 'Hide

                        ' The print mode is read only for this report name; it stays 0 when it is
                        ' absent or not positive.
                        If Not IsNothing(Request.QueryString("PrintSelectedItemWise")) AndAlso Request.QueryString("PrintSelectedItemWise") <> "" Then

                            If Request.QueryString("PrintSelectedItemWise") > 0 Then

                                iPrintItemWise = Request.QueryString("PrintSelectedItemWise")


                            End If
                        End If

                        If iPrintItemWise = 1 And iRAwono = 0 Then
                            strReportName = Services.ReportCall("project_wo.rpt")
                        End If
                        If iPrintItemWise = 2 Then
                            strReportName = Services.ReportCall("labour_wo.rpt")
                        End If

                        If iPrintItemWise = 3 Then
                            strReportName = Services.ReportCall("cont_wo.rpt")
                        End If


                        ' This branch needs print mode 1, 2 or 3 and no WONo; everything else goes
                        ' to the Else branch.
                        If (iPrintItemWise = 1 Or iPrintItemWise = 2 Or iPrintItemWise = 3) And iRAwono = 0 Then
                            objReportDocument.Load(strReportName)
                            If iWOProjno > 0 Then
                                sqlwhereStr.Append("{Project.Projno}=" & iWOProjno & "")
                            End If

                            ' Crystal's date(y,m,d) is built with Format "yyyy,MM,dd". The
                            ' from-date is inclusive and the to-date exclusive. The RA bill
                            ' branches below use "in ... to ...", which includes both ends.
                            sqlwhereStr.Append(" and {WO_Detail.WODetail_Date} >= date(" & Format(dtFromDate, "yyyy,MM,dd") & ")  ")
                            sqlwhereStr.Append(" and {WO_Detail.WODetail_Date} < date(" & Format(dtToDate, "yyyy,MM,dd") & ") ")



                            ' Status, ContNo and RevisionID are read only inside this branch and
                            ' the work-order branch below. Each adds its clause only when it is
                            ' above 0.
                            If Not IsNothing(Request.QueryString("Status")) AndAlso Request.QueryString("Status") <> "" Then
                                If Request.QueryString("Status") > 0 Then
                                    iStatusno = Request.QueryString("Status")
                                    sqlwhereStr.Append(" and {WO_Detail.WOdetail_Status}=" & iStatusno & "")
                                End If
                            End If
                            If Not IsNothing(Request.QueryString("ContNo")) AndAlso Request.QueryString("ContNo") <> "" Then
                                If Request.QueryString("ContNo") > 0 Then
                                    iContractorNo = Request.QueryString("ContNo")
                                    sqlwhereStr.Append(" AND {Contractor.Contno}=" & iContractorNo & "")
                                End If
                            End If

                            If iWOLLabourno > 0 Then
                                sqlwhereStr.Append(" AND {WO_Detail.Labour_No}=" & iWOLLabourno & "")
                            End If

                            If Not IsNothing(Request.QueryString("RevisionID")) AndAlso Request.QueryString("RevisionID") <> "" Then
                                If Request.QueryString("RevisionID") > 0 Then
                                    iRevisionNo = Request.QueryString("RevisionID")
                                    sqlwhereStr.Append(" AND {WO_Detail.Revision}=" & iRevisionNo & "")

                                End If
                            End If
                            If strTreeid <> "" Then
                                ' CrystalString quotes the trimmed tree id, and Len of the same
                                ' trimmed text sets how many leading characters of task.Tree_id
                                ' are compared.
                                sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                            End If
                            ' Header text for the period is wrapped in single quotes so the
                            ' formula yields a string, laid out day, month, year.
                            objReportDocument.DataDefinition.FormulaFields("FromDate").Text = "'" & Format(dtFromDate, "dd/MM/yyyy") & "'"
                            objReportDocument.DataDefinition.FormulaFields("ToDate").Text = "'" & Format(dtToDate, "dd/MM/yyyy") & "'"

                            ' The selection formula is applied after the formula fields and just
                            ' before binding.
                            objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                            ShowReport(objReportDocument)
                        Else
                            ' Reached when a WONo was given, or with print mode 4 and no WONo.
                            If iRAwono > 0 Or iPrintItemWise = 4 Then
                                Dim objWOBud As BusinessLogicLayer.WOHeader
                                Dim objWOD As DataAccessLayer.WODL

                                If iRAwono > 0 Then
                                    objWOD = New DataAccessLayer.WODL
                                    ' RptWOBudgetInsert is called with the WO number before the
                                    ' report file is chosen and loaded.
                                    objWOD.RptWOBudgetInsert(iRAwono)


                                    strReportName = Services.ReportCall("work order.rpt")
                                Else
                                    ' Print mode 4 without a WONo uses the project-wise layout; no
                                    ' budget call is made.
                                    strReportName = Services.ReportCall("WorkOrderProjwise.rpt")
                                End If

                                sqlwhereStr.Append("{WO_Header.Project_Id}=" & iWOProjno & "")
                                If iRAwono > 0 Then
                                    sqlwhereStr.Append(" and {WO_Header.WO_no}=" & iRAwono & "")
                                End If
                                If iWOLLabourno > 0 Then
                                    sqlwhereStr.Append(" and {WO_Detail.Labour_No}=" & iWOLLabourno & "")
                                End If
                                If Not IsNothing(Request.QueryString("RevisionID")) AndAlso Request.QueryString("RevisionID") <> "" Then
                                    If Request.QueryString("RevisionID") > 0 Then
                                        iRevisionNo = Request.QueryString("RevisionID")
                                        sqlwhereStr.Append(" and {WO_Detail.Revision}=" & iRevisionNo & "")
                                    End If
                                End If
                                If Not IsNothing(Request.QueryString("Status")) AndAlso Request.QueryString("Status") <> "" Then
                                    If Request.QueryString("Status") > 0 Then
                                        iStatusno = Request.QueryString("Status")
                                        sqlwhereStr.Append(" and {WO_Detail.WOdetail_Status}=" & iStatusno & "")
                                    End If
                                End If
                                If strTreeid <> "" Then
                                    sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                                End If

                                sqlwhereStr.Append(" and {WO_Detail.WODetail_Date} >= date(" & Format(dtFromDate, "yyyy,MM,dd") & ")  ")
                                sqlwhereStr.Append(" and {WO_Detail.WODetail_Date} < date(" & Format(dtToDate, "yyyy,MM,dd") & ") ")
                                ' The header object is built on every pass through here, but it is
                                ' refreshed, and its totals read, only when there is a WO number.
                                objWOBud = New BusinessLogicLayer.WOHeader(iRAwono)
                                If iRAwono > 0 Then
                                    objWOBud.Refresh()
                                End If

                                objReportDocument.Load(strReportName)

                                ' Totals are written as bare numbers, so these formulas are
                                ' numeric.
                                If iRAwono > 0 Then
                                    objReportDocument.DataDefinition.FormulaFields("TOTWOMATAMT").Text = "" & objWOBud.Material_Amount & ""
                                    objReportDocument.DataDefinition.FormulaFields("TOTWOLABAMT").Text = "" & objWOBud.Tot_LabAmt & ""

                                    ' This formula wraps the material-plus-labour sum in single
                                    ' quotes, which makes it a string formula unlike the others.
                                    objReportDocument.DataDefinition.FormulaFields("TOTWOAMT1").Text = "'" & objWOBud.Material_Amount + objWOBud.Tot_LabAmt & "'"
                                    objReportDocument.DataDefinition.FormulaFields("TOTWOWCTAMT").Text = "" & objWOBud.Tot_WorkTax & ""

                                    objReportDocument.DataDefinition.FormulaFields("TOTWOSTAXAMT").Text = "" & objWOBud.Tot_ServiceTax & ""

                                End If
                            End If
                            ' ReportDelay runs on the loaded document, and the selection formula
                            ' is set after it.
                            ReportDelay(objReportDocument)
                            objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                            ShowReport(objReportDocument)


                        End If

                    ' RA bill reports, checked in this order: bill and WO number gives the single
                    ' bill report; WO number alone gives that WO's bills; otherwise labour, then
                    ' contractor, then project. With none of these, nothing is shown.
                    Case "RABill" 'Hide

                        ' The bill number is read only for this report name and stays 0 when
                        ' absent.
                        If Not IsNothing(Request.QueryString("RaBillsNo")) AndAlso Request.QueryString("RaBillsNo") <> "" Then
                            If Request.QueryString("RaBillsNo") > 0 Then


                                iRaBillNo = Request.QueryString("RaBillsNo")

                            End If

                        End If


                        ' Both numbers must be above 0; a bill number without a WO number falls to
                        ' the later branches.
                        If (iRaBillNo > 0 And iRAwono > 0) Then
                            Dim objRA As DataAccessLayer.RABillDL
                            Dim dtRA As DataTable


                            Dim objwo As BusinessLogicLayer.WOHeader

                            objRA = New DataAccessLayer.RABillDL

                            strReportName = Services.ReportCall("RABillNew.rpt")
                            ' RABILLRPT is called with the bill, the WO and the session GUID
                            ' before the bill rows are checked and before the report loads.
                            objRA.RABILLRPT(iRaBillNo, iRAwono, SessionManager.GUID)

                            dtRA = objRA.GetRABillsNoWise(iRaBillNo)
                            ' When no rows are found for the bill, a message is shown and the
                            ' method stops, so nothing is bound to the viewer.
                            If dtRA.Rows.Count = 0 Then
                                lblMessage.Text = "Error in RA Bill"
                                Return
                            End If

                            objwo = New BusinessLogicLayer.WOHeader(iRAwono)
                            objwo.Refresh()
                            ' Retention to date: with a total retention of 5000 and a from-date
                            ' sum of 2000, the field gets 3000. A from-date sum of 0 means the
                            ' whole 5000 is used.
                            Dim iTotWORetAmt As Integer
                            iTotWORetAmt = objRA.Get_Sum_RetAmt(iRaBillNo, iRAwono)
                            iRetToDate = objRA.Get_SumAmtFromDate(iRaBillNo, iRAwono)

                            If iRetToDate = 0 Then
                                iRetToDate = iTotWORetAmt
                            Else

                                iRetToDate = iTotWORetAmt - iRetToDate
                            End If

                            objReportDocument.Load(strReportName)


                            objReportDocument.DataDefinition.FormulaFields("WorkOrderAmount").Text = "" & objwo.TotAmt & ""
                            objReportDocument.DataDefinition.FormulaFields("TotWORAbillret").Text = "" & iRetToDate & ""
                            objReportDocument.DataDefinition.FormulaFields("RatevarAmt").Text = "" & objRA.GetRateVarAmt(iRaBillNo) & ""
                            objReportDocument.DataDefinition.FormulaFields("QtyvarAmt").Text = "" & objRA.GetQtyVarAmt(iRaBillNo) & ""
                            Dim iTotWo As Integer
                            iTotWo = objRA.Get_TotRABILLAmt(iRaBillNo, iRAwono)
                            ' A zero total is written as 0, and any other total as itself; the
                            ' Integer is converted to text by the assignment.
                            If iTotWo = 0 Then
                                objReportDocument.DataDefinition.FormulaFields("TotWORAbillAmt").Text = 0
                            Else
                                objReportDocument.DataDefinition.FormulaFields("TotWORAbillAmt").Text = iTotWo
                            End If


                            ' The bill report selects exactly one WO and one bill, and may be
                            ' narrowed further by tree-id prefix.
                            sqlwhereStr.Append("{WO_Header.WO_No}=" & iRAwono & " and {RA_bills.RA_BillNo}=" & iRaBillNo & "")
                            If strTreeid <> "" Then
                                sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                            End If


                            objReportDocument.Load(strReportName)
                            objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                            ShowReport(objReportDocument)
                            Return
                        Else
                            ' WO number with no bill number gives every RA bill of that WO; this
                            ' branch returns once the report is shown.
                            If iRAwono > 0 And iRaBillNo = 0 Then

                                strReportName = Services.ReportCall("WO_Rabills.rpt")

                                sqlwhereStr.Append("{WO_Header.WO_no}=" & iRAwono & "")
                                If iWOLLabourno > 0 Then
                                    sqlwhereStr.Append(" and {Wo_Detail.labour_no}=" & iWOLLabourno & "")
                                End If


                                If Not IsNothing(Request.QueryString("Status")) AndAlso Request.QueryString("Status") <> "" Then
                                    If Request.QueryString("Status") > 0 Then
                                        iStatusno = Request.QueryString("Status")

                                    End If
                                End If

                                ' Dates are re-read with CDate here, replacing the values parsed
                                ' at the top.
                                dtToDate = CDate(Request.QueryString("dtToDate"))
                                dtFromDate = CDate(Request.QueryString("dtFromDate"))

                                ' Status 1 keeps approved bills (Is_Approved=1) and 2 keeps
                                ' unapproved ones; any other value leaves approval unfiltered.
                                If iStatusno = 1 Then
                                    sqlwhereStr.Append(" and {RA_bills.Is_Approved}=1")
                                ElseIf iStatusno = 2 Then
                                    sqlwhereStr.Append(" and {RA_bills.Is_Approved}=0")
                                End If
                                ' Only bills with Status 0 are kept. The date range is built from
                                ' Year, Month and Day, and "in date(...) to date(...)" includes
                                ' both the start and end dates.
                                sqlwhereStr.Append(" and {RA_bills.Status}=0 and {RA_bills.Date} in date(" & Year(dtFromDate) & "," & Month(dtFromDate) & "," & Day(dtFromDate) & ") to date(" & Year(dtToDate) & "," & Month(dtToDate) & "," & Day(dtToDate) & ")")


                                objReportDocument.Load(strReportName)
                                ReportDelay(objReportDocument)
                                objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                                ShowReport(objReportDocument)


                                Return

                            End If
                        End If

                        ' ContractorID is read only on this fall-through path, after both WO-based
                        ' branches have been ruled out.
                        If Not IsNothing(Request.QueryString("ContractorID")) AndAlso Request.QueryString("ContractorID") <> "" Then
                            If Request.QueryString("ContractorID") > 0 Then
                                iContractorNo = Request.QueryString("ContractorID")
                            End If
                        End If

                        ' Labour number takes precedence over contractor and project on this path.
                        If iWOLLabourno > 0 Then
                            'Labour_No

                            strReportName = Services.ReportCall("Labour_rabills.rpt")

                            sqlwhereStr.Append("{WO_Detail.Labour_No}=" & iWOLLabourno & "")

                            If iContractorNo > 0 Then
                                sqlwhereStr.Append(" and {RA_Bills.Cont_No}=" & iContractorNo & "")
                            End If

                            If iWOProjno > 0 Then
                                ' The project filter and Status=0 are added together, so without a
                                ' project this branch adds no status clause.
                                sqlwhereStr.Append(" and {RA_Bills.Proj_no}=" & iWOProjno & " and {RA_bills.Status}=0")
                            End If

                            ' This branch also re-reads both dates with CDate, like the WO-only
                            ' branch.
                            dtToDate = CDate(Request.QueryString("dtToDate"))
                            dtFromDate = CDate(Request.QueryString("dtFromDate"))
                            If iStatusno = 1 Then
                                sqlwhereStr.Append(" and {RA_bills.Is_Approved}=1")
                            ElseIf iStatusno = 2 Then
                                sqlwhereStr.Append(" and {RA_bills.Is_Approved}=0")
                            End If
                            ' The date range is inclusive at both ends, the same as the other RA
                            ' bill branches.
                            sqlwhereStr.Append(" and {RA_bills.Date} in date(" & Year(dtFromDate) & "," & Month(dtFromDate) & "," & Day(dtFromDate) & ") to date(" & Year(dtToDate) & "," & Month(dtToDate) & "," & Day(dtToDate) & ")")

                            If Trim(strTreeid) <> "" Then
                                sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                            End If


                            objReportDocument.Load(strReportName)
                            ReportDelay(objReportDocument)
                            objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                            ShowReport(objReportDocument)

                            Return
                        Else
                            ' Contractor without labour gives the contractor-wise RA bill report.
                            If iContractorNo > 0 Then

                                strReportName = Services.ReportCall("cont_RABills.rpt")

                                sqlwhereStr.Append("{Contractor.Contno}=" & iContractorNo & "")

                                ' As in the labour branch, the Status=0 clause is added only
                                ' together with a project number.
                                If iWOProjno > 0 Then
                                    sqlwhereStr.Append(" and {RA_Bills.Proj_no}=" & iWOProjno & " and {RA_bills.Status}=0")
                                End If

                                dtToDate = CDate(Request.QueryString("dtToDate"))
                                dtFromDate = CDate(Request.QueryString("dtFromDate"))
                                If iStatusno = 1 Then
                                    sqlwhereStr.Append(" and {RA_bills.Is_Approved}=1")
                                ElseIf iStatusno = 2 Then
                                    sqlwhereStr.Append(" and {RA_bills.Is_Approved}=0")
                                End If
                                sqlwhereStr.Append(" and {RA_bills.Date} in date(" & Year(dtFromDate) & "," & Month(dtFromDate) & "," & Day(dtFromDate) & ") to date(" & Year(dtToDate) & "," & Month(dtToDate) & "," & Day(dtToDate) & ")")

                                If Trim(strTreeid) <> "" Then
                                    sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                                End If


                                objReportDocument.Load(strReportName)
                                ReportDelay(objReportDocument)
                                objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                                ShowReport(objReportDocument)
                                Return
                            Else

                                ' Project alone gives the project-wise RA bill report. With no
                                ' project either, the case ends without showing anything.
                                If iWOProjno > 0 Then

                                    strReportName = Services.ReportCall("proj_rabills.rpt")

                                    sqlwhereStr.Append("{Project.Projno}=" & iWOProjno & "")
                                    dtToDate = CDate(Request.QueryString("dtToDate"))
                                    dtFromDate = CDate(Request.QueryString("dtFromDate"))
                                    ' Here Status=0 and the inclusive date range are always added,
                                    ' before the approval and tree-id clauses.
                                    sqlwhereStr.Append(" and {RA_bills.Status}=0 and {RA_bills.Date} in date(" & Year(dtFromDate) & "," & Month(dtFromDate) & "," & Day(dtFromDate) & ") to date(" & Year(dtToDate) & "," & Month(dtToDate) & "," & Day(dtToDate) & ")")
                                    If iStatusno = 1 Then
                                        sqlwhereStr.Append(" and {RA_bills.Is_Approved}=1")
                                    ElseIf iStatusno = 2 Then
                                        sqlwhereStr.Append(" and {RA_bills.Is_Approved}=0")
                                    End If
                                    If Trim(strTreeid) <> "" Then
                                        sqlwhereStr.Append(" and Left({task.Tree_id}," & Len(Trim(strTreeid)) & ") = " & CrystalString(Trim(strTreeid)))
                                    End If

                                    objReportDocument.Load(strReportName)
                                    ReportDelay(objReportDocument)
                                    objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                                    ShowReport(objReportDocument)

                                End If
                            End If


                        End If
                    ' Material reports for RA bills. A bill number wins over a WO number: the
                    ' detail report covers one bill and the summary covers all of a WO's bills.
                    ' Both exclude bills whose Status is 1.
                    Case "RABillMaterial"

                        If Not IsNothing(Request.QueryString("RaBillsNo")) AndAlso Request.QueryString("RaBillsNo") <> "" Then
                            If Request.QueryString("RaBillsNo") > 0 Then


                                iRaBillNo = Request.QueryString("RaBillsNo")

                            End If
                        End If

                        If iRaBillNo > 0 Then

                            ' The viewer is refreshed before ShowReport assigns the new document
                            ' to it.
                            CRReport.RefreshReport()

                            strReportName = Services.ReportCall("RABillMat_Detail.rpt")

                            sqlwhereStr.Append("{RA_bills.RA_BillNo} =" & iRaBillNo & " and {RA_bills.Status} <> 1")


                        ElseIf iRAwono > 0 Then

                            strReportName = Services.ReportCall("RABillMat_summary.rpt")

                            sqlwhereStr.Append("{WO_Header.WO_No} = " & iRAwono & " and {RA_bills.Status} <> 1 ")

                        End If

                        ' The Load, ReportDelay, selection and show steps are shared by both the
                        ' detail and the summary choice.
                        objReportDocument.Load(strReportName)
                        ReportDelay(objReportDocument)
                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)

                    ' Contractor voucher reports. CVoucher_Type picks the layout: 1 debit note, 2
                    ' credit note, 3 advance, 4 mobilisation (no report), 5 retention release, 7
                    ' payment release. Each selection matches both the type and the voucher id.
                    Case "Advance"

                        Dim objADVDeb As New DataAccessLayer.AdvanceAndDebitDL
                        If Not IsNothing(Request.QueryString("cvoucher_Id")) AndAlso Request.QueryString("cvoucher_Id") <> "" Then
                            If Request.QueryString("cvoucher_Id") > 0 Then
                                iCvoucherID = Request.QueryString("cvoucher_Id")
                            End If
                        End If
                        If Not IsNothing(Request.QueryString("CVoucher_Type")) AndAlso Request.QueryString("CVoucher_Type") <> "" Then
                            If Request.QueryString("CVoucher_Type") > 0 Then
                                iCVoucherType = Request.QueryString("CVoucher_Type")
                            End If
                        End If

                        Dim dtvoucher As DataTable
                        ' The voucher is looked up first. An empty result makes Rows(0) throw into
                        ' the outer Catch, and a Nothing in its second column returns without a
                        ' report.
                        dtvoucher = objADVDeb.GetVoucherTypeAndWO(iCvoucherID)

                        If IsNothing(dtvoucher.Rows(0).Item(1)) Then
                            Return
                        End If
                        ' The type comes from the query string, not from the voucher looked up
                        ' above.
                        Select Case iCVoucherType
                            Case 1 'Debit Note
                                strReportName = Services.ReportCall("Debit Note.rpt")
                                sqlwhereStr.Append("{Cont_Voucher.CVoucher_Type}=" & 1 & " and {Cont_Voucher.CVoucher_Id}=" & iCvoucherID & "")
                            Case 2 'Credit Note
                                strReportName = Services.ReportCall("Credit Note.rpt")
                                sqlwhereStr.Append("{Cont_Voucher.CVoucher_Type}=" & 2 & " and {Cont_Voucher.CVoucher_Id}=" & iCvoucherID & "")
                            Case 3 'Advance

                                ' An advance needs WO, contractor and project from the voucher
                                ' row; if any of them is 0, the method returns without a report.
                                iRAwono = dtvoucher.Rows(0)("WO_NO")
                                iContractorNo = dtvoucher.Rows(0)("Cont_No")
                                iWOProjno = dtvoucher.Rows(0)("Proj_no")

                                If iRAwono = 0 Or iContractorNo = 0 Or iWOProjno = 0 Then
                                    Return
                                End If

                                Dim dtAdv As New DataTable
                                ' The eight formula fields below come from the first row of the
                                ' voucher details, so an empty result throws into the outer Catch.
                                dtAdv = objADVDeb.GetVoucherDetailsForReport(iCvoucherID)

                                strReportName = Services.ReportCall("Advance.rpt")
                                objReportDocument.Load(strReportName)

                                ' Each field takes one column of that row. WO figures and project
                                ' figures are kept in separate fields, for both the totals and
                                ' balances and the advance figures.
                                objReportDocument.DataDefinition.FormulaFields("wotot").Text = dtAdv.Rows(0)("WOTot")
                                objReportDocument.DataDefinition.FormulaFields("ptot").Text = dtAdv.Rows(0)("PTot")
                                objReportDocument.DataDefinition.FormulaFields("wobal").Text = dtAdv.Rows(0)("WOBal")
                                objReportDocument.DataDefinition.FormulaFields("pbal").Text = dtAdv.Rows(0)("PBal")

                                objReportDocument.DataDefinition.FormulaFields("wototadv").Text = dtAdv.Rows(0)("WoCompl")
                                objReportDocument.DataDefinition.FormulaFields("ptotadv").Text = dtAdv.Rows(0)("PCompl")
                                objReportDocument.DataDefinition.FormulaFields("wobaladv").Text = dtAdv.Rows(0)("WOAdvBal")
                                objReportDocument.DataDefinition.FormulaFields("pbaladv").Text = dtAdv.Rows(0)("PAdvBal")

                                sqlwhereStr.Append("{Cont_Voucher.CVoucher_Type}=" & 3 & " and {Cont_Voucher.CVoucher_Id}=" & iCvoucherID & "")

                                ReportDelay(objReportDocument)
                                objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                                ShowReport(objReportDocument)
                                Return
                            Case 4 'Mobilisation

                                ' Mobilisation vouchers return here, so no report is shown for
                                ' them.
                                Return


                            Case 5 'Retention Release

                                Dim dtContVoucher As DataTable
                                Dim iTotWo As Integer

                                Dim iTotADVRAbill As Integer

                                Dim ITotDetail As Integer
                                Dim ITotRABILL As Integer
                                Dim ITOTADV As Integer
                                Dim ITOTRET As Integer
                                Dim iWOBal As Integer
                                Dim iPBal As Integer


                                ' A retention release needs a voucher row to find its WO; without
                                ' one, "error finding details" is shown and the method stops.
                                dtContVoucher = objADVDeb.Get_DataContVoucher(iCvoucherID)
                                If dtContVoucher.Rows.Count = 0 Then

                                    iRAwono = 0
                                    Me.lblMessage.Text = "error finding details"
                                    Return
                                Else
                                    iRAwono = dtContVoucher.Rows(0)("WO_No")
                                End If

                                ' Each sum is taken for the voucher's WO. The If/Else pairs below
                                ' set the shown value to 0 when the sum is 0 and to the sum
                                ' otherwise.
                                ITotDetail = objADVDeb.Get_Sum_DetailHeader(iRAwono)
                                If ITotDetail = 0 Then
                                    iTotWo = 0
                                Else
                                    iTotWo = ITotDetail
                                End If

                                ITotRABILL = objADVDeb.Get_Sum_RABill(iRAwono)
                                If ITotRABILL = 0 Then
                                    iTotADVRAbill = 0
                                Else
                                    iTotADVRAbill = ITotRABILL
                                End If

                                ITOTADV = objADVDeb.Get_Sum_ContVoucher(iRAwono, 3)
                                If ITOTADV = 0 Then
                                    iWOBal = 0
                                Else
                                    iWOBal = ITOTADV
                                End If

                                ITOTRET = objADVDeb.Get_Sum_ContVoucher(iRAwono, 4)
                                If ITOTRET = 0 Then
                                    iPBal = 0
                                Else
                                    iPBal = ITOTRET
                                End If

                                ' pbal is the sum of the type 3 and type 4 totals. For example,
                                ' 1000 and 500 give 1500, while wobaladv shows the 1000 alone.
                                Dim itotwoadvret = iWOBal + iPBal
                                Dim objwo As BusinessLogicLayer.WOHeader
                                objwo = New BusinessLogicLayer.WOHeader(iRAwono)
                                objwo.Refresh()

                                ' The report is loaded before its formula fields are set;
                                ' NetRetention comes from the refreshed WO header.
                                strReportName = Services.ReportCall("Retention Release.rpt")
                                objReportDocument.Load(strReportName)

                                objReportDocument.DataDefinition.FormulaFields("wotot").Text = iTotWo
                                objReportDocument.DataDefinition.FormulaFields("WORABILLS").Text = iTotADVRAbill
                                objReportDocument.DataDefinition.FormulaFields("WOBALRET").Text = objwo.NetRetention
                                objReportDocument.DataDefinition.FormulaFields("pbal").Text = itotwoadvret
                                objReportDocument.DataDefinition.FormulaFields("wobaladv").Text = iWOBal
                                ' Types 1, 2, 5 and 7 only build their selection here and leave
                                ' Load and show to the shared tail.
                                sqlwhereStr.Append("{Cont_Voucher.CVoucher_Type}=" & 5 & " and {Cont_Voucher.CVoucher_Id}=" & iCvoucherID & "")


                            ' Payment release uses the same type-and-id selection and no formula
                            ' fields.
                            Case 7 'Payment Release
                                strReportName = Services.ReportCall("Payment Release.rpt")
                                sqlwhereStr.Append("{Cont_Voucher.CVoucher_Type} = 7" & " and {Cont_Voucher.CVoucher_Id}=" & iCvoucherID & "")

                        End Select

                        ' Shared tail for voucher types 1, 2, 5 and 7; types 3 and 4 have already
                        ' returned.
                        objReportDocument.Load(strReportName)
                        ReportDelay(objReportDocument)
                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)

                    ' Voucher browse over a date range, optionally narrowed by contractor,
                    ' project, WO, pending, approval status and record status.
                    Case "AdvanceDebit"

                        Dim bPendingADv As Boolean = False
                        Dim bApproveADV As Boolean = False
                        Dim iAdvVoucherType As Integer = 0

                        If Not IsNothing(Request.QueryString("ContractorID")) AndAlso Request.QueryString("ContractorID") <> "" Then
                            If Request.QueryString("ContractorID") > 0 Then
                                iContractorNo = Request.QueryString("ContractorID")
                            End If
                        End If

                        ' Pending and Approve are compared with True, so their text is converted
                        ' to Boolean: "true" in any case passes, and other non-Boolean text throws
                        ' into the outer Catch.
                        If Not IsNothing(Request.QueryString("Pending")) AndAlso Request.QueryString("Pending") = True Then
                            bPendingADv = Request.QueryString("Pending")
                        End If
                        If Not IsNothing(Request.QueryString("Approve")) AndAlso Request.QueryString("Approve") = True Then
                            bApproveADV = Request.QueryString("Approve")
                        End If

                        ' Status is read here separately from the WOBrowse branch.
                        If Not IsNothing(Request.QueryString("Status")) AndAlso Request.QueryString("Status") <> "" Then
                            If Request.QueryString("Status") > 0 Then
                                iStatusno = Request.QueryString("Status")

                            End If
                        End If

                        strReportName = Services.ReportCall("Advance Browse.rpt")

                        ' The date range uses the dates parsed at the top, which are not re-read
                        ' here, and includes both ends.
                        sqlwhereStr.Append("{Cont_Voucher.CVoucher_Date} in Date (" & Year(dtFromDate) & "," & Month(dtFromDate) & "," & Day(dtFromDate) & ") to date(" & Year(dtToDate) & "," & Month(dtToDate) & "," & Day(dtToDate) & ")")
                        If iContractorNo > 0 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.Cont_No}=" & iContractorNo & "")
                        End If
                        If iWOProjno > 0 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.Proj_No}=" & iWOProjno & "")
                        End If
                        If iRAwono > 0 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.wo_No}=" & iRAwono & "")
                        End If

                        If bPendingADv = True Then
                            ' Pending keeps only vouchers whose RAbill_id is 0.
                            sqlwhereStr.Append(" AND {Cont_Voucher.RAbill_id}=0")
                        End If
                        ' Here status 1 selects is_Approved = 0 and status 2 selects is_Approved =
                        ' 1, the reverse of the RA bill branches.
                        If iStatusno > 0 Then
                            If iStatusno = 1 Then


                                sqlwhereStr.Append(" AND {Cont_Voucher.is_Approved} = 0 ")
                            ElseIf iStatusno = 2 Then


                                sqlwhereStr.Append(" AND {Cont_Voucher.is_Approved} = 1 ")
                            End If
                        End If
                        ' Approve keeps only vouchers whose Status is 0.
                        If bApproveADV = True Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.Status}=0")
                        End If
                        ' iAdvVoucherType is set to 0 above. Each of the values 1 to 5 and 7 would
                        ' add one matching CVoucher_Type clause, and 0 adds none.
                        If iAdvVoucherType = 1 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=1")
                        End If
                        If iAdvVoucherType = 2 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=2")
                        End If
                        If iAdvVoucherType = 3 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=3")
                        End If
                        If iAdvVoucherType = 4 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=4")
                        End If
                        If iAdvVoucherType = 5 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=5")
                        End If
                        If iAdvVoucherType = 7 Then
                            sqlwhereStr.Append(" AND {Cont_Voucher.CVoucher_Type}=7")
                        End If

                        objReportDocument.Load(strReportName)

                        ' Header text for the period is quoted as a string, laid out day, month,
                        ' year.
                        objReportDocument.DataDefinition.FormulaFields("From").Text = "'" & Format(dtFromDate, "dd/MM/yyyy") & "'"
                        objReportDocument.DataDefinition.FormulaFields("To").Text = "'" & Format(dtToDate, "dd/MM/yyyy") & "'"
                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)

                    ' Builds rows for this user in Rpt_LabourControl and reports on them. It reads
                    ' rows with the material and project filters, calls DeleteRPTLabourControl for
                    ' this user and company, inserts each row read back with user, company and
                    ' session GUID, and then selects by user and company name.
                    Case "LabourControlReport"

                        Dim objlc As New BusinessLogicLayer.LabourControlBL
                        Dim dtlc As DataTable
                        ' The material number is kept as text and passed on unchanged; it stays
                        ' empty when absent or not positive.
                        Dim iMatNo As String = ""

                        Dim proj As String = ""

                        If (IsNothing(Request.QueryString("materialNo")) = False) AndAlso (Request.QueryString("materialNo") <> "") AndAlso (Request.QueryString("materialNo") > 0) Then
                            iMatNo = Request.QueryString("materialNo")

                        End If

                        ' The ProjectList text is compared with 0 and then passed on as a string.
                        If Not IsNothing(Request.QueryString("ProjectList")) AndAlso Request.QueryString("ProjectList") <> "" Then
                            If Request.QueryString("ProjectList") > 0 Then


                                proj = Request.QueryString("ProjectList")

                            End If
                        End If

                        ' The read comes first, then the deletion, then the inserts, so this
                        ' report's rows are written after the delete call.
                        dtlc = objlc.GetRPTLabourControl(iMatNo, proj, SessionManager.GUID)
                        objlc.DeleteRPTLabourControl(Session("username"), Session("CompName"))

                        For Each dr As DataRow In dtlc.Rows

                            Dim iProjelect As Integer = 0
                            Dim iLeadTime As Integer = 0
                            Dim iWOLeadTime As Integer = 0

                            ' DBNull project, lead-time and WO lead-time values become 0 for this
                            ' row.
                            If Not IsDBNull(dr.Item("projno")) Then
                                iProjelect = dr.Item("projno")
                            End If

                            If Not IsDBNull(dr.Item("Labour_No")) Then
                                iWOLLabourno = dr.Item("Labour_No")

                            End If

                            If Not IsDBNull(dr.Item("Lead_Time")) Then
                                iLeadTime = dr.Item("Lead_Time")
                            End If
                            If Not IsDBNull(dr.Item("WO_LeadTime")) Then
                                iWOLeadTime = dr.Item("WO_LeadTime")

                            End If

                            ' Project and item names are passed straight from the row; the numeric
                            ' columns have been cleaned of DBNull above.
                            objlc.InsertRPTLabourControl(iProjelect, dr.Item("projnm"), iWOLLabourno, dr.Item("Item_Name"), iWOLeadTime, iLeadTime, Session("username"), Session("CompName"), SessionManager.GUID)


                        Next

                        ' The report shows only rows tagged with this session's user name and
                        ' company name.
                        sqlwhereStr.Append("{Rpt_LabourControl.User_Name}='" & Session("username") & "' and {Rpt_LabourControl.Comp_Name}='" & Session("CompName") & "'")
                        strReportName = Services.ReportCall("Labour_Control.rpt")
                        objReportDocument.Load(strReportName)

                        ReportDelay(objReportDocument)


                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)

                    ' Enquiry report for one enquiry, limited to the contractors listed in
                    ' ContractorIds.
                    Case "EnquiryFloat" ' Hide


                        ' The contractor ids are kept as text so they can be placed inside the
                        ' Crystal list below.
                        If Not IsNothing(Request.QueryString("ContractorIds")) AndAlso Request.QueryString("ContractorIds") <> "" Then
                            If Request.QueryString("ContractorIds") > 0 Then
                                strContID = Request.QueryString("ContractorIds").ToString()
                            End If
                        End If

                        If Not IsNothing(Request.QueryString("EnquiryId")) AndAlso Request.QueryString("EnquiryId") <> "" Then
                            If Request.QueryString("EnquiryId") > 0 Then
                                iReportID = Request.QueryString("EnquiryId")
                            End If
                        End If

                        strReportName = Services.ReportCall("Enquiry.rpt")

                        sqlwhereStr.Append("{Enquiry_Detail_Web.Enquiry_Id}=" & iReportID & "")
                        ' Crystal's "in [...]" tests membership in the listed values, so
                        ' ContractorIds 7 gives "in[7]".
                        sqlwhereStr.Append(" and {Enquiry_Float_Web.Contractor_Id} in[" & strContID & "]")
                        objReportDocument.Load(strReportName)

                        ReportDelay(objReportDocument)
                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)
                    ' Quotation comparison report for one comparison id.
                    Case "QuotationComparison"

                        Dim iQuotationCompareId As Integer
                        Dim objENQ As BusinessLogicLayer.EnquiryGenerationBL

                        If Not IsNothing(Request.QueryString("QuotationCompareId")) AndAlso Request.QueryString("QuotationCompareId") <> "" Then
                            If Request.QueryString("QuotationCompareId") > 0 Then
                                iQuotationCompareId = Request.QueryString("QuotationCompareId")
                            End If
                        End If

                        objENQ = New BusinessLogicLayer.EnquiryGenerationBL
                        ' QuotationCompareDetails_QuotIDWisePrint is called with the id before the
                        ' report loads.
                        objENQ.QuotationCompareDetails_QuotIDWisePrint(iQuotationCompareId)
                        strReportName = Services.ReportCall("QuotationComparision.rpt")
                        ' The report then selects the TempQotationComparison rows with that id.
                        sqlwhereStr.Append("{TempQotationComparison.QuotComp_Id}=" & iQuotationCompareId & "")

                        objReportDocument.Load(strReportName)
                        ReportDelay(objReportDocument)
                        objReportDocument.RecordSelectionFormula = sqlwhereStr.ToString
                        ShowReport(objReportDocument)
                End Select
            End If

        Catch ex As Exception
            ' Failures in parsing, data calls, Load or formula fields end up here; ShowReport
            ' reports its own binding errors.
            Dim additionalInfo As New StringBuilder
            additionalInfo.Append("User=" & Session("username"))
            additionalInfo.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, additionalInfo.ToString)
        End Try

    End Sub
End Class
