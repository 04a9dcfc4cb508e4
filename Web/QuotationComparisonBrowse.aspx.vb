' Lists quotation comparison headers, each with a nested grid of detail rows, and lets the user
' approve checked detail rows. BindGrid fetches a two-table DataSet using filter values from
' hidden fields and the date boxes, caches it per session GUID for an hour, and binds table 0 to
' the header grid. Binding each header row then raises gvCompareHeader_RowDataBound, which reads
' that cached set back to fill the row's nested grid from table 1, so the cache insert must come
' before DataBind. Approval walks the nested grids and updates labels in place. A shared page
' method returns a report URL as JSON.
#Region "NameSpace"

Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Uri
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.Configuration
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports BusinessLogicLayer
Imports System.Linq
Imports System.Configuration
Imports Newtonsoft.Json

#End Region

''' <summary>
''' Code-behind for the browse page; session state is required because SessionManager.GUID and
''' Session values drive caching and auditing.
''' </summary>
Public Class QuotationComparisonBrowse
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents ddlFilterLibNo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlProject As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlFilterContractor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabourCategory As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabour As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlCompareId As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFromDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegExDateCompare As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents txtToDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator2 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents imgBtnLoadData As Global.System.Web.UI.WebControls.Button
    Protected WithEvents imgBtnReset As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pnlFilter As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender3 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents btnApprove As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewPager As Global.Pager
    Protected WithEvents gvCompareHeader As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdProjNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdFilterContId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourCategory As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourid As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdCompareId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdGuid As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    ''' <summary>
    ''' Client script gathered during the request; Page_PreRender appends to it and registers the
    ''' result.
    ''' </summary>
    Private strRegisterClientScript As String = ""
    ''' <summary>
    ''' Empty sources bound or cached when a query yields no rows, so grids render blank instead of
    ''' keeping earlier data.
    ''' </summary>
    Dim dtEmpty As New DataTable
    Dim dsEmpty As New DataSet

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

