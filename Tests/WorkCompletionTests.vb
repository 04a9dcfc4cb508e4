' Exercises the work-completion browse page through the running site. Each test builds its own
' Org, which writes a fresh organisation's rows straight into the database with Scalar and signs a
' TestUser in. The test then drives the page by GETs and form postbacks and checks either the
' returned HTML or the rows the page wrote. Row-level actions need a page already returned by
' Browse, because RowOf reads the grid's control names from that page and every postback resends
' that page's form. Web methods and the report viewer are called directly with JSON bodies or
' query strings.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Work completion: WorkCompletionBrowse.aspx with its measurement book, through the running site.
Public Class WorkCompletionTests

    Private Const Page As String = "WorkCompletionBrowse.aspx"
    ''' <summary>
    ''' Prefix of every server control name in the content area; each posted field name and postback
    ''' target is built as C &amp; the control id.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project, a labour item, a contractor and a work order of one
    ''' line (10 units at 100) with two payment stages (90% and 10%), and two completions of today on the first stage
    ''' (4 and 2 units; two measurement lines on the first, one on the second).</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Ids of the rows the constructor writes, read back once. WoDetail is the order's only
        ''' line, Ps1 and Ps2 are its two stages, and Wc1 and Wc2 are the two completions on Ps1.
        ''' </summary>
        Public ReadOnly LibNo, ProjNo, ContNo, Mason, WoNo, WoDetail, Ps1, Ps2, Wc1, Wc2 As Integer
        ''' <summary>
        ''' "WO-" plus the user's GUID, unique per test, so page text can be searched for it without
        ''' matching another test's order.
        ''' </summary>
        Public ReadOnly WoSrNo As String

        ''' <summary>
        ''' approveRight False leaves out the user-rights row on the project, which
        ''' Approve_NeedsTheApproveRight relies on; every other test keeps it.
        ''' </summary>
        Public Sub New(Optional approveRight As Boolean = True)
            Dim g = User.GUID
            ' Each row is written by an INSERT and its new id is then read as the MAX key among
            ' rows of this user's GUID or of the parent just made. That picks this row only
            ' because those keys are new to this test.
            LibNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Mason'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", LibNo))
            ' Helper's id is not kept; the row exists so the labour web method has a second item
            ' to list.
            Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Helper')", "@L", LibNo)
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo))
            ' Grants the right that ApproveLink's summary names, scoped by RefId to this project;
            ' the other numbers are passed as the page reads them.
            If approveRight Then Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, 126, 1)", "@R", User.RoleId, "@P", ProjNo)
            Dim task = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm) VALUES (@P, '1.1', 'Footings'); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            WoSrNo = "WO-" & g
            WoNo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Is_Approved) VALUES (@S, @C, @P, 1); SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", WoSrNo, "@C", ContNo, "@P", ProjNo))
            ' The single line is 10 units at 100 on the task, so the 4 + 2 completed units below
            ' make 6 of 10 when the payment schedule is updated.
            WoDetail = CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Labour_No, Qty, Rate, Task_No) VALUES (@W, @M, 10, 100, @T); SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", WoNo, "@M", Mason, "@T", task))
            Ps1 = CInt(Scalar("INSERT INTO HighriseContracting..Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (@D, 'Work done', 90); SELECT MAX(PS_Id) FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D", "@D", WoDetail))
            Ps2 = CInt(Scalar("INSERT INTO HighriseContracting..Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (@D, 'Handover', 10); SELECT MAX(PS_Id) FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D", "@D", WoDetail))
            Wc1 = NewCompletion(4)
            Wc2 = NewCompletion(2)
            ' Three measurement lines in one INSERT. Grid A and Grid B belong to Wc1 with Qty 2
            ' each, so Wc1's measured total is 4, matching its completed quantity. Grid C is
            ' Wc2's, which lets the measurement test check that another completion's lines stay
            ' out.
            Scalar("INSERT INTO HighriseContracting..Measurement_Book (WC_Id, Description, Number, Length, Breadth, Depth, Qty) VALUES (@W, 'Grid A', 2, 1, 1, 1, 2), (@W, 'Grid B', 1, 2, 1, 1, 2), (@W2, 'Grid C', 2, 1, 1, 1, 2)", "@W", Wc1, "@W2", Wc2)
            Site = User.SignedIn()
        End Sub

        ''' <summary>
        ''' Adds a completion of today on Ps1 for the one order line, executed by the contractor,
        ''' and returns its WC_Id as the largest id on that line. Status and RABill_Id are left to
        ''' their column defaults, which the tests see as unapproved (0) and unbilled.
        ''' </summary>
        Public Function NewCompletion(qty As Decimal) As Integer
            Return CInt(Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, PS_Id, WC_Date, Qty_Completed, Exec_by) VALUES (@D, @P, CURDATE(), @Q, @C); SELECT MAX(WC_Id) FROM HighriseContracting..Work_Completion WHERE WODetail_Id = @D",
                               "@D", WoDetail, "@P", Ps1, "@Q", qty, "@C", ContNo))
        End Function

        ''' <summary>The project's completions of the last days (Refresh with the filter's hidden fields as the pickers set them),
        ''' of the work order when one is picked.</summary>
        Public Function Browse(Optional wo As Integer = 0) As String
            ' Fetches a fresh copy of the page for its form and view state, then posts Refresh
            ' with the hidden filter fields filled as the pickers would fill them. The window runs
            ' from two days ago to tomorrow, so completions dated today fall inside it. wo 0 means
            ' no order is picked, and the same number goes both into hdWONo and after "27|" in
            ' hdnSearchList. rdbtnStatuslst "2" lists billed and unbilled rows alike.
            Return Site.PostBack(Page, Site.GetPage(Page), New Dictionary(Of String, String) From {
                {C & "hdProjNo", CStr(ProjNo)}, {C & "hdWONo", CStr(wo)}, {C & "hdnSearchList", "27|" & wo}, {C & "txtFromDate", Day(-2)}, {C & "txtToDate", Day(1)},
                {C & "rdbtnStatuslst", "2"}, {C & "imgbtnRefresh", "Refresh"}})
        End Function

        ''' <summary>
        ''' Resends pageText's form with fields added. target names the control whose postback is
        ''' raised: the tests use it for link buttons, the pager and auto-postback lists, while
        ''' submit buttons go among fields by name and caption.
        ''' </summary>
        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>
        ''' Reads the completion's Status column straight from the database; tests see 0 before
        ''' approval and 1 after.
        ''' </summary>
        Public Function Status(wc As Integer) As Integer
            Return CInt(Scalar("SELECT Status FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", wc))
        End Function
    End Class

    ''' <summary>
    ''' Returns a date in the day-first form the filter's text boxes take, offset from today; for
    ''' example, Day(-2) is the day before yesterday.
    ''' </summary>
    Private Shared Function Day(days As Integer) As String
        Return DateTime.Today.AddDays(days).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>The grid row (ctl02, ctl03, ...) showing completion wc.</summary>
    Private Shared Function RowOf(pageText As String, wc As Integer) As String
        ' Captures the ctlNN part of the label id whose text is exactly the completion's id. The
        ' ">" and "<" around the number keep 12 from matching 123, and a failed match yields "",
        ' which tests use to show a row is absent.
        Return Regex.Match(pageText, "gvWCBrowse_(ctl\d+)_lblWCID[_0-9]*"">" & wc & "<").Groups(1).Value
    End Function

    <Fact>
    Public Sub Browse_ShowsTheProjectsCompletions()
        Dim org As New Org()
        Dim page = org.Browse()
        Assert.NotEqual("", RowOf(page, org.Wc1))
        Assert.NotEqual("", RowOf(page, org.Wc2))
        Assert.Contains(org.WoSrNo, page)
        Assert.Contains("Mason", page)
    End Sub

    <Fact>
    Public Sub Browse_PagesTenCompletionsAtATime()
        Dim org As New Org()
        ' Eleven more completions bring the project to 13, so the first page must hold 10 rows and
        ' report "(13 records)", and the next page the remaining 3.
        For i = 1 To 11
            org.NewCompletion(0.1D)
        Next
        Dim first = org.Browse()
        Assert.Equal(10, Regex.Matches(first, "gvWCBrowse_ctl\d+_lblWCID").Count)
        Assert.Contains("(13 records)", first)
        ' The pager's Next link is raised as the postback target with no other fields, so the
        ' filter travels only in the resent form.
        Dim second = org.Post(first, New Dictionary(Of String, String), C & "GridViewPager$lnkNext")
        Assert.Equal(3, Regex.Matches(second, "gvWCBrowse_ctl\d+_lblWCID").Count)
        Assert.NotEqual("", RowOf(second, org.Wc1))
    End Sub

    <Fact>
    Public Sub Browse_UnbilledLeavesOutBilledCompletions()
        Dim org As New Org()
        ' Any non-zero RABill_Id marks Wc1 as billed; the number points at no seeded bill.
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 5 WHERE WC_Id = @W", "@W", org.Wc1)
        ' Uses the same filter as Browse, but without the work-order fields and with
        ' rdbtnStatuslst "0", the choice under which billed completions must drop out.
        Dim grid = org.Site.PostBack(Page, org.Site.GetPage(Page), New Dictionary(Of String, String) From {
            {C & "hdProjNo", CStr(org.ProjNo)}, {C & "txtFromDate", Day(-2)}, {C & "txtToDate", Day(1)},
            {C & "rdbtnStatuslst", "0"}, {C & "imgbtnRefresh", "Refresh"}})
        Assert.Equal("", RowOf(grid, org.Wc1))
        Assert.NotEqual("", RowOf(grid, org.Wc2))
    End Sub

    ''' <summary>The enabled Approve link of the result (a holder of right 126 on the project).</summary>
    Private Const ApproveLink As String = "imgbtnApprove"" href=""javascript:__doPostBack"

    <Fact>
    Public Sub Approve_ApprovesTheSelectedCompletions()
        Dim org As New Org()
        Dim page = org.Browse()
        Assert.Contains(ApproveLink, page)
        ' Only Wc1's checkbox is ticked before Approve is raised as the postback target, so Wc2
        ' must keep status 0.
        org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$cbSelect", "on"}}, C & "imgbtnApprove")
        Assert.Equal(1, org.Status(org.Wc1))
        Assert.Equal(0, org.Status(org.Wc2))
    End Sub

    <Fact>
    Public Sub Approve_RefusesAnApprovedCompletion()
        Dim org As New Org()
        ' Wc1 is approved beforehand. With both rows ticked, the page answers with the refusal and
        ' Wc2 stays 0, so the whole selection is turned down rather than its unapproved part
        ' approved.
        Scalar("UPDATE HighriseContracting..Work_Completion SET Status = 1 WHERE WC_Id = @W", "@W", org.Wc1)
        Dim page = org.Browse()
        Dim result = org.Post(page, New Dictionary(Of String, String) From {
            {C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$cbSelect", "on"}, {C & "gvWCBrowse$" & RowOf(page, org.Wc2) & "$cbSelect", "on"}}, C & "imgbtnApprove")
        Assert.Contains("Work Completion Entry Already Approved", result)
        Assert.Equal(0, org.Status(org.Wc2))
    End Sub

    <Fact>
    Public Sub Approve_NeedsTheApproveRight()
        Dim org As New Org(approveRight:=False)
        Dim page = org.Browse()
        Assert.DoesNotContain(ApproveLink, page)
        ' The Approve postback is raised even though the link is not enabled, to show the status
        ' still does not change.
        org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$cbSelect", "on"}}, C & "imgbtnApprove")
        Assert.Equal(0, org.Status(org.Wc1))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheCompletionAndItsMeasurements()
        Dim org As New Org()
        Dim page = org.Browse()
        ' Delete is a submit button in the row, so it is posted as a field with its caption as
        ' value.
        Dim result = org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$btnDelete", "Delete"}})
        Assert.Contains("Work completion deleted successfully!", result)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", org.Wc1)))
        ' The completion's measurement lines must be removed along with it.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Measurement_Book WHERE WC_Id = @W", "@W", org.Wc1)))
        Assert.Equal("", RowOf(result, org.Wc1))
        Assert.NotEqual("", RowOf(result, org.Wc2))
    End Sub

    <Fact>
    Public Sub Delete_IsNotOfferedForABilledCompletion()
        Dim org As New Org()
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 7 WHERE WC_Id = @W", "@W", org.Wc1)
        Dim page = org.Browse()
        Dim row = RowOf(page, org.Wc1)
        ' A billed row states why it cannot be deleted and renders neither the Delete nor the
        ' Dr/Cr button.
        Assert.Contains("RA Bill No. 7 is prepared for this entry. Cannot delete", page)
        Assert.DoesNotContain("gvWCBrowse$" & row & "$btnDelete", page)
        Assert.DoesNotContain("gvWCBrowse$" & row & "$btnDebit", page)
    End Sub

    <Fact>
    Public Sub Measurements_ShowsTheSavedLinesAndTotal()
        Dim org As New Org()
        Dim page = org.Browse()
        Dim button = C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$imgBtnAddMeasurement"
        ' An image button's click reaches the server as its .x and .y click coordinates; without
        ' them, no click is seen.
        Dim result = org.Post(page, New Dictionary(Of String, String) From {{button & ".x", "1"}, {button & ".y", "1"}})
        Assert.Contains("Grid A", result)
        Assert.Contains("Grid B", result)
        Assert.DoesNotContain("Grid C", result)
        Assert.Contains("Footings", result)
        ' The total 4 is Grid A's 2 plus Grid B's 2; the pattern accepts the total box's
        ' attributes in either order.
        Assert.Matches("textTotalQty""[^>]*value=""4""|value=""4""[^>]*textTotalQty", result)
    End Sub

    <Fact>
    Public Sub Voucher_RaisesADebitNoteOnTheCompletion()
        Dim org As New Org()
        Dim page = org.Browse()
        ' The Dr/Cr button opens the voucher popup, which starts on the debit kinds (Material
        ' recovery among them).
        Dim popup = org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$btnDebit", "Dr/Cr"}})
        Assert.Contains("Material recovery", popup)
        Assert.Contains(org.WoSrNo, popup)
        ' The footer row's control prefix is read from the name of its txtAmount input, since its
        ' ctl number is not fixed.
        Dim footer = Regex.Match(popup, "name=""(" & Regex.Escape(C) & "gvWorkCompletionBrowse\$ctl\d+\$)txtAmount""").Groups(1).Value
        ' Adds one line of kind 2 for 250.5 with rbldrcr 1. The checks then find it both as a
        ' type-1 voucher of the contractor on Wc1 and as a voucher detail tied to the order line.
        ' The returned page shows the narration and the kind's name.
        Dim result = org.Post(popup, New Dictionary(Of String, String) From {
            {footer & "ddlDrCrType_Id", "2"}, {footer & "txtAmount", "250.5"}, {footer & "txtNarration", "Late work"},
            {footer & "txtRemark", "r1"}, {footer & "btnAdd", "Add"}, {C & "rbldrcr", "1"}})
        Assert.Equal(250.5, CDbl(Scalar("SELECT Amount FROM HighriseContracting..Cont_Voucher WHERE WC_Id = @W AND CVoucher_Type = 1 AND DrCrType_Id = 2 AND Cont_No = @C", "@W", org.Wc1, "@C", org.ContNo)))
        Assert.Equal(250.5, CDbl(Scalar("SELECT d.Amount FROM HighriseContracting..CV_Detail d JOIN HighriseContracting..Cont_Voucher v ON v.CVoucher_Id = d.CV_Id WHERE v.WC_Id = @W AND d.WODetail_Id = @D", "@W", org.Wc1, "@D", org.WoDetail)))
        Assert.Contains("Late work", result)
        Assert.Contains("Penalty", result)
    End Sub

    <Fact>
    Public Sub Voucher_CreditShowsTheCreditKinds()
        Dim org As New Org()
        Dim page = org.Browse()
        Dim popup = org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$btnDebit", "Dr/Cr"}})
        ' Choosing 2 in the radio list is raised as that list's own postback, which reloads the
        ' kinds with the credit ones.
        Dim credit = org.Post(popup, New Dictionary(Of String, String) From {{C & "rbldrcr", "2"}}, C & "rbldrcr")
        Assert.Contains("Extra work", credit)
        Assert.DoesNotContain("Material recovery", credit)
    End Sub

    <Fact>
    Public Sub UpdateProgress_SplitsTheStageByTheCompletedPart()
        Dim org As New Org()
        ' The order is picked here; the test relies on that for the Update payment schedule button
        ' to be offered.
        Dim page = org.Browse(org.WoNo)
        Assert.Contains(C & "btnUpdatePR", page)
        ' Only Wc1 is ticked, yet the expected split counts 6 units, Wc1's 4 and Wc2's 2 together.
        org.Post(page, New Dictionary(Of String, String) From {{C & "gvWCBrowse$" & RowOf(page, org.Wc1) & "$cbSelect", "on"}, {C & "btnUpdatePR", "Update payment schedule"}})
        ' 6 of 10 units done on the 90% stage: the stage becomes 54% and a new stage holds the other 36%.
        Assert.Equal(54.0, CDbl(Scalar("SELECT PS_Percent FROM HighriseContracting..Payment_Schedule WHERE PS_Id = @P", "@P", org.Ps1)))
        ' The new stage is the only one on the line with an id above Ps2.
        Assert.Equal(36.0, CDbl(Scalar("SELECT PS_Percent FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D AND PS_Id > @P", "@D", org.WoDetail, "@P", org.Ps2)))
    End Sub

    <Fact>
    Public Sub WebMethods_ListTheLabourAndWorkOrders()
        Dim org As New Org()
        ' Web methods answer with their result serialized inside a JSON string, so quotes in it
        ' come back escaped as \".
        Assert.Contains("\""Lib_No\"":" & org.LibNo, org.Site.PostJson("accountslinkages.aspx/GetProjectList", "{}"))
        ' The labour list is asked for by project and library and must hold both labour items
        ' written for this test.
        Dim labour = org.Site.PostJson(Page & "/GETLabour", "{""ProjNo"":" & org.ProjNo & ",""Libno"":" & org.LibNo & "}")
        Assert.Contains("Mason", labour)
        Assert.Contains("Helper", labour)
        ' Orders are looked up by project, contractor and labour; the test's order serial must be
        ' among them.
        Dim orders = org.Site.PostJson(Page & "/GETWONO", "{""ProjNo"":" & org.ProjNo & ",""ContNo"":" & org.ContNo & ",""labourNo"":" & org.Mason & "}")
        Assert.Contains(org.WoSrNo, orders)
    End Sub

    <Fact>
    Public Sub Print_HandsTheViewerTheFilter()
        Dim org As New Org()
        Dim result = org.Site.PostJson(Page & "/printAll", "{""URLstring"":""FileName=WC Browse&Projectno=" & org.ProjNo & """}")
        ' The answer is HTML-decoded and unescaped before matching; Code "0" with empty Data is
        ' the reply expected for this filter.
        Assert.Contains("""Code"":""0"",""Data"":""""}", WebUtility.HtmlDecode(result).Replace("\""", """"))
    End Sub

    <Fact>
    Public Sub Excel_WritesTheCompletionsWorkbook()
        Dim org As New Org()
        ' This method takes every filter as a string, with dates as yyyy-MM-dd rather than the
        ' form's day-first text. The escapes are stripped so the returned file path can be
        ' matched.
        Dim result = org.Site.PostJson(Page & "/Excel", "{""Projectno"":""" & org.ProjNo & """,""ContractorNo"":""0"",""LabourNo"":""0"",""WONO"":""0"",""WORevNo"":""0"",""dtFromDate"":""" &
                                       DateTime.Today.AddDays(-2).ToString("yyyy-MM-dd") & """,""dtToDate"":""" & DateTime.Today.AddDays(1).ToString("yyyy-MM-dd") &
                                       """,""UnBilled"":"""",""ExecutedBy"":""0"",""Billed"":""2"",""Approved"":""0"",""UnApproved"":""""}").Replace("\""", """")
        ' FileNmae is the key as the method spells it; the workbook's path is under Temp/.
        Dim file = Regex.Match(result, """FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Assert.NotEqual("", file)
        ' Resolves the site's Web/Temp folder from the test binaries' folder, so the workbook must
        ' exist on disk there.
        Assert.True(IO.File.Exists(IO.Path.Combine(TestBin, "..", "..", "Web", "Temp", file)), result)
    End Sub

    <Fact>
    Public Sub Excel_SaysNoRecordForAnEmptyFilter()
        Dim org As New Org()
        ' The window lies years before any completion written by the test, so nothing matches.
        Dim result = org.Site.PostJson(Page & "/Excel", "{""Projectno"":""" & org.ProjNo & """,""ContractorNo"":""0"",""LabourNo"":""0"",""WONO"":""0"",""WORevNo"":""0"",""dtFromDate"":""2001-01-01"",""dtToDate"":""2001-01-02"",""UnBilled"":"""",""ExecutedBy"":""0"",""Billed"":""2"",""Approved"":""0"",""UnApproved"":""""}").Replace("\""", """")
        Assert.Contains("No Record", result)
    End Sub

    <Fact>
    Public Sub Import_OpensTheUploadForAWorkOrder()
        Dim org As New Org()
        ' The work order is given only through hdnSearchList here, without hdWONo, and that is
        ' enough for the Import button to be offered.
        Dim grid = org.Site.PostBack(Page, org.Site.GetPage(Page), New Dictionary(Of String, String) From {
            {C & "hdProjNo", CStr(org.ProjNo)}, {C & "hdnSearchList", "27|" & org.WoNo}, {C & "txtFromDate", Day(-2)}, {C & "txtToDate", Day(1)},
            {C & "rdbtnStatuslst", "2"}, {C & "imgbtnRefresh", "Refresh"}})
        Assert.Contains(C & "btnImport", grid)
        Dim popup = org.Post(grid, New Dictionary(Of String, String), C & "btnImport")
        Assert.Contains(C & "btnUpload", popup)
        ' Upload with a file would read the workbook through the Excel OleDb provider, which Mono does not implement (its
        ' OleDbConnection throws NotImplementedException even when finalized, which ends the server process): not run here.
        Dim noFile = org.Post(popup, New Dictionary(Of String, String) From {{C & "btnUpload", "Upload"}})
        Assert.Contains(C & "btnUpload", noFile)
        Assert.DoesNotContain(C & "ExcelImport", noFile)
    End Sub

    <Fact>
    Public Sub Viewer_WCBrowseShowsTheReportOfTheFilter()
        Dim org As New Org()
        ' The viewer is opened directly, with the filter in its query string and dates as
        ' yyyy-MM-dd.
        Dim report = WebUtility.HtmlDecode(org.Site.GetPage("viewotherreports.aspx?FileName=WC%20Browse&Projectno=" & org.ProjNo & "&LabourNo=" & org.Mason &
                                                            "&FromDate=2026-01-02&ToDate=2026-03-04&UnBilled=true&Billed=false"))
        Assert.Contains("WC_Browse.Rpt", report)
        ' The selection is built from the query: each date becomes date(year,month ,day), and the
        ' project and labour clauses are joined with And.
        Assert.Contains("{Work_Completion.WC_Date} in date(2026,1 ,2) to date(2026,3 ,4) And {Project.Projno} = " & org.ProjNo & " And {WO_Detail.Labour_No} = " & org.Mason, report)
        ' UnBilled=true adds the zero-bill clause, and Billed=false keeps the non-zero one out.
        Assert.Contains("{Work_Completion.RABill_Id} = 0", report)
        Assert.DoesNotContain("{Work_Completion.RABill_Id} <> 0", report)
        ' The from date is also shown day-first.
        Assert.Contains("02/01/2026", report)
    End Sub

    <Fact>
    Public Sub Viewer_BillBrowseShowsTheIssueSlip()
        Dim org As New Org()
        ' The bill, the project and the date become the issue slip's selection, with the date in
        ' the same date(...) form.
        Dim report = WebUtility.HtmlDecode(org.Site.GetPage("viewotherreports.aspx?FileName=Bill%20Browse&Bill_Id=12&ProjNo=" & org.ProjNo & "&Bill_Date=2026-05-06"))
        Assert.Contains("IssueSlip.Rpt", report)
        Assert.Contains("{Sales_Bills.Bill_id}=12  and {Issue.ProjNo}=" & org.ProjNo & " and {Issue.Issue_Date}= date(2026,5 ,6)", report)
    End Sub

    <Fact>
    Public Sub Viewer_RefusesAProjectThatIsNotANumber()
        Dim org As New Org()
        ' A project that is not a number must yield no report and end on the busy page instead.
        Dim report = WebUtility.HtmlDecode(org.Site.GetPage("viewotherreports.aspx?FileName=WC%20Browse&Projectno=abc&FromDate=2026-01-02&ToDate=2026-03-04"))
        Assert.DoesNotContain("WC_Browse.Rpt", report)
        Assert.EndsWith("/ReportBusyPage.aspx", org.Site.LastUrl.AbsolutePath)
    End Sub

End Class
