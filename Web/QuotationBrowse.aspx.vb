' Serves a quotation browse page: the user picks filters and a date range, then the page loads
' paged quotation rows from EnquiryGenerationBL into a grid, with a nested grid of detail rows
' under each quotation. Bindquotationdetails fetches a DataSet, caches it under a key built from
' SessionManager.GUID, and binds table 0. That cache entry must be in place before binding,
' because gvQuote_RowDataBound reads table 1 from it for each outer row. The shared Pager control
' drives paging through its BindDataContainer event. A separate export handler fetches the data
' with zero page arguments and streams it to the browser as an HTML table saved with an .xls name.
Imports System.Data
Imports System.Text
Imports BusinessLogicLayer
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.SessionState
Imports System.Configuration

''' <summary>
''' Implementing IRequiresSessionState makes Session readable here, which the error logging and the
''' export heading rely on for the user name and company.
''' </summary>
Public Class QuotationBrowse
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents PageUpdateProgress As Global.System.Web.UI.UpdateProgress
    Protected WithEvents CollapsiblePanelExtender1 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As Global.System.Web.UI.WebControls.Image
    Protected WithEvents pnlFilterHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents ddlFilterLibNo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents validationlibrary As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlEnquiryNo As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents RequiredFieldValidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlFilterContractor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabourCat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlLabour As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFromDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator1 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator4 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegExDateCompare As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents txtToDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RegularExpressionValidator2 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents imgBtnLoadData As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pnlFilter As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CollapsiblePanelExtender3 As Global.AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lblRateListName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents pnlAddHead As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents imgbtnExportToExcel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewPager As Global.Pager
    Protected WithEvents gvQuotation As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divGrid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents pnlAdd As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hdLibNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdEnquiryNo As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourCategory As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdFilterContId As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdLabourid As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

#Region "Declaration"

    ''' <summary>
    ''' Holds no script text in this class.
    ''' </summary>
    Private strRegisterClientScript As String = ""
    ''' <summary>
    ''' Stays empty and is bound to a grid to clear it when a query or detail lookup returns no
    ''' rows.
    ''' </summary>
    Dim dtEmpty As DataTable = New DataTable()
    Dim dsEmpty As DataSet = New DataSet()

#End Region

    ''' <summary>
    ''' Casts the context profile to the typed default profile so page code can use its members
    ''' directly.
    ''' </summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Casts the running application object to the site's global_asax type.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

#Region " Page Load Event "

    ''' <summary>
    ''' Calls the base Page_Load first so any setup in PageBase runs before this page's own
    ''' initialisation.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        MyBase.Page_Load(sender, e)
        Try
            If Not IsPostBack Then

                ' On first load the range defaults to the last 31 days up to today, in dd/MM/yyyy
                ' form. The binding methods later parse these strings with CDate, which follows
                ' the current culture.
                txtFromDate.Text = Format(DateTime.Now.AddDays(-31), "dd/MM/yyyy")
                txtToDate.Text = Format(DateTime.Now, "dd/MM/yyyy")

                ' Resets the pager to its initial page size and first page, so the first query
                ' asks for page one.
                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                ' The results panels stay hidden until the user presses the load button.
                pnlAddHead.Visible = False
                pnlAdd.Visible = False
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            End If

        Catch ex As Exception
            Dim exceptionString As New StringBuilder
            exceptionString.Append("User=" & Session("username"))
            exceptionString.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionString.ToString)
        End Try
    End Sub
#End Region

