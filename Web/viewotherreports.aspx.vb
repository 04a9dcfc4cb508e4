' Serves a page that shows one of two Crystal Reports in a viewer, picked by the FileName
' query-string value. On load, the base page load runs first. DisplayReport then loads the
' matching report file from the path returned by Services.ReportCall and builds a record selection
' formula from query-string filters. It hands the document to ShowReport, which points every table
' at the reporting database named in appSettings and binds the viewer. One ReportDocument field is
' shared by these steps and is closed and disposed when the page unloads, while each step passes
' its exceptions, with the session user and company, to ExceptionHandler.
Imports Microsoft.VisualBasic.Strings
Imports System
Imports System.Collections
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web
Imports System.Text
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports System.Security.Cryptography

Imports CrystalDecisions
Imports CrystalDecisions.Web
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


''' <summary>
''' Implements IRequiresSessionState so the Session values read here (username, CompName and the WC
''' Browse criteria) are available during the request.
''' </summary>
Public Class ViewOtherReports
    Inherits Global.PageBase
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Controls"
    Protected WithEvents imgBack As Global.System.Web.UI.WebControls.Image
    Protected WithEvents hlinkBack As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CrystalReportViewer1 As Global.CrystalDecisions.Web.CrystalReportViewer
    Protected WithEvents hdParentPage As Global.System.Web.UI.HtmlControls.HtmlInputHidden
#End Region

#Region "Variables"
    ''' <summary>
    ''' Created with the page instance and used by DisplayReport, ShowReport and the Unload handler,
    ''' so it holds at most one loaded report per request.
    ''' </summary>
    Dim objReportDocument As New ReportDocument
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Gives each table in the report the same connection settings, then binds the viewer. A
    ''' missing appSettings key comes back as Nothing, and its ToString throws into the catch, so
    ''' the viewer is then left unbound.
    ''' </summary>
    Private Sub ShowReport(ByVal rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        Try

            Dim myConnectionInfo As New ConnectionInfo()
            myConnectionInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString()
            myConnectionInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceName").ToString()
            ' CBool accepts text such as "True" or "False"; any other text throws, and the report
            ' is not bound.
            myConnectionInfo.IntegratedSecurity = CBool(ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString())

            ' User ID and password are set only when the same setting reads FALSE after trimming
            ' and upper-casing, so " false " also qualifies; otherwise the logon uses integrated
            ' security.
            If "FALSE" = ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString().Trim().ToUpper() Then
                myConnectionInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString()
                myConnectionInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString()
            End If

            ' Each table's LogOnInfo is read, given the shared ConnectionInfo and handed back with
            ' ApplyLogOnInfo, one table at a time.
            Dim tables As Tables = rptDoc.Database.Tables
            For Each table As CrystalDecisions.CrystalReports.Engine.Table In tables
                Dim tableLogonInfo As TableLogOnInfo = table.LogOnInfo
                tableLogonInfo.ConnectionInfo = myConnectionInfo
                table.ApplyLogOnInfo(tableLogonInfo)
            Next

            ' The viewer is configured and given its source last, so DataBind renders with the
            ' selection formula already set by DisplayReport.
            CrystalReportViewer1.HasCrystalLogo = False
            CrystalReportViewer1.HasToggleGroupTreeButton = False
            CrystalReportViewer1.ReportSource = rptDoc
            CrystalReportViewer1.DataBind()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the text returned by Services.ErrorHandlingServiceForPopup, tagged with this page's
    ''' name and the user/company text. If that call fails, the fallback writes a red heading and
    ''' the second exception's text, not the original one, straight into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")

        Try
            lblMessage.Text = Services.ErrorHandlingServiceForPopup(ex, "ViewOtherReports", strAdditionalInfo)
        Catch ex1 As Exception
            Me.Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + ex1.ToString)
        End Try
    End Sub

#End Region

#Region "EVENTS"


    ''' <summary>
    ''' Page_Load Method
    ''' Calling function from code behind to access Report 
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The base page load runs before the report is built, so whatever it sets up is in place
        ' first.
        MyBase.Page_Load(sender, e)

        Try
            DisplayReport()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Closes and then disposes the shared document at page unload, after the viewer has rendered;
    ''' GC.Collect then requests an immediate collection.
    ''' </summary>
    Public Sub ViewOtherReports_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objReportDocument.Close()
            objReportDocument.Dispose()
            GC.Collect()
        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only the FileName values "WC Browse" and "Bill Browse" load a report. With any other value
    ''' or none, the formula stays empty and no report file has been loaded when it is assigned and
    ''' ShowReport runs.
    ''' </summary>
    Private Sub DisplayReport()
        'Code for Viewing the Reports Incode on View_date
        Try
            Dim strSqlStatement As New StringBuilder
            Dim Bill_Id As Int32
            Dim WONo, ExecutedBy, Labno, ContNo, ProjNo, WORevNo As Int32
            Dim Dt1, Dt2, BillDate As DateTime
            Dim strPath As String
            Dim strUserName As String = Session("username")
            Dim mychar As String = """"
            Dim mychar2 As String = ""
            Dim WONOName As String
            Dim LabourName As String
            Dim ProjectName As String
            Dim ContName As String
            Dim ExecuteByName As String
            Dim Fname, Flink As String 'fname=filename; flink=filelink to be viewed into
            Dim Billed, UnBilled, Approved, UnApproved As Boolean

            'filename is title given for particular bill, the same can be seen on browse, flink is file physical path written into database

            If Not IsNothing(Request.QueryString("FileName")) Then

                ' The back link is hidden whenever FileName is supplied.
                hlinkBack.Visible = False

                Select Case Request.QueryString("FileName")
                    Case "WC Browse"

                        ' The criteria are gathered from the query string into a dictionary,
                        ' placed in Session, copied to ViewState and removed from Session again,
                        ' so only ViewState keeps them. Each value is the raw query-string text or
                        ' Nothing.
                        Dim htReportCriteria As New Generic.Dictionary(Of String, Object)

                        Session("WCBrowseReportCriteria") = Nothing

                        htReportCriteria.Add("FileName", Request.QueryString("FileName"))
                        htReportCriteria.Add("Projectno", Request.QueryString("Projectno"))
                        htReportCriteria.Add("LabourNo", Request.QueryString("LabourNo"))
                        htReportCriteria.Add("WONO", Request.QueryString("WONO"))
                        htReportCriteria.Add("ExecutedBy", Request.QueryString("ExecutedBy"))
                        htReportCriteria.Add("ContractorNo", Request.QueryString("ContractorNo"))
                        htReportCriteria.Add("WORevNo", Request.QueryString("WORevNo"))


                        htReportCriteria.Add("ProjectName", Request.QueryString("ProjectName"))
                        htReportCriteria.Add("LabourName", Request.QueryString("LabourName"))
                        htReportCriteria.Add("WONOName", Request.QueryString("WONOName"))
                        htReportCriteria.Add("ContName", Request.QueryString("ContName"))
                        htReportCriteria.Add("ExecutedByName", Request.QueryString("ExecutedByName"))
                        htReportCriteria.Add("FromDate", Request.QueryString("FromDate"))
                        htReportCriteria.Add("ToDate", Request.QueryString("ToDate"))
                        htReportCriteria.Add("Billed", Request.QueryString("Billed"))
                        htReportCriteria.Add("UnBilled", Request.QueryString("UnBilled"))
                        htReportCriteria.Add("Approved", Request.QueryString("Approved"))
                        htReportCriteria.Add("UnApproved", Request.QueryString("UnApproved"))

                        Session("WCBrowseReportCriteria") = htReportCriteria

                        ViewState("ReportCriteria") = Session("WCBrowseReportCriteria")

                        Session("WCBrowseReportCriteria") = Nothing

                        If Not IsNothing(ViewState("ReportCriteria")) Then

                            Dim criteria As New Generic.Dictionary(Of String, Object)
                            criteria = CType(ViewState("ReportCriteria"), Dictionary(Of String, Object))

                            ' Missing values become defaults: Convert.ToInt32 and CType give 0 for
                            ' Nothing and CType to Boolean gives False, so an absent filter turns
                            ' its clause off below. Text that is not a number throws and ends in
                            ' ExceptionHandler.
                            ProjNo = Convert.ToInt32(criteria("Projectno"))
                            ProjectName = CType(criteria("ProjectName"), String)

                            ' A missing FromDate or ToDate becomes the default DateTime, and the
                            ' range then starts or ends there.
                            Dt1 = CType(criteria("FromDate"), Date)
                            Dt2 = CType(criteria("ToDate"), Date)
                            ContNo = CType(criteria("ContractorNo"), Int32)
                            ContName = CType(criteria("ContName"), String)


                            UnBilled = CType(criteria("UnBilled"), Boolean)
                            Labno = CType(criteria("LabourNo"), Int32)
                            LabourName = CType(criteria("LabourName"), String)



                            WONo = CType(criteria("WONO"), Int32)
                            WONOName = CType(criteria("WONOName"), String)
                            WORevNo = CType(criteria("WORevNo"), Int32)
                            ExecutedBy = CType(criteria("ExecutedBy"), Int32)
                            ExecuteByName = CType(criteria("ExecutedByName"), String)

                            Billed = CType(criteria("Billed"), Boolean)
                            Approved = CType(criteria("Approved"), Boolean)
                            UnApproved = CType(criteria("UnApproved"), Boolean)

                            ' Services.ReportCall turns the report name into the path passed to
                            ' Load.
                            strPath = "WC_Browse.Rpt"
                            Fname = Services.ReportCall(strPath)
                            objReportDocument.Load(Fname)

                            ' Builds a Crystal date range from the parts of each date; month 3 and
                            ' day 7 give date(year,3 ,7). The range is always present, and every
                            ' later clause is added with And.
                            strSqlStatement.Append("{Work_Completion.WC_Date} in date(" + CType(Dt1.Year, String) + "," + CType(Dt1.Month, String) + " ," + CType(Dt1.Day, String) + ") to date(" + CType(Dt2.Year, String) + "," + CType(Dt2.Month, String) + " ," + CType(Dt2.Day, String) + ")")

                            ' Each numeric filter is added only when non-zero, so 0 means no
                            ' filter. For example, ProjNo 12 with Labno 0 adds " And
                            ' {Project.Projno} = 12" and no labour clause.
                            If ProjNo <> 0 Then
                                strSqlStatement.Append(" And {Project.Projno} = " + CType(ProjNo, String) + "" + "")
                            End If
                            If Labno <> 0 Then
                                strSqlStatement.Append(" And {WO_Detail.Labour_No} = " + CType(Labno, String) + "" + "")
                            End If
                            If ContNo <> 0 Then
                                strSqlStatement.Append(" And {WO_Header.Contractor_Id} =  " + CType(ContNo, String) + "" + "")
                            End If
                            If WONo <> 0 Then
                                strSqlStatement.Append(" And {WO_Header.WO_No} = " + CType(WONo, String) + "" + "")
                            End If
                            If WORevNo <> 0 Then
                                strSqlStatement.Append(" And {WO_Detail.Revision} = " + CType(WORevNo, String) + "" + "")
                            End If
                            If ExecutedBy <> 0 Then
                                strSqlStatement.Append(" And {contractor_BY.contno} = " + CType(ExecutedBy, String) + "" + "")
                            End If


                            ' Billed keeps rows with a non-zero RABill_Id and UnBilled keeps rows
                            ' where it is 0. The checks are independent, so setting both adds both
                            ' conditions and no record can meet them.
                            If Billed = True Then
                                strSqlStatement.Append(" and {Work_Completion.RABill_Id} <> 0 ")
                            End If


                            If UnBilled = True Then
                                strSqlStatement.Append(" and {Work_Completion.RABill_Id} = 0 ")
                            End If

                            ' Approved maps to Status 1 and UnApproved to Status 0, combined in
                            ' the same independent way.
                            If Approved = True Then
                                strSqlStatement.Append(" and {Work_Completion.Status} = 1 ")
                            End If

                            If UnApproved = True Then
                                strSqlStatement.Append(" and {Work_Completion.Status} = 0 ")
                            End If

                            ' The formula fields receive quoted string literals, so the report
                            ' shows the range as text in dd/MM/yyyy form.
                            objReportDocument.DataDefinition.FormulaFields.Item("FromDate").Text = "'" & Format(Dt1, "dd/MM/yyyy") & "'"
                            objReportDocument.DataDefinition.FormulaFields.Item("ToDate").Text = "'" & Format(Dt2, "dd/MM/yyyy") & "'"
                        End If

                    ' Bill Browse loads IssueSlip.Rpt before reading any of its parameters.
                    Case "Bill Browse"
                        strPath = "IssueSlip.Rpt"
                        Fname = Services.ReportCall(strPath)
                        objReportDocument.Load(Fname)
                        ' ProjNo and Bill_Id stay 0 when absent. Unlike the WC Browse filters,
                        ' both are always written into the formula, so 0 is matched literally.
                        If Not IsNothing(Request.QueryString("ProjNo")) Then
                            ProjNo = Convert.ToInt32(Request.QueryString("ProjNo"))
                        End If


                        If Not IsNothing(Request.QueryString("Bill_Id")) Then
                            Bill_Id = CType(Request.QueryString("Bill_Id"), Int32)
                        End If
                        ' A missing Bill_Date leaves Dt1 at the default DateTime, and that value
                        ' then forms the date clause below.
                        If Not IsNothing(Request.QueryString("Bill_Date")) Then
                            Dt1 = CType(Request.QueryString("Bill_Date"), Date)
                        End If

                        strSqlStatement.Append("{Sales_Bills.Bill_id}=" + CType(Bill_Id, String) + " ")
                        strSqlStatement.Append(" and {Issue.ProjNo}=" + CType(ProjNo, String) + "")

                        ' With ToDate, issues dated from Bill_Date through ToDate are kept;
                        ' without it, only issues dated exactly on Bill_Date match.
                        If Not IsNothing(Request.QueryString("ToDate")) Then
                            Dt2 = CType(Request.QueryString("ToDate"), Date)
                            strSqlStatement.Append(" and {Issue.Issue_Date} in date(" + CType(Dt1.Year, String) + "," + CType(Dt1.Month, String) + " ," + CType(Dt1.Day, String) + ") to date(" + CType(Dt2.Year, String) + "," + CType(Dt2.Month, String) + " ," + CType(Dt2.Day, String) + ")")
                        Else
                            strSqlStatement.Append(" and {Issue.Issue_Date}= date(" + CType(Dt1.Year, String) + "," + CType(Dt1.Month, String) + " ," + CType(Dt1.Day, String) + ")")

                        End If

                End Select

            End If
            ' The formula is set after the Select so either case's text, or an empty string,
            ' reaches the document before ShowReport binds it.
            objReportDocument.RecordSelectionFormula = strSqlStatement.ToString
            ShowReport(objReportDocument)

        Catch ex As Exception
            Dim strAdditionalInfo As New StringBuilder
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks HasRecords up to the number of times given by the ReportDelay setting and stops early
    ''' once the document reports records. No pause is taken between checks, so the setting bounds a
    ''' count of checks, not a time.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Dim i As Integer = 0
        ' The setting is converted to Double on each pass; a missing or non-numeric value throws,
        ' and this method has no catch of its own.
        While i < CType(ConfigurationManager.AppSettings("ReportDelay"), Double)
            If objReportDocument.HasRecords Then
                Exit While
            End If
            i += 1
        End While
    End Sub


End Class
