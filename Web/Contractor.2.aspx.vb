' Contractor page code-behind that prepares the contractor screen and lists contractors one page
' at a time. On first load it fills two dropdowns with fixed choices, resets the pager, binds the
' first page of contractors, seeds the date boxes and loads lookup lists keyed by the session
' GUID. BindContractorList gets one page of rows plus a total count from ContractorDL and sizes
' the pager from that count. Errors are passed, with the user and company session values, to
' ExceptionHandler for logging. ShowMessage shows a swal popup through a startup script.
#Region "References"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports DataAccessLayer
Imports System.IO
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Security
Imports System.Web.Security
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
#End Region
#Region "Code"
Partial Public Class Contractor
    Inherits PageBase
#Region "Global Declarations"
#End Region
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

    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Page_Load(sender, e)
        Try
            If IsPostBack = False Then

                ' The string indexes become integer positions. Value "0" is the placeholder, so
                ' readers of SelectedValue should treat "0" as no choice.
                ddlSTEA.Items.Insert("0", New System.Web.UI.WebControls.ListItem("--Select--", "0"))
                ddlSTEA.Items.Insert("1", New System.Web.UI.WebControls.ListItem("No", "1"))
                ddlSTEA.Items.Insert("2", New System.Web.UI.WebControls.ListItem("Yes", "2"))

                ddlFirmtype.Items.Insert("0", New System.Web.UI.WebControls.ListItem("--Select--", "0"))
                ddlFirmtype.Items.Insert("1", New System.Web.UI.WebControls.ListItem("SSI", "1"))
                ddlFirmtype.Items.Insert("2", New System.Web.UI.WebControls.ListItem("NonSSI", "2"))

                ' Page size and current page must be set before BindContractorList, which reads
                ' both. PopulatePager comes after, because binding sets the record count and max
                ' page index.
                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                BindContractorList()
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

                ' A fixed placeholder date fills both boxes until real values are entered.
                txtExpirydate.Text = "01/01/1901"
                txtRegDate.Text = "01/01/1901"

                GetLibraryList(SessionManager.GUID)
                GetContractorGroup(SessionManager.GUID)
                GetOrganizationType(SessionManager.GUID)
                GetStatus()
                BindFixedGroupList()
                ' Binding fills the remark grid so that HeaderRow exists. The next line marks it
                ' as a table header section and depends on that row being there.
                gvRemark.DataSource = emptyTable
                gvRemark.DataBind()
                gvRemark.HeaderRow.TableSection = TableRowSection.TableHeader
                GetCompany()
                ' The HTML multiple attribute lets the user pick more than one item in these lists
                ' on the client.
                chkCategoryids.Attributes.Add("multiple", "multiple")
                chkSupplierids.Attributes.Add("multiple", "multiple")
            End If
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The logged text is the page name followed by the user and the extra info. Callers here
    ''' already pass the user, giving for example "Contractor.aspxUser=a; Additional Info=User=a;
    ''' Comp=b".
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then sb.Append("; Additional Info=" & strAdditionalInfo)
            Services.ErrorHandlingService(ex, "Contractor.aspx" & sb.ToString)
        Catch innerEx As Exception
            ' Runs only when the logging service itself throws. The inner exception text is then
            ' written straight into the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & innerEx.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This function shows sweet alert message
    ''' </summary>
    ''' <param name="Message">Text message</param>
    ''' <param name="MessageType">Icon name</param>
    ''' <remarks>Extract modulename from config file use it in messagebox title</remarks>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' The text goes inside a single-quoted JavaScript string. Backslashes are doubled, and
        ' line breaks and single quotes are removed, so "It's done" becomes "Its done".
        Message = Message.Replace("\", "\\").Replace(vbNewLine, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces give literal braces in String.Format output, producing an object literal
        ' for swal.
        Dim query As String = String.Format("swal({{title:'{0}', text:'{1}', icon:'{2}'}});", ModuleName, Message, MessageType)
        Dim sb As New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(query)
        sb.Append("</script>")
        ' The key "ajax" is shared. A second registration with the same type and key in one
        ' request adds no second script.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", sb.ToString(), False)
    End Sub
    ''' <summary>
    ''' This function binds the contractor list
    ''' </summary>
    Private Sub BindContractorList()
        Try
            ' Instance object of data access layer 
            Dim DL As New ContractorDL()
            Dim dsContractorList As New DataSet()
            ' The pager stays hidden unless rows come back and it is shown again below.
            GridViewPager.Visible = False
            hdGridBindType.Value = CStr(1)  'Group wise contractor binding
            ' Turns the page number shown into the index ContractorDL expects. For example, shown
            ' page 3 with a difference of 1 requests page 2.
            Dim actualPageNumber As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference ' Decrease shown page by 1
            dsContractorList = DL.GetContractorList(actualPageNumber, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            Dim RowCount As Integer = 0
            ' The second table carries the total row count in its first cell. If that table has no
            ' rows, RowCount stays 0.
            If dsContractorList.Tables(1) IsNot Nothing AndAlso dsContractorList.Tables(1).Rows.Count > 0 Then
                RowCount = CInt(dsContractorList.Tables(1).Rows(0)(0))
            End If
            If dsContractorList.Tables(0).Rows.Count > 0 Then
                GridViewPager.PagerRecordCount = RowCount
                gvContractorList.DataSource = dsContractorList.Tables(0)
                gvContractorList.DataBind()
                gvContractorList.HeaderRow.TableSection = TableRowSection.TableHeader
                ' Decimal division avoids integer truncation. For example, 45 rows at page size 10
                ' gives 4.5, and Ceiling makes that 5 pages.
                Dim PageCount As Double = CDbl(CDec(RowCount) / CDec(GridViewPager.PagerDataContainerSize))
                Dim RecCount As Integer = CInt(Math.Ceiling(PageCount))
                GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(PageCount))
                GridViewPager.Visible = True
            Else
                ' With no rows the grid is cleared, and the pager stays hidden from the earlier
                ' step.
                gvContractorList.DataSource = Nothing
                gvContractorList.DataBind()
            End If
        Catch ex As Exception
            Dim sb As New StringBuilder()
            sb.Append("User=" & Session("username"))
            sb.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, sb.ToString)
        End Try
    End Sub
End Class
#End Region