#Region "Common Functions"

    ''' <summary>
    ''' Builds a "User=..." string, appends the caller's extra text, and passes it to
    ''' ErrorHandlingService. The callers' extra text already starts with the user and company.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim exceptionString As New StringBuilder
            exceptionString.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length > 0) Then
                exceptionString.Append("; " & "Additional Info=" & strAdditionalInfo)
            End If
            ' The "Work Order Browse" label is joined directly to the built string, with no
            ' separator.
            Call ErrorHandlingService(ex, "Work Order Browse" & exceptionString.ToString)
        Catch exc As Exception
            ' If the logging call itself throws, the exception text is written straight into the
            ' response under a red heading, so the failure is not lost.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a SweetAlert popup through a startup script. ScriptManager is used so the popup also
    ''' appears after an UpdatePanel partial postback.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")
        ' Backslashes are doubled, and line breaks and single quotes are removed, so the message
        ' fits inside the single-quoted JavaScript string literal built below.
        Message = Message.Replace("\", "\\").Replace(ControlChars.CrLf, String.Empty).Replace(ControlChars.Cr, String.Empty).Replace(ControlChars.Lf, String.Empty).Replace("'", String.Empty)
        Dim msg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim msgString As New StringBuilder()
        msgString.Append("<script language='javascript'>")
        msgString.Append(msg)
        msgString.Append("</script>")
        ' All popups share the key "ajax". If a second popup is registered in the same request,
        ' only the first one runs.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", msgString.ToString(), False)
    End Sub

#End Region

    ''' <summary>
    ''' Shows the result panels, then binds with the pager's current page. The pager is refreshed
    ''' only after binding, because binding sets its record count and maximum page index.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnLoadData.Click
        Try
            pnlAdd.Visible = True
            pnlAddHead.Visible = True

            Bindquotationdetails()

            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

        Catch ex As Exception
            Dim exceptionString As New StringBuilder
            exceptionString.Append("User=" & Session("username"))
            exceptionString.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionString.ToString)
        End Try
    End Sub

#Region "Pager Delegate and Grid Work Order Browse"
    ''' <summary>
    ''' Runs when the Pager raises BindDataContainer. Clearing EditIndex leaves any row in edit mode
    ''' before the grid is rebound for the new page.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        Try

            gvQuotation.EditIndex = -1

            Bindquotationdetails()

        Catch ex As Exception
            Dim exceptionString As New StringBuilder
            exceptionString.Append("User=" & Session("username"))
            exceptionString.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionString.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads the filters from hidden fields and the date textboxes. CInt and CDate throw on empty
    ''' or malformed values, and the calling handlers' Catch blocks log that error.
    ''' </summary>
    Protected Sub Bindquotationdetails()

        Dim objEnq As BusinessLogicLayer.EnquiryGenerationBL = New BusinessLogicLayer.EnquiryGenerationBL()
        Dim ds As New DataSet()
        Dim dsQuoteDetails As DataSet = New DataSet()
        ' The page number sent is pageIndex + 1. For example, with current page 3 and a difference
        ' of 1, pageIndex is 2 and page 3 is requested.
        Dim pageIndex As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
        dsQuoteDetails = objEnq.GetQuotationBrowseDetail(CInt(hdLibNo.Value), CInt(hdEnquiryNo.Value), CInt(hdFilterContId.Value), CInt(hdLabourCategory.Value), hdLabourid.Value, CDate(txtFromDate.Text), CDate(txtToDate.Text), pageIndex + 1, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
        ' The cache key includes the session GUID, so each session keeps its own copy. The entry
        ' expires one hour after insertion, because sliding expiration is turned off. It must be
        ' inserted before DataBind, since RowDataBound fires during binding and reads this entry.
        System.Web.HttpContext.Current.Cache.Insert("dsQuotationBrowseDeatils_" + SessionManager.GUID.ToString(), dsQuoteDetails, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

        Dim TotalRecored As Integer = 0

        ' Counts the rows returned in table 0, which is the page the business layer sent back.
        If (dsQuoteDetails.Tables(0) Is Nothing = False) And (dsQuoteDetails.Tables(0).Rows.Count > 0) Then
            TotalRecored = dsQuoteDetails.Tables(0).Rows.Count
        End If
        If dsQuoteDetails IsNot Nothing Then

            ''For pagging GRID
            If dsQuoteDetails.Tables(0).Rows.Count > 0 Then
                Dim dtpage As DataTable = (From MyTable In dsQuoteDetails.Tables(0)
                                        Select MyTable
                                    Take GridViewPager.PagerDataContainerSize).CopyToDataTable

                ' Binding table 0 raises RowDataBound once per row, and each of those calls fills
                ' that row's nested grid.
                gvQuotation.DataSource = dsQuoteDetails.Tables(0)
                gvQuotation.DataBind()
                ' Marks the header row as a table header section. HeaderRow exists only once rows
                ' have been bound, which is why this line is inside the non-empty branch.
                gvQuotation.HeaderRow.TableSection = TableRowSection.TableHeader

                ''For pagging GRID USING PAGER
                GridViewPager.PagerRecordCount = CInt(TotalRecored)
                ' Works out the page count by dividing the record count by the page size and
                ' rounding up. For example, 45 records at 20 per page gives 2.25, which rounds up
                ' to 3 pages. A page size of 0 would make Decimal.Divide throw.
                Dim NumberOfPages As Double = Convert.ToDouble(Decimal.Divide(New Decimal(TotalRecored), New Decimal(GridViewPager.PagerDataContainerSize)))
                Dim RemainingPagesIsZeroOrNot As Integer = CInt(Math.Ceiling(NumberOfPages))
                GridViewPager.PagerMaxPageIndex = CInt(Math.Ceiling(NumberOfPages))
                GridViewPager.Visible = True

                ' Asks the browser to run the client function BindTaxDetails once the updated
                ' markup has loaded.
                ScriptManager.RegisterStartupScript(Me, Me.GetType(), "text", "BindTaxDetails()", True)

            Else
                ' Binding the empty table clears any rows left from an earlier query.
                gvQuotation.DataSource = dtEmpty
                gvQuotation.DataBind()
            End If

        End If
    End Sub
    ''' <summary>
    ''' For each data row, finds the nested grid and the id labels in that row, then binds the
    ''' matching detail rows from table 1 of the cached DataSet.
    ''' </summary>
    Protected Sub gvQuote_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvQuotation.RowDataBound

        Try
            If e.Row.RowType = DataControlRowType.DataRow Then

                Dim gvQuote As GridView
                Dim lblQuotationid As Label
                Dim lblRefid As Label

                gvQuote = CType(e.Row.FindControl("gvQuote"), GridView)
                lblQuotationid = CType(e.Row.FindControl("lblQuotationid"), Label)
                lblRefid = CType(e.Row.FindControl("lblRefid"), Label)

                ' TryCast gives Nothing if the cache entry is missing or has expired. The next
                ' line would then fail, and the Catch block logs the error.
                Dim dsQuotationDetail = TryCast(HttpContext.Current.Cache("dsQuotationBrowseDeatils_" &
                                                  SessionManager.GUID.ToString), DataSet)
                ' The DataTable.Select filter is built by joining the label texts. It is used only
                ' to check whether any detail rows match before the LINQ query runs.
                Dim rows() As DataRow = dsQuotationDetail.Tables(1).Select("Quote_Id =" & lblQuotationid.Text & " And Ref_Id =" & lblRefid.Text)
                ' This check is needed because CopyToDataTable throws when its sequence is empty,
                ' so the LINQ copy runs only when at least one row matches.
                If rows.Length > 0 Then
                    ' Filters table 1 again by Quote_Id and Ref_Id as integers. Field(Of Integer)
                    ' throws if either column holds DBNull or a non-integer type.
                    Dim dtMaterilaGRNDetail As DataTable = (From MyTable In dsQuotationDetail.Tables(1)
                                                                Where MyTable.Field(Of Integer)("Quote_Id") =
                                                            Convert.ToInt32(lblQuotationid.Text) And
                                                            MyTable.Field(Of Integer)("Ref_Id") =
                                                              Convert.ToInt32(lblRefid.Text)).CopyToDataTable
                    Dim dt As DataTable = New DataTable
                    dt = dtMaterilaGRNDetail
                    gvQuote.DataSource = dt
                    gvQuote.DataBind()
                    gvQuote.HeaderRow.TableSection = TableRowSection.TableHeader
                Else
                    ' Rows with no matching detail rows get an empty nested grid.
                    gvQuote.DataSource = dtEmpty
                    gvQuote.DataBind()
                End If

            End If
        Catch ex As Exception
            Dim exceptionString As New StringBuilder
            exceptionString.Append("User=" & Session("username"))
            exceptionString.Append("; " & "Comp=" & Session("CompName"))
            ExceptionHandler(ex, exceptionString.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the same filtered data again, passing 0 for both page number and page size instead
    ''' of the pager values, and writes it as an Excel download. There is no Try block here, so a
    ''' parse or query failure propagates out of the handler.
    ''' </summary>
    Protected Sub imgbtnExportToExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgbtnExportToExcel.Click
        Dim dsQuoteDetails As DataSet = New DataSet()
        Dim dt As DataTable = New DataTable()
        dt.Clear()
        Dim objEnqExcel As BusinessLogicLayer.EnquiryGenerationBL = New BusinessLogicLayer.EnquiryGenerationBL()
        Dim ds As DataSet = New DataSet()
        Dim pageIndex As Integer = 0
        dsQuoteDetails = objEnqExcel.GetQuotationBrowseDetail(CInt(hdLibNo.Value), CInt(hdEnquiryNo.Value), CInt(hdFilterContId.Value), CInt(hdLabourCategory.Value), hdLabourid.Value, CDate(txtFromDate.Text), CDate(txtToDate.Text), 0, 0, SessionManager.GUID)

        If dsQuoteDetails IsNot Nothing Then
            ' Takes table 0 only. The nested detail rows in table 1 are not exported.
            dt = dsQuoteDetails.Tables(0)

            ' Columns are dropped, renamed and reordered only when ROW_NUM is present. Otherwise
            ' the raw column names are written as they are. Each rename below throws if its source
            ' column is missing.
            If (dt.Columns.Contains("ROW_NUM")) Then
                dt.Columns.Remove("Contractor_Id")
                dt.Columns.Remove("TaxScheme_Id")
                dt.Columns.Remove("Quote_Id")

                dt.Columns("ROW_NUM").ColumnName = "Sr.NO"
                dt.Columns("ContNm").ColumnName = "Contractor Name"
                dt.Columns("Quote_No").ColumnName = "Quotation Number"
                dt.Columns("Quote_Date").ColumnName = "Quotation Date"
                dt.Columns("Remark").ColumnName = "Remark"
                dt.Columns("Amount").ColumnName = "Total Amount"
                dt.Columns("Qty").ColumnName = "Qty"
                dt.Columns("Rate").ColumnName = "Rate"
                dt.Columns("Tax_Amount").ColumnName = "Tax Amount"
                dt.Columns("Discount").ColumnName = "Discount"
                dt.Columns("Tax_Scheme_Name").ColumnName = "Tax Scheme Name"
                dt.Columns("Specification").ColumnName = "Specification"
                dt.Columns("Credit_Days").ColumnName = "Credit Days"
                dt.Columns("T_Name").ColumnName = "Payement Schedule"

                ' Setting ordinals in ascending order puts these fourteen columns first, in this
                ' order. Any other columns follow after them.
                dt.Columns("Sr.NO").SetOrdinal(0)
                dt.Columns("Contractor Name").SetOrdinal(1)
                dt.Columns("Quotation Number").SetOrdinal(2)
                dt.Columns("Quotation Date").SetOrdinal(3)
                dt.Columns("Remark").SetOrdinal(4)
                dt.Columns("Total Amount").SetOrdinal(5)
                dt.Columns("Qty").SetOrdinal(6)
                dt.Columns("Rate").SetOrdinal(7)
                dt.Columns("Tax Amount").SetOrdinal(8)
                dt.Columns("Discount").SetOrdinal(9)
                dt.Columns("Tax Scheme Name").SetOrdinal(10)
                dt.Columns("Specification").SetOrdinal(11)
                dt.Columns("Credit Days").SetOrdinal(12)
                dt.Columns("Payement Schedule").SetOrdinal(13)

            End If

            'Tell the browser to save and not open the excel file.
            Response.ClearContent()
            Response.Buffer = True
            ' The attachment disposition makes the browser save the file. Excel opens the HTML
            ' table because of the .xls name and the content type.
            Response.AddHeader("content-disposition", String.Format("attachment; filename={0}", "QuotationBrowse.xls"))
            Response.ContentType = "application/ms-excel"
            HttpContext.Current.Response.Charset = "utf-8"
            HttpContext.Current.Response.ContentEncoding = System.Text.Encoding.GetEncoding("windows-1250")
            HttpContext.Current.Response.Write("<font style='font-size:14.0pt; font-family:Arial; font-weight:bold;'>")

            HttpContext.Current.Response.Write("<BR><BR><BR>")
            ' The user name, dates, headers and cell values are all HTML-encoded, so markup
            ' characters in the data show as text instead of breaking the table.
            Response.Write("Quotation Browse (USER NAME-" + HttpUtility.HtmlEncode(Convert.ToString(Session("username"))) + ")")
            HttpContext.Current.Response.Write("<BR>")

            HttpContext.Current.Response.Write("<font style='font-size:12.0pt; font-family:Arial;font-weight:bold;'>")
            Response.Write("From&nbsp;" + HttpUtility.HtmlEncode(txtFromDate.Text) + "&nbsp;To&nbsp;" + HttpUtility.HtmlEncode(txtToDate.Text))

            HttpContext.Current.Response.Write("<font style='font-size:12.0pt; font-family:Arial;'>")
            HttpContext.Current.Response.Write("<Table border='1' bgColor='#ffffff' borderColor='#000000' cellSpacing='0' cellPadding='0' style='font-size:10.0pt; font-family:Calibri; background:white;'> <TR>")

            ''Add the headers manually to the Table.

            Dim colValue As String
            colValue = String.Empty
            ' Writes one bold, grey header cell for each column, in the column order set above.
            For Each column As DataColumn In dt.Columns

                HttpContext.Current.Response.Write("<Td style=""background-color:Gray;"">")
                HttpContext.Current.Response.Write("<B>")
                Response.Write(colValue + HttpUtility.HtmlEncode(column.ColumnName))
                HttpContext.Current.Response.Write("</B>")
                HttpContext.Current.Response.Write("</Td>")
            Next
            HttpContext.Current.Response.Write("</TR>")

            'Add the data rows.

            For Each row As DataRow In dt.Rows
                colValue = ""
                HttpContext.Current.Response.Write("<TR>")
                For i As Integer = 0 To dt.Columns.Count - 1
                    HttpContext.Current.Response.Write("<Td>")
                    Response.Write(colValue + HttpUtility.HtmlEncode(Convert.ToString(row(i))))
                    HttpContext.Current.Response.Write("</Td>")
                Next
                HttpContext.Current.Response.Write("</TR>")
            Next

            HttpContext.Current.Response.Write("</Table>")
            HttpContext.Current.Response.Write("</font>")
            HttpContext.Current.Response.Flush()
            ' Response.End stops the request after the flush, so no page markup is added after the
            ' spreadsheet content.
            Response.End()
        End If

    End Sub

End Class