#Region "Page Load"

    ''' <summary>
    ''' PreRender runs on every request, including UpdatePanel partial postbacks, so registering
    ''' through ScriptManager makes SetChosen run again after each refresh.
    ''' </summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender


        strRegisterClientScript += "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)

    End Sub

    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then
                ' The default window runs from 30 days ago to tomorrow; it is set only on first
                ' load so dates the user types survive postbacks.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-30), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy")
            End If

            ' Refreshed on every load; the same GUID forms the cache key shared by BindGrid and
            ' gvCompareHeader_RowDataBound.
            hdGuid.Value = SessionManager.GUID

        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try
    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Logs through Services.ErrorHandlingService with a page label and the caller's context; if
    ''' logging itself throws, the raw error is written into the response instead.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strBuilder As New System.Text.StringBuilder
            strBuilder.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then strBuilder.Append("; Additional Info=" & strAdditionalInfo)
            ' Label and builder text are joined with no separator, and the user name appears twice
            ' because callers already pass it in strAdditionalInfo.
            Dim PageName_RelatedInfo = "Work Order Browse" & strBuilder.ToString
            Services.ErrorHandlingService(ex, PageName_RelatedInfo)
        Catch e As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">" & "Error in Application" & "</h1> <br />" & e.ToString())
        End Try


    End Sub

#End Region

#Region "Sweet Alert Function"
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim modulename As String = ConfigurationManager.AppSettings("ModuleName")
        ' The message goes into a single-quoted JavaScript literal, so backslashes are doubled and
        ' line breaks and apostrophes removed; "It's done" becomes "Its done".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim sweetAlertFunction As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", modulename, Message, MessageType)
        Dim cstext1 As New System.Text.StringBuilder
        cstext1.Append("<script language='javascript'>")
        cstext1.Append(sweetAlertFunction)
        cstext1.Append("</" & "script>")
        ' addScriptTags is False because the script tags are built by hand above; the fixed key
        ' means one message is registered per response.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", cstext1.ToString(), False)
    End Sub
#End Region


#Region "gridView"

    Protected Sub BindGrid()
        Try

            ' Zero-based page index; with PagerCurrentPage 1 and a difference of 1 it is 0.
            Dim PageIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            GridViewPager.Visible = False
            Dim oJobCard As New BusinessLogicLayer.EnquiryGenerationBL

            Dim ds As New DataSet()

            ' Val turns an empty hidden field into 0; Convert.ToDateTime parses with the current
            ' culture, and a bad date throws and is logged by the Catch below.
            ds = oJobCard.GetQuotCompareDetailsBrowse(Val(hdProjNo.Value), Val(hdFilterContId.Value), Val(hdLabourid.Value), Val(hdCompareId.Value), Convert.ToDateTime(txtFromDate.Text), Convert.ToDateTime(txtToDate.Text))
            Dim count As Integer = 0
            ' count stays 0 for an empty table and drives the pager totals below.
            If ds.Tables(0) Is Nothing = False And ds.Tables(0).Rows.Count > 0 Then
                count = ds.Tables(0).Rows.Count
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                Dim dt As DataTable = (From row In ds.Tables(0)
      Skip PageIndex * GridViewPager.PagerDataContainerSize
      Take GridViewPager.PagerDataContainerSize).CopyToDataTable()

                Dim cache As System.Web.Caching.Cache = HttpContext.Current.Cache
                ' Absolute one-hour expiry with no sliding; keying by session GUID keeps users'
                ' results apart. This insert must precede DataBind, because RowDataBound reads the
                ' set during binding.
                cache.Insert("dsQuotation_" & SessionManager.GUID.ToString(), ds, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

                gvCompareHeader.DataSource = ds.Tables(0)
                gvCompareHeader.DataBind()
                ' Moves the header row into a thead element; HeaderRow exists here because at
                ' least one row was bound.
                gvCompareHeader.HeaderRow.TableSection = TableRowSection.TableHeader

                'calculating pagesize
                GridViewPager.PagerRecordCount = count
                ' Decimal.Divide avoids integer division: 45 rows at 20 per page gives 2.25, and
                ' Math.Ceiling makes 3 pages.
                Dim rc As Double = Decimal.Divide(count, GridViewPager.PagerDataContainerSize)
                GridViewPager.PagerMaxPageIndex = Math.Ceiling(rc)

                GridViewPager.Visible = True

            Else
                Dim cache As System.Web.Caching.Cache = HttpContext.Current.Cache
                ' Caching the empty set replaces results from an earlier search under the same
                ' key.
                cache.Insert("dsQuotation_" & SessionManager.GUID.ToString(), dsEmpty, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)
                gvCompareHeader.DataSource = dtEmpty
                gvCompareHeader.DataBind()
            End If

        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try
    End Sub

#End Region

#Region "Buttons Click"

    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnLoadData.Click

        Try
            ' The pager is moved back to the first page before the grid binds, and its links
            ' are rebuilt after.
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            BindGrid()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' For every data row, binds the nested detail grid to the cached table 1 rows whose
    ''' QuotComp_Id matches the row's hidden label. Header and footer rows are skipped. If the cache
    ''' entry has expired, ds is Nothing and the resulting exception is logged.
    ''' </summary>
    Protected Sub gvCompareHeader_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvCompareHeader.RowDataBound
        Try

            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim gvOtherList As GridView
                Dim lblQuotComp_Id As Label

                gvOtherList = CType(e.Row.FindControl("gvCompareDetail"), GridView)
                lblQuotComp_Id = CType((e.Row.FindControl("lblQuotComp_Id")), Label)

                Dim cache As System.Web.Caching.Cache = HttpContext.Current.Cache
                Dim ds As DataSet = TryCast(cache("dsQuotation_" & SessionManager.GUID.ToString()), DataSet)

                ' Select checks for matches first because CopyToDataTable throws on an empty
                ' sequence.
                Dim row2 As DataRow() = ds.Tables(1).[Select]("QuotComp_Id =" + lblQuotComp_Id.Text)
                If row2.Length > 0 Then

                    ' The LINQ filter uses Field(Of Integer), so QuotComp_Id must be an integer
                    ' column in table 1.
                    Dim dtQuotation As DataTable = (From row In ds.Tables(1)
      Where row.Field(Of Integer)("QuotComp_Id") = Convert.ToInt32(lblQuotComp_Id.Text)).CopyToDataTable

                    Dim dt As New DataTable
                    dt = dtQuotation

                    gvOtherList.DataSource = dt
                    gvOtherList.DataBind()
                Else
                    gvOtherList.DataSource = dtEmpty
                    gvOtherList.DataBind()
                End If

            End If
        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Approves each checked detail row across all header rows whose status label reads 0, calling
    ''' the business layer once per row. Labels are updated in place rather than rebinding, so the
    ''' grid shows the change at once. The success message shows whenever the loop finishes, even if
    ''' nothing was checked or every row was already approved.
    ''' </summary>
    Protected Sub btnApprove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApprove.Click
        Try

            Dim gv As GridView
            Dim row As GridViewRow
            Dim CheckBox As CheckBox
            Dim rowChild As GridViewRow

            For Each row In gvCompareHeader.Rows
                gv = CType((row.FindControl("gvCompareDetail")), GridView)
                For Each rowChild In gv.Rows
                    CheckBox = CType((rowChild.FindControl("chkSelect")), CheckBox)
                    If CheckBox.Checked Then

                        Dim lblStatusD As Label = CType((rowChild.FindControl("lblStatusD")), Label)
                        ' Status 0 means pending; any other value is treated as already approved
                        ' and only flags the row.
                        If Val(lblStatusD.Text) = 0 Then
                            Dim lblCompareIdD As Label = CType((rowChild.FindControl("lblCompareIdD")), Label)
                            Dim lblQuotCompDetailIDD As Label = CType((rowChild.FindControl("lblQuotCompDetailIDD")), Label)
                            Dim oCompareDetails As New BusinessLogicLayer.EnquiryGenerationBL()
                            ' Approval date is the server's current time, and the approver is the
                            ' session user name.
                            oCompareDetails.ApproveQuotationComparison(Val(lblCompareIdD.Text), Val(lblQuotCompDetailIDD.Text), Convert.ToDateTime(DateTime.Now.AddDays(0)), Session("username"))

                            Dim lblStatusDetails As Label = CType((rowChild.FindControl("lblStatusDetails")), Label)
                            Dim lblApprovedBy As Label = CType((rowChild.FindControl("lblApprovedBy")), Label)
                            Dim lblApprovedDate As Label = CType((rowChild.FindControl("lblApprovedDate")), Label)
                            lblStatusDetails.Text = "Approved"
                            lblApprovedBy.Text = Session("username")
                            lblApprovedDate.Text = Format(Date.Now, "dd/MM/yyyy")

                            ' Setting the status to 1 makes a second click on the same rendered
                            ' grid report Already Approved instead of approving twice.
                            lblStatusD.Text = 1
                        Else

                            Dim lblError As Label = CType((rowChild.FindControl("lblError")), Label)
                            lblError.Text = "Already Approved"
                            lblError.ToolTip = "Already Approved"


                        End If

                    End If

                Next
            Next

            ShowMessage("Approved successfully.", "success")


        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the pager changes page: clears any edit row and rebinds so BindGrid reads the new
    ''' PagerCurrentPage.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try
            gvCompareHeader.EditIndex = -1
            BindGrid()

        Catch ex As Exception
            Dim strbExcMessage As New System.Text.StringBuilder
            strbExcMessage.Append("User=" & Session("username"))
            strbExcMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strbExcMessage.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Page method called from client script; it returns a hand-built JSON string. Code 1 carries
    ''' the report URL in Data, Code 0 means the limit flag is off, and Result Error carries the
    ''' exception message.
    ''' </summary>
    <WebMethod()>
    <Script.Services.ScriptMethod(ResponseFormat:=Script.Services.ResponseFormat.Json)>
    Public Shared Function printAll(ByVal URLstring As String) As String
        Try
            Dim objURLMessage As New URLMessage
            ' And does not short-circuit, but a missing setting passes Nothing to
            ' Convert.ToBoolean(String), which returns False, so the check still fails without
            ' throwing.
            If Not ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                Dim ReportURL As String
                Dim ReportServerURL As String
                ' The URL string is encrypted with URLMessage and appended directly to the
                ' ReportingUrl setting.
                Dim strURL As String = objURLMessage.Encrypt(URLstring)
                ReportServerURL = ConfigurationManager.AppSettings("ReportingUrl").ToString()
                ReportURL = ReportServerURL & strURL
                ' SerializeObject quotes and escapes the URL; the other fields are fixed literals
                ' and need no escaping.
                Return "{""Result"":""" & "Success" & """,""Code"":""" & "1" & """,""Data"":" & JsonConvert.SerializeObject(ReportURL) & "}"
            Else
                Return "{""Result"":""" & "Success" & """,""Code"":""" & "0" & """,""Data"":" & """" & String.Empty & """}"
            End If
        Catch ex As Exception
            ' Only the message is returned to the client; the exception is not logged here.
            Return "{""Result"":""" & "Error" & """,""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

#End Region

End Class
