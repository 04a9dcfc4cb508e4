' Renders one of two Crystal Reports labour requisition reports, chosen by query string, in a page
' viewer. On load, DisplayReport loads the chosen .rpt file into the page-level report document
' and applies date formulas and a record selection formula. ShowReport then points every report
' table at the reports database from AppSettings and binds the viewer. Unload closes and disposes
' that same document, and every failure is routed to ExceptionHandler with the session user and
' company appended.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Configuration

Partial Public Class ViewLabourReqReports : Inherits PageBase : Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Report document shared by DisplayReport, which loads it, and the Unload handler, which
    ''' closes and disposes it, so each request gets a fresh instance.
    ''' </summary>
    Dim objReportDocument As New ReportDocument()

#Region "Properties"
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
#End Region

#Region " Private Methods "
    Private Sub ShowReport(ByVal rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Try
            Dim objConInfo As New CrystalDecisions.Shared.ConnectionInfo
            ' A missing AppSettings key makes ToString throw, and the outer Catch reports it as a
            ' page error.
            objConInfo.DatabaseName = ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString
            objConInfo.ServerName = ConfigurationManager.AppSettings("ReportsDatasourceName").ToString
            objConInfo.IntegratedSecurity = CType(ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString, Boolean)
            ' Credentials are set only when the setting reads FALSE after trimming and
            ' upper-casing; any other value leaves them unset for integrated security.
            If "FALSE" = ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString.Trim.ToUpper() Then
                objConInfo.UserID = ConfigurationManager.AppSettings("ReportsUserID").ToString
                objConInfo.Password = ConfigurationManager.AppSettings("ReportsPassword").ToString
            End If

            Dim crTableLogoninfos As CrystalDecisions.CrystalReports.Engine.Tables = rptDoc.Database.Tables
            Dim crTableLogoninfo As CrystalDecisions.Shared.TableLogOnInfo
            Dim CrTable As CrystalDecisions.CrystalReports.Engine.Table

            ' Every table gets the same connection info, so tables pointing at different servers
            ' all end up on the configured one.
            For Each CrTable In crTableLogoninfos
                crTableLogoninfo = CrTable.LogOnInfo
                crTableLogoninfo.ConnectionInfo = objConInfo
                CrTable.ApplyLogOnInfo(crTableLogoninfo)
            Next CrTable

            CrystalReportViewer1.HasCrystalLogo = False
            CrystalReportViewer1.HasToggleGroupTreeButton = False

            CrystalReportViewer1.ReportSource = rptDoc
            CrystalReportViewer1.DataBind()
        Catch ex As Exception
            Dim strRelatedInfo As New StringBuilder
            strRelatedInfo.Append("User=" & Session("username"))
            strRelatedInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strRelatedInfo.ToString)
        End Try
    End Sub

    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
            ' The context string is "Report.aspx" joined directly to the caller's text, giving for
            ' example "Report.aspxUser=u1; Comp=c1".
            lblMessage.Text = Services.ErrorHandlingService(ex, "Report.aspx" & strAdditionalInfo)
        Catch exOthers As Exception
            'If Error Handling not possible. Display Error in Browser
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exOthers.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Counts up to the configured ReportDelay number of attempts, leaving early once HasRecords is
    ''' True, with no pause between attempts.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Dim i As Integer = 0
        Do While i < CType(ConfigurationManager.AppSettings("ReportDelay"), Double)
            If objReportDocument.HasRecords = True Then
                Exit Do
            End If
            i += 1
        Loop

    End Sub

#End Region


    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Base page load runs before the report is built.
        MyBase.Page_Load(sender, e)

        Try
            DisplayReport()
        Catch ex As Exception
            Dim strRelatedInfo As New StringBuilder
            strRelatedInfo.Append("User=" & Session("username"))
            strRelatedInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strRelatedInfo.ToString)

        End Try
    End Sub

    Public Sub ViewLabourReqReports_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Close runs before Dispose on the document that DisplayReport loaded; if no report
            ' was loaded, both still run on the unloaded instance.
            objReportDocument.Close()
            objReportDocument.Dispose()
            GC.Collect()

        Catch ex As Exception
            Dim strRelatedInfo As New StringBuilder
            strRelatedInfo.Append("User=" & Session("username"))
            strRelatedInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strRelatedInfo.ToString)
        End Try
    End Sub

    Private Sub DisplayReport()
        Try
            Dim sbQuery As New StringBuilder
            Dim rptDoc As ReportDocument = objReportDocument
            Dim strReportPath As String
            Dim intRetVal As Integer = 0
            Dim QueryRpt As String = ""
            Dim SelectionFormulas As String = ""

            ' If the parameter is absent, the selection formula stays an empty string.
            If Not Request.QueryString("SelectionFormulas") Is Nothing Then
                SelectionFormulas = Request.QueryString("SelectionFormulas").ToString
            End If

            Dim Fromdate As Date
            ' CDate parses using the server culture, and a value it cannot parse throws into the
            ' Catch below; an absent date keeps the Date default, which formats as 01/01/0001.
            If Not Request.QueryString("FromDate") Is Nothing Then
                Fromdate = CDate(Request.QueryString("FromDate").ToString)
            End If

            Dim Todate As Date
            If Not Request.QueryString("ToDate") Is Nothing Then
                Todate = CDate(Request.QueryString("ToDate").ToString)
            End If

            ' A missing or unrecognised FileName matches no case, so ShowReport receives a
            ' document that was never loaded.
            Select Case Request.QueryString("FileName")
                Case "LabourRequisition"

                    strReportPath = Services.ReportCall("Labour_Req_Report.rpt")
                    rptDoc.Load(strReportPath)

                    ' Each date is formatted dd/MM/yyyy and wrapped in single quotes, so the
                    ' formula field holds a string literal rather than a date value.
                    rptDoc.DataDefinition.FormulaFields("FromDate").Text = "'" & Format(Fromdate, "dd/MM/yyyy") & "'"
                    rptDoc.DataDefinition.FormulaFields("ToDate").Text = "'" & Format(Todate, "dd/MM/yyyy") & "'"

                    ' The selection formula is applied exactly as it arrived in the query string.
                    rptDoc.RecordSelectionFormula = SelectionFormulas

                Case "LabourRequisitionBrowse"

                    ' The browse variant sets only the selection formula, leaving the FromDate and
                    ' ToDate inputs unused.
                    strReportPath = Services.ReportCall("rpt_LabourRequisition.rpt")
                    rptDoc.Load(strReportPath)

                    rptDoc.RecordSelectionFormula = SelectionFormulas

            End Select
            ' Database logon and viewer binding happen only after the report and its formulas are
            ' set.
            ShowReport(rptDoc)
        Catch ex As Exception
            Dim strRelatedInfo As New StringBuilder
            strRelatedInfo.Append("User=" & Session("username"))
            strRelatedInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strRelatedInfo.ToString)
        End Try
    End Sub

End Class
