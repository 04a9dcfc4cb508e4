' Serves a page that lists payment schedule templates in a paged grid, with a search box and a
' delete link on each row. It also offers three JSON page methods that client script calls to save
' a template line, read a template's details and fetch the highest template id. Page_Load, the
' search click and the pager's rebind event all lead into BindGrid, which asks PSTemplateDL for
' one page of rows plus a total count and then sizes the pager. The page methods are Shared, so
' each one builds its own PSTemplateDL and reports success or failure inside the JSON it returns.
' Errors from page events are passed to ExceptionHandler along with the session's user name.
Imports DataAccessLayer
Imports System
Imports System.Configuration
Imports System.Data
Imports System.Web
Imports System.Web.Script.Services
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters


Partial Public Class PaymentScheduleTemplate
    Inherits PageBase
    ''' <summary>
    ''' Instance data-access object used by BindGrid and by the delete command; the Shared page
    ''' methods cannot reach it and create their own.
    ''' </summary>
    Private objPSTempDL As New PSTemplateDL()
    ''' <summary>
    ''' Holds the latest BindGrid result: table 0 is the page of rows and table 1 carries the total
    ''' record count.
    ''' </summary>
    Private objds As DataSet = New DataSet()
    Dim dt As DataTable = New DataTable()
    ''' <summary>
    ''' An empty table bound to the grid when a search returns no rows, so the grid still renders.
    ''' </summary>
    Dim dtempty As DataTable = New DataTable()

    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try

            If Not IsPostBack Then
                ' The size is reset only on the first request; postbacks keep whatever size the
                ' pager already holds.
                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                'Allways start on page 1.
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                ' BindGrid must run before PopulatePager because it sets the record count and the
                ' maximum page index that the pager links are built from.
                BindGrid()
                ' Populate pager control bottom
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            End If
        Catch ex As Exception
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))
            ExceptionHandler(ex, sbErrorInfo.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Builds a "User=...; Additional Info=..." string and hands it, with the exception, to the
    ''' shared error service.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))

            If strAdditionalInfo.Length > 0 Then
                sbErrorInfo.Append("; Additional Info=" & strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "PaymentSceduleTemplate" & sbErrorInfo.ToString())

        Catch exError As Exception
            ' If the error service itself throws, the heading and the full exception text are
            ' written straight into the response instead.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exError.ToString())
        End Try
    End Sub

    <ScriptMethod(ResponseFormat:=ResponseFormat.Json),
    WebMethod()>
    Public Shared Function SubmitTemplate(templateId As Integer, TemplateName As String, Detid As Integer, Desription As String, percentage As Double) As String
        Try
            Dim sRemovedOrgStaff As String
            ' A Shared method has no page instance, so it needs a fresh data-access object on
            ' every call.
            Dim objPSTempDL As New PSTemplateDL()
            Dim dt As New DataTable
            Dim TemListId As String

            ''Insert in Template table
            TemListId = objPSTempDL.InsertUpdatePSTemplate(templateId, Desription, percentage, TemplateName, Val(Detid), SessionManager.GUID, HttpContext.Current.Session("username"))

            ' Data comes back as a quoted string holding whatever id InsertUpdatePSTemplate
            ' returned.
            sRemovedOrgStaff = "{""Result"":""Success"",""Data"":""" & TemListId.ToString & """}"
            Return sRemovedOrgStaff
        Catch ex As Exception
            ' Failures come back as a normal reply with Result "Error" rather than as a server
            ' error. The text is the message's first line (Mono's SqlException.Message repeats it
            ' after a line feed), as a JSON string.
            Dim sRemovedOrgStaff As String = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.ToString(ex.Message.Split(CChar(vbLf))(0)) & "}"
            Return sRemovedOrgStaff
        End Try
    End Function
    <WebMethod,
    ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function getTemplateDetails(templateId As Integer) As String
        Try
            Dim sRemovedOrgStaff As String
            Dim objPSTempDL As New PSTemplateDL()
            Dim dt As New DataTable
            dt = objPSTempDL.GetPSTempDetails(templateId, SessionManager.GUID)

            ' Newtonsoft serializes the DataTable as an array of row objects, so Data here is a
            ' JSON array rather than a string.
            sRemovedOrgStaff = "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"
            Return sRemovedOrgStaff
        Catch ex As Exception
            Dim sRemovedOrgStaff As String = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.ToString(ex.Message.Split(CChar(vbLf))(0)) & "}"
            Return sRemovedOrgStaff
        End Try
    End Function
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json),
    WebMethod()>
    Public Shared Function GetMaxTemplateID() As String
        Try
            Dim sRemovedOrgStaff As String
            Dim objPSTempDL As New PSTemplateDL()
            Dim templateId As Integer = 0
            ''Get newly inserted TemplateId
            templateId = objPSTempDL.GetMaxTemplateID()

            ' The id is quoted, so the client receives Data as a string, for example "42" rather
            ' than 42.
            sRemovedOrgStaff = "{""Result"":""Success"",""Data"":""" & templateId.ToString & """}"
            Return sRemovedOrgStaff
        Catch ex As Exception
            Dim sRemovedOrgStaff As String = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.ToString(ex.Message.Split(CChar(vbLf))(0)) & "}"
            Return sRemovedOrgStaff
        End Try
    End Function
    ''' <summary>
    ''' Shows a SweetAlert popup titled with the ModuleName app setting once the page finishes
    ''' loading.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The text sits inside a single-quoted JavaScript string, so backslashes are doubled and
        ' line breaks and apostrophes are removed to keep the literal intact.
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' The doubled braces are String.Format escapes that produce the literal braces of the
        ' object passed to swal.
        Dim js As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim sb As New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(js)
        sb.Append("</script>")
        ' The last argument is False because sb already supplies the script tags; a second
        ' registration under the key "ajax" in the same request is ignored.
        ScriptManager.RegisterStartupScript(Me, [GetType](), "ajax", sb.ToString(), False)
    End Sub

#Region "Grid Declaration"

    ''' <summary>
    ''' Fetches one page of templates that match the search box and sets up the pager from the total
    ''' count.
    ''' </summary>
    Private Sub BindGrid()
        Try

            ' The pager stays hidden unless rows come back.
            GridViewPager.Visible = False
            Dim iRecordCount As Integer = 0
            Dim iStartRecordIndex As Integer

            '' When user click on the scroll link below the gridview, recall bindgrid which will in return 
            ' invoke GetRecordsByPageNumber in the user control with the appropriate parameters.

            iStartRecordIndex = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference

            ' In VB an empty string compares equal to Nothing, so a blank or all-space search box
            ' sends Nothing as the filter.
            If txtPS.Text.Trim = Nothing Then
                objds = objPSTempDL.GetPSTemplateList(Nothing, iStartRecordIndex, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            Else
                objds = objPSTempDL.GetPSTemplateList(txtPS.Text.Trim, iStartRecordIndex, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            End If

            If Not objds.Tables(1) Is Nothing And objds.Tables(1).Rows.Count > 0 Then
                ' The total across all pages is read from the first cell of the second result
                ' table, and it stays 0 when that table has no rows.
                iRecordCount = CInt(objds.Tables(1).Rows(0).Item(0))
            End If

            If objds.Tables(0).Rows.Count > 0 Then
                GridViewPager.PagerRecordCount = iRecordCount ' Pass how many records to pager control
                gvTemplateList.DataSource = objds.Tables(0)
                gvTemplateList.DataBind()
                ' Moves the header row into a thead section, which client-side table scripts often
                ' need.
                gvTemplateList.HeaderRow.TableSection = TableRowSection.TableHeader
                ' The page count is the ceiling of total divided by page size; for example, 45
                ' records at 10 per page gives 4.5, which becomes 5 pages.
                Dim dValue As Double = Convert.ToDouble(Decimal.Divide(iRecordCount, GridViewPager.PagerDataContainerSize))
                Dim i As Integer = CInt(Math.Ceiling(dValue))
                GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(dValue))

                GridViewPager.Visible = True
            Else
                gvTemplateList.DataSource = dtempty
                gvTemplateList.DataBind()
                gvTemplateList.HeaderRow.TableSection = TableRowSection.TableHeader
            End If
        Catch ex As Exception
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))
            sbErrorInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbErrorInfo.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The search starts from whatever page the pager currently holds, then rebuilds the pager
    ''' links from the new count.
    ''' </summary>
    Protected Sub imgSearchPS_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgSearchPS.Click
        Try
            BindGrid()
            'Populate pager control bottom
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))
            sbErrorInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbErrorInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the pager user control when a page link is clicked, after it has updated
    ''' PagerCurrentPage.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try

            ' Clears any row edit mode so the rows of the new page render read-only.
            gvTemplateList.EditIndex = -1
            BindGrid()
        Catch ex As Exception
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))
            sbErrorInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbErrorInfo.ToString())
        End Try

    End Sub

#End Region
    Protected Sub gvTemplateList_RowEditing(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Deletion is done in gvTemplateList_RowCommand. The list is rebound here, after the grid has
    ''' read the row of the command (Mono's GridView reads Rows(index) after RowCommand), so the
    ''' deleted template disappears.
    ''' </summary>
    Protected Sub gvTemplateList_RowDeleting(sender As Object, e As EventArgs)
        BindGrid()
    End Sub
    Protected Sub gvTemplateList_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gvTemplateList.RowCommand
        Try
            If e.CommandName = "Edit" Then


            ElseIf e.CommandName = "Delete" Then
                ' The clicked LinkButton's naming container is its GridViewRow, which is where the
                ' template id label is looked up.
                Dim lnk As LinkButton = CType(e.CommandSource, LinkButton)
                Dim row As GridViewRow = DirectCast(lnk.NamingContainer, GridViewRow)
                Dim PSTempId As Integer
                ' A label that is missing or not numeric throws here, and the catch below logs it
                ' without deleting anything.
                PSTempId = Convert.ToInt32(DirectCast(row.FindControl("lblTemplateId"), Label).Text.Trim())
                ' The user name is passed along with the id; the grid is rebound in
                ' gvTemplateList_RowDeleting.
                objPSTempDL.DeletePSTemplate(PSTempId, Session("username"))
                ShowMessage("Record Deleted Successfully!!!", "success")
            End If
        Catch ex As Exception
            Dim sbErrorInfo As New System.Text.StringBuilder()
            sbErrorInfo.Append("User=" & Session("username"))
            sbErrorInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sbErrorInfo.ToString())
        End Try
    End Sub
End Class
