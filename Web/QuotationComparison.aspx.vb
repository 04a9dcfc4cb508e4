' A page for comparing contractor quotations: the user loads quotations for the chosen filters and
' date range, picks quotes from nested per-labour grids, sees them side by side in up to six slabs
' with totals, GST and a ranking, and then saves the comparison. Bindquotationdetails caches its
' search result under a key built from the session GUID, and gvQuote_RowDataBound reads that cache
' to fill each nested grid. btnCompare_Click, or Compare for a saved comparison, caches a second
' dataset, which btnSave_Click later reads back, so the calls must run in the order load, compare,
' save. Both caches expire one hour after they are written. The two shared web methods return JSON
' envelopes and use no page state.
Imports System.Text
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Web
Imports System.Net.Mail
Imports System.Web.Script.Serialization
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Newtonsoft.Json
Imports BusinessLogicLayer
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class QuotationComparison

    Inherits PageBase


    ''' <summary>
    ''' Page instances live for a single request, so this script buffer starts empty on every
    ''' request; PreRender appends SetChosen() to it and registers it once.
    ''' </summary>
    Dim strRegisterClientScript As String = ""
    ''' <summary>
    ''' Empty placeholders used to clear grids and to reset the search cache entry before a new
    ''' fetch.
    ''' </summary>
    Dim dtEmpty As New DataTable
    Dim dsEmpty As New DataSet
    ''' <summary>
    ''' Column headings for the comparison grid, read by gvComparison_RowCreated while
    ''' gvComparison.DataBind runs. It must be assigned before DataBind. Left empty, it makes the
    ''' header show six "-" slots.
    ''' </summary>
    Dim gvcompheader As New DataTable
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript + "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "ajax", strRegisterClientScript, True)
    End Sub
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        MyBase.Page_Load(sender, e)
        Try

            ' Printing is allowed only once a comparison number exists; Value is text, and VB
            ' converts it for the comparison with 0.
            If hdQuotNo.Value = 0 Then
                imagebtnPrint.Enabled = False
            Else
                imagebtnPrint.Enabled = True
            End If
            If Not IsPostBack Then
                ' On the first visit the date filter defaults to the last 31 days up to today, in
                ' dd/MM/yyyy form, the format sent to GetQuotDetailsForCompare.
                Me.txtFromDate.Text = Format(DateTime.Now.AddDays(-31), "dd/MM/yyyy")
                Me.txtToDate.Text = Format(DateTime.Now, "dd/MM/yyyy")
                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            End If
            ' Exposes the session GUID to the client, the same value that keys this page's cache
            ' entries.
            hdGuid.Value = SessionManager.GUID
        Catch ex As Exception
            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Page method returning {"Result":"Success","Data":[rows of the first table]}. On any
    ''' exception it returns {"Result":"Error","ErrorDesc":message}, and JsonConvert escapes the
    ''' message so the envelope stays valid JSON.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetQuotationNO(ByVal Proj_Id As Integer) As String
        Try
            Dim Result As DataSet
            Dim RecruitmentBL As New BusinessLogicLayer.EnquiryGenerationBL
            Result = New DataSet
            Result = RecruitmentBL.GetQuotationNo(Proj_Id)
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(Result.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function printAll(ByVal URLstring As String) As String
        Try
            Dim objURLGeneration As New URLMessage
            ' VB's And evaluates both sides, but Convert.ToBoolean returns False for a missing
            ' (Nothing) setting, so an absent key falls through to Code 0. Text that is not a
            ' Boolean throws and yields the Error envelope.
            If (Not ConfigurationManager.AppSettings("IsExeceedReportLimit") Is Nothing) And (Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit"))) Then
                Dim strEncrpreportingUrl As String = ""

                ' The URL is encrypted with URLMessage and appended to the ReportingUrl setting.
                ' Code 1 tells the caller that Data holds a URL, while Code 0 comes with an empty
                ' Data string.
                strEncrpreportingUrl = objURLGeneration.Encrypt(URLstring)
                Dim strStartPath As String = ConfigurationManager.AppSettings("ReportingUrl").ToString
                Dim strURLpath As String = strStartPath + strEncrpreportingUrl
                Return "{""Result"":""Success"",""Code"":""1"",""Data"":" & JsonConvert.SerializeObject(strURLpath) & "}"

            Else
                Return "{""Result"":""Success"",""Code"":""0"",""Data"":""" & String.Empty & """}"
            End If


        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
    ''' <summary>
    ''' Sends the exception to Services.ErrorHandlingService with "Work Order Browse" prefixed to
    ''' the user and extra details. Callers already put User= in strAdditionalInfo, so the user name
    ''' appears twice.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)

        Try

            Dim stMessage As New StringBuilder
            stMessage.Append("User=" & Session("username"))
            If (strAdditionalInfo.Length() > 0) Then
                stMessage.Append("; Additional Info=" + strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Work Order Browse" & stMessage.ToString())

        Catch exp As Exception
            ' If logging itself fails, the page writes a red heading and the logging exception
            ' text straight into the response as a last resort.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exp.ToString())

        End Try

    End Sub

    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)

        Dim myPageTitle As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside a single-quoted JavaScript literal, so backslashes are
        ' doubled and line breaks and single quotes are dropped. For example, "it's\ok" becomes
        ' "its\\ok". The title from ModuleName is inserted without this treatment.
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim text As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", myPageTitle, Message, MessageType)
        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("<script language='javascript'>")
        sb.Append(text)
        sb.Append("</script>")
        ' The script tags are built by hand above, so addScriptTags is False; the fixed key means
        ' only one message is registered per request.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "showMessage", sb.ToString, False)
    End Sub


    Protected Sub imgBtnLoadData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgBtnLoadData.Click
        Try
            Bindquotationdetails()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
        Catch ex As Exception
            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())
        End Try
    End Sub
    Protected Sub Bindquotationdetails()
        Try
            ' The cache entry is first reset to an empty DataSet, so gvQuote_RowDataBound finds no
            ' stale rows from an earlier search if the fetch below throws.
            HttpContext.Current.Cache.Insert(("dsQuotationDetails1_" + SessionManager.GUID.ToString()), dsEmpty, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)
            Dim RecruitmentBL As New BusinessLogicLayer.EnquiryGenerationBL
            Dim dsResult As New DataSet
            Dim ds As New DataSet
            gvComparison.DataSource = dtEmpty
            gvComparison.DataBind()

            Dim index As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            Dim count As Integer = 0
            Dim labourcat As String = ""
            ' A zero or non-numeric labour category becomes an empty string, which is passed to
            ' the fetch in place of that filter.
            If Val(hdLabourCategory.Value) <> 0 Then
                labourcat = hdLabourCategory.Value
            End If
            ds = RecruitmentBL.GetQuotDetailsForCompare(Val(hdLibNo.Value), Val(hdProjNo.Value), Val(hdEnquiryNo.Value), labourcat, txtFromDate.Text, txtToDate.Text, Val(hdQuotNo.Value))
            ' The result must be cached before gvQuote.DataBind, because each RowDataBound call
            ' reads Tables(1) from this entry to build the row's nested grid.
            HttpContext.Current.Cache.Insert(("dsQuotationDetails1_" + SessionManager.GUID.ToString()), ds, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)
            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = count
                    gvQuote.DataSource = ds.Tables(0)
                    gvQuote.DataBind()
                    ' Renders the header row inside a thead element, which client-side table
                    ' scripts expect; if HeaderRow were Nothing this line would throw.
                    gvQuote.HeaderRow.TableSection = TableRowSection.TableHeader
                    btnCompare.Enabled = True
                    ' Client function BindTaxDetails runs after the grid is on the page.
                    ScriptManager.RegisterStartupScript(Me, Me.GetType, "text", "BindTaxDetails()", True)

                Else
                    gvQuote.DataSource = dtEmpty
                    gvQuote.DataBind()
                    btnCompare.Enabled = False
                End If

            End If
            ' A hdQuotNo of 0 means a new comparison: the user must tick quotes and press Compare
            ' before Save. Any other value means a saved comparison, and Compare() then runs at
            ' once over every quote row, with both buttons left disabled.
            If Val(hdQuotNo.Value) = 0 Then
                btnSave.Enabled = False
                btnCompare.Enabled = True
            Else
                btnCompare.Enabled = False
                btnSave.Enabled = False
                Compare()
            End If

        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())

        End Try
    End Sub


    Protected Sub gvQuote_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvQuote.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                ' Each labour row has its own nested grid of contractor quotes taken from
                ' Tables(1) of the cached search result.
                Dim gv As GridView = DirectCast(e.Row.FindControl("gvQuotationContractor"), GridView)
                Dim lblLabourNo As Label = DirectCast(e.Row.FindControl("lblLabourNo"), Label)
                Dim ds As New DataSet
                Dim dt As New DataTable
                ds = TryCast(HttpContext.Current.Cache(("dsQuotationDetails1_" + SessionManager.GUID.ToString())), DataSet)
                ' The Select check guards CopyToDataTable, which throws on an empty sequence.
                ' lblLabourNo.Text is placed straight into the filter expression, so it must be
                ' numeric.
                Dim dvResult() = ds.Tables(1).Select("Labour_Id =" & lblLabourNo.Text)
                If dvResult.Length > 0 Then
                    ' Field(Of Integer) requires Labour_Id to be an integer column; the rows for
                    ' this labour are copied into a new table and bound to the nested grid.
                    Dim dv = ds.Tables(1).AsEnumerable().Where(Function(r) r.Field(Of Integer)("Labour_Id") = Convert.ToInt32(lblLabourNo.Text))
                    dt = dv.CopyToDataTable
                    Dim dtSlab As New DataTable
                    dtSlab = dt

                    gv.DataSource = dtSlab
                    gv.DataBind()
                    gv.HeaderRow.TableSection = TableRowSection.TableHeader
                Else
                    gv.DataSource = dtEmpty
                    gv.DataBind()
                End If

            End If


        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Wired to a LinkButton inside a nested quote row: NamingContainer gives the GridViewRow
    ''' holding that quote's ids.
    ''' </summary>
    Protected Sub gvQuote_RowCommand(sender As Object, e As EventArgs)
        Try

            Dim lnkGetDetail As LinkButton = TryCast(sender, LinkButton)
            Dim row As GridViewRow = CType((lnkGetDetail.NamingContainer), GridViewRow)
            Dim quotid As String = (CType((row.FindControl("lblQuotId")), Label).Text).Trim
            Dim quoteDetailId As String = (CType((row.FindControl("lblQuotationDetail_ID")), Label).Text).Trim
            ' Redirect with False does not end the request, so the rest of the page lifecycle
            ' still runs before the browser follows the redirect.
            HttpContext.Current.Response.Redirect("~/Quotation.aspx?QuotationId=" + quotid + "&Menu=Enquiry" + "&QuotationDetailId=" + quoteDetailId, False)

        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())

        End Try
    End Sub

    Protected Sub btnCompare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCompare.Click
        Try

            Dim Cnt As Integer = 0
            Dim StrQuotid As String = Nothing
            For Each row As GridViewRow In gvQuote.Rows
                Dim GridView2 As GridView = TryCast(row.FindControl("gvQuotationContractor"), GridView)

                ' Only ticked rows in the nested grids are gathered. For example, ticks on details
                ' 12 and 15 give "12,15," and then "12,15" after TrimEnd.
                For Each row1 As GridViewRow In GridView2.Rows
                    Dim CheckBox As CheckBox = DirectCast(row1.FindControl("chkSelect"), CheckBox)

                    If CheckBox.Checked Then
                        Dim lblQtDetailID As Label = DirectCast(row1.FindControl("lblQuotationDetail_ID"), Label)

                        StrQuotid = StrQuotid & Convert.ToString(lblQtDetailID.Text) & ","
                        ' Cnt follows 0, 1, 3, 7… and is never read in this handler.
                        Cnt = Cnt + (Cnt + 1)
                    End If
                Next
            Next

            ' With no box ticked, StrQuotid stays Nothing, so TrimEnd throws; the catch logs it
            ' and no comparison is bound.
            StrQuotid = StrQuotid.TrimEnd(","c)

            Dim datasetobj As New DataSet
            Dim RecruitmentBL As New BusinessLogicLayer.EnquiryGenerationBL
            ' Tables(0) holds one row per labour with the slab columns, and Tables(1) holds the
            ' slab headings. The whole dataset is cached for btnSave_Click, which saves from the
            ' cache rather than the grid.
            datasetobj = RecruitmentBL.GetQuotCompareDetails(StrQuotid, SessionManager.GUID)
            HttpContext.Current.Cache.Insert(("dsQuotationcompDetails1_" + SessionManager.GUID.ToString()), datasetobj, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

            gvComparison.DataSource = datasetobj.Tables(0)
            gvcompheader = datasetobj.Tables(1)
            gvComparison.DataBind()
            ' Called by hand with the footer row so the footer totals are filled after all rows
            ' exist (see the note in gvComparison_RowDataBound).
            gvComparison_RowDataBound(gvComparison, New GridViewRowEventArgs(gvComparison.FooterRow))
            btnSave.Enabled = True
            ScriptManager.RegisterStartupScript(Me, Me.GetType, "text", "BindTaxDetails()", True)
        Catch ex As Exception
            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Works like btnCompare_Click, but it takes every quote row in the nested grids, ticked or
    ''' not. It is used to show a comparison that has already been saved.
    ''' </summary>
    Protected Sub Compare()
        Try
            Dim StrQuotid As String = Nothing
            Dim Cnt As Integer = 0
            For Each row As GridViewRow In gvQuote.Rows
                Dim GridView2 As GridView = TryCast(row.FindControl("gvQuotationContractor"), GridView)

                For Each row1 As GridViewRow In GridView2.Rows
                    Dim lblQtDetailID As Label = DirectCast(row1.FindControl("lblQuotationDetail_ID"), Label)
                    StrQuotid = StrQuotid & Convert.ToString(lblQtDetailID.Text) & ","
                    Cnt = Cnt + (Cnt + 1)

                Next
            Next
            ' Cnt is non-zero once any nested row was seen, so the fetch is skipped when there are
            ' no quotes and StrQuotid is still Nothing.
            If Cnt > 0 Then
                StrQuotid = StrQuotid.TrimEnd(","c)
                Dim datasetobj As New DataSet
                Dim RecruitmentBL As New BusinessLogicLayer.EnquiryGenerationBL
                datasetobj = RecruitmentBL.GetQuotCompareDetails(StrQuotid, SessionManager.GUID)
                HttpContext.Current.Cache.Insert(("dsQuotationcompDetails1_" + SessionManager.GUID.ToString()), datasetobj, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)

                gvComparison.DataSource = datasetobj.Tables(0)
                gvcompheader = datasetobj.Tables(1)
                gvComparison.DataBind()
                gvComparison_RowDataBound(gvComparison, New GridViewRowEventArgs(gvComparison.FooterRow))

            End If
        Catch ex As Exception
            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())
        End Try
    End Sub
    Protected Sub gvComparison_RowCreated(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvComparison.RowCreated
        Try

            ' Adds a second header row above the grid's own header: Labour Name, Unit, one
            ' 4-column heading per entry in gvcompheader (its second column), "-" slots up to six
            ' in total, then a 2-column Estimated rate.
            If e.Row.RowType = DataControlRowType.Header Then
                Dim gView As GridView = DirectCast(sender, GridView)
                Dim gvRow As New GridViewRow(0, 0, DataControlRowType.Header, DataControlRowState.Insert)
                Dim cell As New TableHeaderCell()
                cell = New TableHeaderCell()
                cell.Text = "Labour Name"
                cell.HorizontalAlign = HorizontalAlign.Center
                gvRow.Cells.Add(cell)
                gvComparison.Controls(0).Controls.AddAt(0, gvRow)

                cell = New TableHeaderCell()
                cell.Text = "Unit"
                cell.HorizontalAlign = HorizontalAlign.Center
                gvRow.Cells.Add(cell)
                gvComparison.Controls(0).Controls.AddAt(0, gvRow)
                ' Slab headings come from gvcompheader, which must already be assigned when
                ' DataBind raises this event.
                For i As Integer = 0 To gvcompheader.Rows.Count - 1
                    cell = New TableHeaderCell()
                    cell.Text = gvcompheader.Rows(i).Item(1).ToString()
                    cell.HorizontalAlign = HorizontalAlign.Center
                    cell.ColumnSpan = 4
                    gvRow.Cells.Add(cell)
                    gvComparison.Controls(0).Controls.AddAt(0, gvRow)

                Next
                ' Pads the header to six slabs. With two headings, i runs from 3 to 6 and adds
                ' four "-" cells; with six or more headings, it adds none.
                For i As Integer = gvcompheader.Rows.Count + 1 To 6
                    cell = New TableHeaderCell()
                    cell.Text = "-"
                    cell.HorizontalAlign = HorizontalAlign.Center
                    cell.ColumnSpan = 4
                    gvRow.Cells.Add(cell)
                    gvComparison.Controls(0).Controls.AddAt(0, gvRow)

                Next

                cell = New TableHeaderCell()
                cell.Text = "Estimated rate"
                cell.HorizontalAlign = HorizontalAlign.Center
                cell.ColumnSpan = 2
                gvRow.Cells.Add(cell)
                gvComparison.Controls(0).Controls.AddAt(0, gvRow)

            End If
        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())
        End Try

    End Sub
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim headerid As Integer = New Integer()
            Dim ds As DataSet

            Dim RecruitmentBL As New BusinessLogicLayer.EnquiryGenerationBL
            ' Creates the comparison header record first; the returned id links every detail row
            ' inserted below.
            headerid = RecruitmentBL.InsertUpdatedQuotationComaprisonHeader(Val(hdQuotNo.ToString()), Val(hdProjNo.Value), Convert.ToDateTime(DateTime.Now.AddDays(0)), 0, txtRemarkDone.Text, Session("username"), Session("CompName"))
            ' Needs the comparison cached by btnCompare_Click or Compare within the last hour. If
            ' the entry has expired, ds is Nothing, the next line throws and the error is only
            ' logged.
            ds = TryCast(HttpContext.Current.Cache(("dsQuotationcompDetails1_" + SessionManager.GUID.ToString())), DataSet)

            If ds.Tables(0).Rows.Count > 0 Then

                For row As Integer = 0 To ds.Tables(0).Rows.Count - 1

                    ' Each slab takes eight columns starting at column 5, so j is 5, 13, 21, 29,
                    ' 37 and 45, one pass for each of the six slabs. The last pass reads up to
                    ' column 52.
                    For j As Integer = 5 To 52 Step 8
                        Dim UpdateCnt As Integer = New Integer

                        ' A slab whose column j is empty or zero is not saved, so unused slabs add
                        ' no detail rows.
                        If Val(ds.Tables(0).Rows(row).Item(j).ToString()) <> 0 Then


                            UpdateCnt = RecruitmentBL.InsertUpdatedQuotationComaprisonDetails(headerid, Val(ds.Tables(0).Rows(row).Item(j).ToString()), Val(ds.Tables(0).Rows(row).Item("Labour_Id").ToString()), Val(ds.Tables(0).Rows(row).Item(j + 2).ToString()), (Val(ds.Tables(0).Rows(row).Item(j + 3).ToString()) * Val(ds.Tables(0).Rows(row).Item(j + 3).ToString())), Val(ds.Tables(0).Rows(row).Item(j + 7).ToString()), 0, 0, "", CDate("01/01/1990"), 0, CDate("01/01/1990"), 0, "", Session("username"), Session("CompName"))

                        End If
                    Next

                Next

                ShowMessage("Record saved successfully .Quotation Comparison No is" + "-" + Convert.ToString(headerid) & "", "success")
                ' Storing the new id makes later loads treat this as a saved comparison, which
                ' turns on Print and makes Bindquotationdetails run Compare().
                hdQuotNo.Value = headerid
                imagebtnPrint.Enabled = True

                ' The grid is rebuilt from the cached dataset, so gvcompheader is set again before
                ' DataBind for the slab headings.
                gvComparison.DataSource = ds.Tables(0)
                gvcompheader = ds.Tables(1)
                gvComparison.DataBind()
                gvComparison_RowDataBound(gvComparison, New GridViewRowEventArgs(gvComparison.FooterRow))
                btnSave.Enabled = False

            Else

                ShowMessage("Record is not successfully saved", "error")
            End If


            ScriptManager.RegisterStartupScript(Me, Me.GetType, "text", "BindTaxDetails()", True)

        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))

            ExceptionHandler(ex, message.ToString())

        End Try
    End Sub

    Protected Sub gvComparison_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvComparison.RowDataBound
        Try


            ' Six parallel sets of totals, one per slab: amount is the sum of qty × rate,
            ' Netamount is the sum of the net amounts, and Tax is their difference.
            Dim Netamount1 As Decimal = New Decimal()
            Dim Netamount2 As Decimal = New Decimal()
            Dim Netamount3 As Decimal = New Decimal()
            Dim Netamount4 As Decimal = New Decimal()
            Dim Netamount5 As Decimal = New Decimal()
            Dim Netamount6 As Decimal = New Decimal()

            Dim Tax1 As Decimal = New Decimal()
            Dim Tax2 As Decimal = New Decimal()
            Dim Tax3 As Decimal = New Decimal()
            Dim Tax4 As Decimal = New Decimal()
            Dim Tax5 As Decimal = New Decimal()
            Dim Tax6 As Decimal = New Decimal()

            Dim amount1 As Decimal = New Decimal()
            Dim amount2 As Decimal = New Decimal()
            Dim amount3 As Decimal = New Decimal()
            Dim amount4 As Decimal = New Decimal()
            Dim amount5 As Decimal = New Decimal()
            Dim amount6 As Decimal = New Decimal()

            ' Totals are recomputed from every bound row on each row event, but only the footer
            ' uses them. Mono's GridView fills Rows only after DataBind, so the footer is totalled
            ' again by one call after each binding.
            For Each grow As GridViewRow In gvComparison.Rows

                'Slab 1
                Dim qty1 As Label = DirectCast(grow.FindControl("lblqty1"), Label)
                Dim rate1 As Label = DirectCast(grow.FindControl("lblrate1"), Label)
                Dim Taxamt1 As Label = DirectCast(grow.FindControl("lblTaxAmount1"), Label)
                Dim netamt1 As Label = DirectCast(grow.FindControl("lblNetAmount1"), Label)
                ' Convert.ToDecimal throws on blank or non-numeric label text; the catch then logs
                ' it and the footer stays unfilled.
                amount1 = amount1 + Convert.ToDecimal(qty1.Text) * Convert.ToDecimal(rate1.Text)
                Netamount1 = Netamount1 + Convert.ToDecimal(netamt1.Text)
                ' Reassigned each pass from the running totals, so after the loop it holds total
                ' net minus total amount, for example 1180 − 1000 = 180.
                Tax1 = Netamount1 - amount1

                'Slab 2
                Dim qty2 As Label = DirectCast(grow.FindControl("lblqty2"), Label)
                Dim rate2 As Label = DirectCast(grow.FindControl("lblrate2"), Label)
                Dim Taxamt2 As Label = DirectCast(grow.FindControl("lblTaxAmount2"), Label)
                Dim netamt2 As Label = DirectCast(grow.FindControl("lblNetAmount2"), Label)
                amount2 = amount2 + Convert.ToDecimal(qty2.Text) * Convert.ToDecimal(rate2.Text)
                Netamount2 = Netamount2 + Convert.ToDecimal(netamt2.Text)
                Tax2 = Netamount2 - amount2

                'Slab 3
                Dim qty3 As Label = DirectCast(grow.FindControl("lblqty3"), Label)
                Dim rate3 As Label = DirectCast(grow.FindControl("lblrate3"), Label)
                Dim Taxamt3 As Label = DirectCast(grow.FindControl("lblTaxAmount3"), Label)
                Dim netamt3 As Label = DirectCast(grow.FindControl("lblNetAmount3"), Label)
                amount3 = amount3 + Convert.ToDecimal(qty3.Text) * Convert.ToDecimal(rate3.Text)
                Netamount3 = Netamount3 + Convert.ToDecimal(netamt3.Text)
                Tax3 = Netamount3 - amount3

                'slab 4
                Dim qty4 As Label = DirectCast(grow.FindControl("lblqty4"), Label)
                Dim rate4 As Label = DirectCast(grow.FindControl("lblrate4"), Label)
                Dim Taxamt4 As Label = DirectCast(grow.FindControl("lblTaxAmount4"), Label)
                Dim netamt4 As Label = DirectCast(grow.FindControl("lblNetAmount4"), Label)
                amount4 = amount4 + Convert.ToDecimal(qty4.Text) * Convert.ToDecimal(rate4.Text)
                Netamount4 = Netamount4 + Convert.ToDecimal(netamt4.Text)
                Tax4 = Netamount4 - amount4

                'Slab 5
                Dim qty5 As Label = DirectCast(grow.FindControl("lblqty5"), Label)
                Dim rate5 As Label = DirectCast(grow.FindControl("lblrate5"), Label)
                Dim Taxamt5 As Label = DirectCast(grow.FindControl("lblTaxAmount5"), Label)
                Dim netamt5 As Label = DirectCast(grow.FindControl("lblNetAmount5"), Label)
                amount5 = amount5 + Convert.ToDecimal(qty5.Text) * Convert.ToDecimal(rate5.Text)
                Netamount5 = Netamount5 + Convert.ToDecimal(netamt5.Text)
                Tax5 = Netamount5 - amount5


                'Slab 6
                Dim qty6 As Label = DirectCast(grow.FindControl("lblqty6"), Label)
                Dim rate6 As Label = DirectCast(grow.FindControl("lblrate6"), Label)
                Dim Taxamt6 As Label = DirectCast(grow.FindControl("lblTaxAmount6"), Label)
                Dim netamt6 As Label = DirectCast(grow.FindControl("lblNetAmount6"), Label)
                amount6 = amount6 + Convert.ToDecimal(qty6.Text) * Convert.ToDecimal(rate6.Text)
                Netamount6 = Netamount6 + Convert.ToDecimal(netamt6.Text)
                Tax6 = Netamount6 - amount6

            Next

            Dim str(6) As String

            ' Ranks slabs by net total: a positive total gets L plus one more than the count of
            ' positive totals below it, and zero or negative gets L0. Net totals {100, 0, 50, 80,
            ' 0, 0} give L3, L0, L1, L2, L0, L0. Equal totals share a rank.
            Dim arr() As Double = {Convert.ToDouble(Netamount1), Convert.ToDouble(Netamount2), Convert.ToDouble(Netamount3), Convert.ToDouble(Netamount4), Convert.ToDouble(Netamount5), Convert.ToDouble(Netamount6)}
            For i As Integer = 0 To 5
                If arr(i) > 0 Then

                    Dim count As Integer = 1
                    For j As Integer = 0 To 5
                        If (arr(j) > 0 AndAlso arr(i) > arr(j)) Then
                            count = count + 1
                        End If
                    Next

                    str(i) = "L" & count.ToString()

                Else
                    str(i) = "L0"
                End If
            Next
            ' Only the footer shows the results, with four lines per slab (Total, GST, Net Total,
            ' Ranking) each formatted to two decimals.
            If e.Row.RowType = DataControlRowType.Footer Then

                Dim lblSub As Label = DirectCast(e.Row.FindControl("lblSubTitleFooter"), Label)
                lblSub.Text = "<b>Total <br/> GST <br/> Net Total <br/> Ranking </b>"
                Dim lblAmt1 As Label = DirectCast(e.Row.FindControl("lblNETAmt1"), Label)
                lblAmt1.Text = "<b>" + String.Format("{0:0.00}", amount1) + "<br/>" + String.Format("{0:0.00}", Tax1) + "<br/>" + String.Format("{0:0.00}", Netamount1) + "<br/>" + str(0) + "</b>"


                Dim lblAmt2 As Label = DirectCast(e.Row.FindControl("lblNETAmt2"), Label)
                lblAmt2.Text = "<b>" + String.Format("{0:0.00}", amount2) + "<br/>" + String.Format("{0:0.00}", Tax2) + "<br/>" + String.Format("{0:0.00}", Netamount2) + "<br/>" + str(1) + "</b>"

                Dim lblAmt3 As Label = DirectCast(e.Row.FindControl("lblNETAmt3"), Label)
                lblAmt3.Text = "<b>" + String.Format("{0:0.00}", amount3) + "<br/>" + String.Format("{0:0.00}", Tax3) + "<br/>" + String.Format("{0:0.00}", Netamount3) + "<br/>" + str(2) + "</b>"

                Dim lblAmt4 As Label = DirectCast(e.Row.FindControl("lblNETAmt4"), Label)
                lblAmt4.Text = "<b>" + String.Format("{0:0.00}", amount4) + "<br/>" + String.Format("{0:0.00}", Tax4) + "<br/>" + String.Format("{0:0.00}", Netamount4) + "<br/>" + str(3) + "</b>"

                Dim lblAmt5 As Label = DirectCast(e.Row.FindControl("lblNETAmt5"), Label)
                lblAmt5.Text = "<b>" + String.Format("{0:0.00}", amount5) + "<br/>" + String.Format("{0:0.00}", Tax5) + "<br/>" + String.Format("{0:0.00}", Netamount5) + "<br/>" + str(4) + "</b>"

                Dim lblAmt6 As Label = DirectCast(e.Row.FindControl("lblNETAmt6"), Label)
                lblAmt6.Text = "<b>" + String.Format("{0:0.00}", amount6) + "<br/>" + String.Format("{0:0.00}", Tax6) + "<br/>" + String.Format("{0:0.00}", Netamount6) + "<br/>" + str(5) + "</b>"

            End If


        Catch ex As Exception

            Dim message As New StringBuilder()
            message.Append("User=" & Session("username"))
            message.Append("; Comp=" & Session("CompName"))

            ExceptionHandler(ex, message.ToString())

        End Try
    End Sub

End Class
