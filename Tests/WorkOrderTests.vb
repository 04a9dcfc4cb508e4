' Runs the work order pages of the live site end to end. Each test builds a new organisation by
' direct database inserts, signs its user in, posts forms to RaiseWorkOrder.aspx or
' WOTaxEdit.aspx, and then checks both the returned markup and the rows written. Org holds the
' seeded keys and the signed-in client. Each of its postbacks takes the previous response's text,
' so Load, PickRate and a save must be chained in that order. SaveForm, Raise, TaxLines and
' TaxEdit build form fields on top of those helpers, and budget consumption is read back as a
' signed sum that the tests expect to be negative.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Work orders: RaiseWorkOrder.aspx and WOTaxEdit.aspx with the budget server (BudgetServices.asmx),
' through the running site.
Public Class WorkOrderTests

    ''' <summary>
    ''' The page every Org.Post call targets; the tax editor tests call Site.PostBack with TaxPage
    ''' directly instead.
    ''' </summary>
    Private Const Page As String = "RaiseWorkOrder.aspx"
    ''' <summary>
    ''' Prefix of every server control's posted name on both pages; grid fields append the grid name
    ''' and RowId segment, as in ctl00$contentMain$gvWorkOrder$ctl02$txtWOQty.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project (library, company), two tasks each needing the
    ''' labour items Mason and Helper (category Masonry), a budget head per task (released), a contractor with a rate
    ''' list for both items (tax scheme 10% + 5%), a payment schedule template of two stages and a TDS account.</summary>
    Private Class Org
        ''' <summary>
        ''' Each Org creates its own TestUser, and that user's GUID scopes the seeded rows, so one
        ''' test's projects, contractors and schemes stay apart from another's.
        ''' </summary>
        Public ReadOnly User As New TestUser()
        ''' <summary>
        ''' Assigned last in the constructor, after all seed rows exist, so the signed-in session
        ''' starts with the organisation complete.
        ''' </summary>
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Keys read back after the inserts; the tests post them as hidden field and dropdown
        ''' values and use them to filter their queries.
        ''' </summary>
        Public ReadOnly LibNo, Cat, ProjNo, ContNo, Mason, Helper, Task1, Task2, Wb1, Wb2, Template, Scheme As Integer

        ''' <summary>
        ''' released goes on both tasks' budget heads, so a value such as 300 or 1000 limits each
        ''' task separately; validTill defaults to a date far enough ahead not to expire; alerts
        ''' turns on the two alert events and the work flow.
        ''' </summary>
        Public Sub New(budgetLock As Boolean, released As Decimal, Optional validTill As String = "2099-12-31", Optional alerts As Boolean = False)
            Dim g = User.GUID
            ' Each insert is followed in the same batch by SELECT MAX of the new key, filtered on
            ' this organisation's GUID or parent key, which reads back the row just added.
            LibNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Cat = CInt(Scalar("INSERT INTO SyroTec..Labour_Category (Lib_No, Category_name) VALUES (@L, 'Masonry'); SELECT MAX(Category_code) FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@L", LibNo))
            Mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Cat1) VALUES (@L, 'Mason', @C); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", LibNo, "@C", Cat))
            Helper = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Cat1) VALUES (@L, 'Helper', @C); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", LibNo, "@C", Cat))
            Dim company = CInt(Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders'); SELECT MAX(Company_No) FROM Accounts..Company WHERE GUID = @G", "@G", g))
            Dim tdsGroup = CInt(Scalar("INSERT INTO Accounts..Account_Group (Company_No, Group_Name) VALUES (@Co, 'TDS Payable'); SELECT MAX(Group_No) FROM Accounts..Account_Group WHERE Company_No = @Co", "@Co", company))
            ' The only account seeded; the lookups and the tax editor later find it by the name
            ' TDS 194C.
            Scalar("INSERT INTO Accounts..Account (Company_No, Group_No, Account_Name) VALUES (@Co, @T, 'TDS 194C')", "@Co", company, "@T", tdsGroup)
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No, Company_No) VALUES (@G, 'Tower', @L, @Co); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo, "@Co", company))
            Task1 = NewTask("1.1", "Footings")
            Task2 = NewTask("1.2", "Columns")
            ' Only with budgetLock; the lock and no-lock tests post the same order and differ only
            ' by this row.
            If budgetLock Then Scalar("INSERT INTO SyroTec..Budget_Config (ProjNo, Use_BudgetLock) VALUES (@P, 4)", "@P", ProjNo)
            Wb1 = NewBudget(Task1, released, validTill)
            Wb2 = NewBudget(Task2, released, validTill)
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm, Organization_Type_ID) VALUES (@G, 'Alpha Builders', 2); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Scheme = CInt(Scalar("INSERT INTO HighrisePurchase..Tax_Scheme (GUID, Tax_Scheme_Name, TaxHeadName1, TaxHeadName2, Tax1_Per, Tax2_Per) VALUES (@G, 'GST 15', 'CGST', 'Cess', 10, 5); SELECT MAX(Tax_Scheme_Id) FROM HighrisePurchase..Tax_Scheme WHERE GUID = @G", "@G", g))
            ' The list name carries the GUID, so each organisation's rate list gets its own name.
            Dim lrm = CInt(Scalar("INSERT INTO HighriseContracting..LRM_Header (LRM_Name, Library_Id) VALUES (@N, @L); SELECT MAX(LRM_Id) FROM HighriseContracting..LRM_Header WHERE Library_Id = @L", "@N", "Rates" & g, "@L", LibNo))
            ' Mason at 100 with factor 1 and Helper at 50 with factor 2, both on the 10% + 5%
            ' scheme; the raise test's 500 comes from these, 4 × 100 + (4 / 2) × 50.
            Scalar("INSERT INTO HighriseContracting..LRM_Detail (LRM_Id, Labour_Id, Contractor_Id, Net_Rate, Conversion_Factor, Tax_Scheme_id) VALUES (@R, @M, @C, 100, 1, @S), (@R, @H, @C, 50, 2, @S)",
                   "@R", lrm, "@M", Mason, "@H", Helper, "@C", ContNo, "@S", Scheme)
            Template = CInt(Scalar("INSERT INTO HighriseContracting..PS_Template (GUID, T_Name) VALUES (@G, 'Two stages'); SELECT MAX(T_Id) FROM HighriseContracting..PS_Template WHERE GUID = @G", "@G", g))
            ' Two stages of 90% and 10%; choosing this template gives each selected line two
            ' Payment_Schedule rows, so two lines give the four the raise test counts.
            Scalar("INSERT INTO HighriseContracting..PS_Template_Detail (T_Id, PS_Desc, PS_Percent) VALUES (@T, 'Work done', 90), (@T, 'Handover', 10)", "@T", Template)
            If alerts Then
                ' Events 33 and 133 for this user; the raise test expects exactly one Alert_Log
                ' row for each.
                Scalar("INSERT INTO AdminTool..Alert_Event (GUID, Event_Id, Event_Name, User_Name, Alert_Type) VALUES (@G, 33, 'WO for approval', @U, 3), (@G, 133, 'WO work flow', @U, 3);" &
                       "INSERT INTO HighriseContracting..WorkFlow_Config (GUID, WorkFlow) VALUES (@G, 1)", "@G", g, "@U", User.Name)
            End If
            Site = User.SignedIn()
        End Sub

        Private Function NewTask(tree As String, name As String) As Integer
            ' Every task needs Mason 10 and Helper 20; Footings' Mason 10 is the estimate
            ' CheckPreviousWO is tested against.
            Dim t = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm, Task_Type, Status, Start_dt, Finish_dt) VALUES (@P, @T, @N, 4, 2, '2026-01-01', '2026-06-30'); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo, "@T", tree, "@N", name))
            Scalar("INSERT INTO SyroTec..Task_Labour (Task_No, Labour_No, Qty_Required) VALUES (@T, @M, 10), (@T, @H, 20)", "@T", t, "@M", Mason, "@H", Helper)
            Return t
        End Function

        Private Function NewBudget(task As Integer, released As Decimal, validTill As String) As Integer
            ' Read back by TaskNo, giving Wb1 and Wb2, the heads that the consumption asserts
            ' read.
            Return CInt(Scalar("INSERT INTO SyroTec..Budget_Header (ProjNo, TaskNo, Released_Budget, ValidTill_Date) VALUES (@P, @T, @R, @V); SELECT MAX(WB_Id) FROM SyroTec..Budget_Header WHERE TaskNo = @T", "@P", ProjNo, "@T", task, "@R", released, "@V", validTill))
        End Function

        ''' <summary>
        ''' pageText is the previous response whose form state the post carries; target, when given,
        ''' names the control raising the postback, and is empty for a plain button submit.
        ''' </summary>
        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>The project's tasks loaded (the filter's hidden fields as the page's pickers set them).</summary>
        Public Function Load(Optional labour As Integer = 0) As String
            ' Starts from a new GET, so earlier filters and picks are dropped; with the default 0
            ' both labour items are listed, while a labour number limits the rows to that item.
            Return Post(Site.GetPage(Page), New Dictionary(Of String, String) From {
                {C & "hdProjNo", CStr(ProjNo)}, {C & "hdLibNo", CStr(LibNo)}, {C & "hdContractor", CStr(ContNo)},
                {C & "hdLabourCategory", CStr(Cat)}, {C & "hdLabourList", CStr(labour)}, {C & "imgBtnLoadData", "Load"}})
        End Function

        ''' <summary>Row r's rate popup (lblRate1), then the popup's first rate picked (rbtnSelect).</summary>
        Public Function PickRate(pageText As String, r As Integer) As String
            ' Postback from row r's rate link; the response is the popup listing the rates.
            Dim popup = Post(pageText, New Dictionary(Of String, String), SiteClient.PostBackTarget(pageText, "gvWorkOrder$" & RowId(r) & "$lblRate1"))
            ' Only the first radio in the popup is taken; its name and value are posted back with
            ' the name as event target, which selects that rate and returns the grid with it
            ' applied.
            Dim radio = Regex.Match(popup, "<input[^>]*type=""radio""[^>]*>").Value
            Dim name = Regex.Match(radio, "name=""([^""]*)""").Groups(1).Value
            Dim value = Regex.Match(radio, "value=""([^""]*)""").Groups(1).Value
            Return Post(popup, New Dictionary(Of String, String) From {{name, value}}, name)
        End Function

        Public Function WoCount() As Integer
            ' Counts headers of the project: refused saves leave it at 0, and a revision keeps it
            ' at 1.
            Return CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", ProjNo))
        End Function

        Public Function Consumed(wb As Integer) As Decimal
            ' IFNULL returns 0 when no consumption row exists, which the lock-free and refused
            ' cases expect; consumed amounts are stored negative, so 800 consumed reads as -800.
            Return CDec(Scalar("SELECT IFNULL(SUM(Amount), 0) FROM SyroTec..Budget_Consume WHERE WB_Id = @W", "@W", wb))
        End Function
    End Class

    Private Shared Function RowId(r As Integer) As String
        ' r = 0 gives ctl02, r = 1 ctl03 and r = 3 ctl05, the two-digit form the control names
        ' use; rates and budgets in the tests show rows 0 and 1 as Footings' Helper and Mason, and
        ' row 3 as Columns' Mason.
        Return "ctl" & (r + 2).ToString("00")
    End Function

    Private Shared Function Alert(text As String) As String
        ' Wraps a message as text:'…', the form the responses carry, so asserts match the alert's
        ' message and not the same words elsewhere on the page.
        Return "text:'" & text & "'"
    End Function

    ''' <summary>The header fields of a new work order and rows selected with quantity, schedule and taxes.</summary>
    Private Shared Function SaveForm(o As Org, rows As Integer(), qty As String, Optional woNo As Integer = -1, Optional newRevision As Boolean = False) As Dictionary(Of String, String)
        ' With woNo at -1, hdNewWoorder carries -1 and chkNewWorkOrder is ticked for a new order;
        ' an existing number plus newRevision ticks chkNewRevision instead. Tax and TDS hidden
        ' fields stay 0, and the remark First order is what the revise test later finds in the
        ' revision row.
        Dim f As New Dictionary(Of String, String) From {
            {C & "hdNewWoorder", CStr(woNo)}, {C & "txtWoDate", "2026-12-01"}, {C & "txtValidTill", "2027-12-31"},
            {C & "txtCommencementDate", "2026-12-05"}, {C & "txtCompletionDate", "2027-06-30"}, {C & "txtWorkOrderTitle", "Tower masonry"},
            {C & "txtRemark", "First order"}, {C & "txtMaxAdvance", "10"}, {C & "txtMaxRetention", "5"}, {C & "hdWOTYpe", "1"},
            {C & "hdTDS", "0"}, {C & "hdTaxScheme", "0"}, {C & "hdWCTTDS", "0"}, {C & "btnSave", "Save"}}
        If newRevision Then f(C & "chkNewRevision") = "on"
        If woNo = -1 Then f(C & "chkNewWorkOrder") = "on"
        ' An empty array selects nothing, which the refusal test uses; every selected row gets the
        ' same quantity, the organisation's template and 5% retention.
        For Each r In rows
            Dim p = C & "gvWorkOrder$" & RowId(r) & "$"
            f(p & "chkSelect") = "on"
            f(p & "txtWOQty") = qty
            f(p & "ddlPaymentSchedule") = CStr(o.Template)
            f(p & "txtRetPer") = "5"
        Next
        Return f
    End Function

    <Fact>
    Public Sub LoadTasksListsTheProjectsLabourWithWhatIsLeftToOrder()
        Dim o As New Org(False, 100000)
        Dim page = o.Load()
        Assert.Contains(">Footings<", page)
        Assert.Contains(">Columns<", page)
        ' Two tasks, each needing both items, give four labour cells.
        Assert.Equal(4, Regex.Matches(page, ">Mason<|>Helper<").Count)
        ' Mason alone leaves one row per task.
        Dim masonOnly = o.Load(o.Mason)
        Assert.Equal(2, Regex.Matches(masonOnly, ">Mason<").Count)
        Assert.DoesNotContain(">Helper<", masonOnly)
    End Sub

    <Fact>
    Public Sub WbsFilterLimitsTheTasksToThePickedNode()
        Dim o As New Org(False, 100000)
        Dim tasks = o.Load()
        ' The image button is posted as its .x and .y click coordinates, as ASP.NET image buttons
        ' are, and the response shows the WBS tree.
        Dim tree = o.Post(tasks, New Dictionary(Of String, String) From {{C & "imgbtnWBSFilter.x", "1"}, {C & "imgbtnWBSFilter.y", "1"}})
        ' The tree's script links are HTML-encoded in the page, so the text is decoded first;
        ' group 1 is the tree control's postback target, and group 2 is the sel| argument of the
        ' node whose text is Columns.
        Dim node = Regex.Match(WebUtility.HtmlDecode(tree), "__doPostBack\('([^']*tvSyroTec)','(sel\|[^']*)'\)"">Columns").Groups
        Dim picked = o.Post(tree, New Dictionary(Of String, String) From {{"__EVENTARGUMENT", node(2).Value}}, node(1).Value)
        Assert.Contains("lblWBSFilterInfo"">Columns", picked)
        ' Loading from the picked page keeps the filter, so only Columns rows return.
        Dim filtered = o.Post(picked, New Dictionary(Of String, String) From {{C & "imgBtnLoadData", "Load"}})
        Assert.Contains(">Columns<", filtered)
        Assert.DoesNotContain(">Footings<", filtered)
    End Sub

    <Fact>
    Public Sub PickRateShowsTheRatesAndTaxesAndApplyAllCopiesTheFirstRow()
        Dim o As New Org(False, 100000)
        Dim page = o.Load()
        ' Rate list link of row 1 (ctl03), Mason's row, which lists the contractor with the rate
        ' of 100.
        Dim popup = o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "gvWorkOrder$ctl03$lnkRateList"))
        Assert.Contains(">Alpha Builders<", popup)
        Assert.Contains("lblRate_0"">100<", popup)
        Dim picked = o.PickRate(page, 1)
        ' The rate link's postback script is HTML-encoded (&#39;) and its text now shows the
        ' picked 100; the row's tax heads and total tax of 150 arrive with the rate.
        Assert.Contains("gvWorkOrder$ctl03$lblRate1&#39;,&#39;&#39;)"">100<", picked)
        Assert.Contains("lblHead1_1"">CGST<", picked)
        Assert.Contains("lblTotalTax_1"">150.0000<", picked)
        ' The only rate list for this library, the one Org created.
        Dim lrm = CStr(Scalar("SELECT MAX(LRM_Id) FROM HighriseContracting..LRM_Header WHERE Library_Id = @L", "@L", o.LibNo))
        ' Choosing that list in row 0's dropdown, Helper's row, lists its rate of 50.
        Dim listed = o.Post(picked, New Dictionary(Of String, String) From {{C & "gvWorkOrder$ctl02$ddlRateList", lrm}}, C & "gvWorkOrder$ctl02$ddlRateList")
        Assert.Contains("lblRate_0"">50<", listed)
        ' Posted on picked, not listed: row 0's retention of 7 and its schedule are copied with
        ' apply-all choice 0, and the count of 4 covers every row; the pattern allows either
        ' attribute order.
        Dim applied = o.Post(picked, New Dictionary(Of String, String) From {{C & "gvWorkOrder$ctl02$txtRetPer", "7"}, {C & "gvWorkOrder$ctl02$ddlPaymentSchedule", CStr(o.Template)}, {C & "ddlApplyAll", "0"}, {C & "imgbtnApplyAll", "Apply to all"}})
        Assert.Equal(4, Regex.Matches(applied, "txtRetPer_\d"" [^>]*value=""7""|value=""7""[^>]*txtRetPer_\d""").Count)
    End Sub

    <Fact>
    Public Sub RaiseSavesTheOrderWithItsSchedulesConsumesTheBudgetAndSendsTheAlerts()
        Dim o As New Org(True, 100000, alerts:=True)
        ' Row 0 is picked first and row 1 on that response, so both picks are in the posted state.
        Dim page = o.PickRate(o.PickRate(o.Load(), 0), 1)
        Dim saved = o.Post(page, SaveForm(o, {0, 1}, "4"))
        ' The first order of a project gets serial WO/project/1.
        Dim sr = "WO/" & o.ProjNo & "/1"
        Assert.Contains(Alert("Work Order Saved Successfully!!! WO No.:" & sr), saved)
        Assert.Contains("lblWoNo"">" & sr & "<", saved)
        Dim wo = CInt(Scalar("SELECT WO_No FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", o.ProjNo))
        Assert.Equal("Tower masonry", CStr(Scalar("SELECT WO_Title FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", wo)))
        ' Helper 4 at 50 with conversion factor 2 is 2 units; Mason 4 at 100 is 4 units.
        Assert.Equal(500D, CDec(Scalar("SELECT SUM(Qty * Rate) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", wo)))
        ' Two lines, each with the template's two stages.
        Assert.Equal(4, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Payment_Schedule p JOIN HighriseContracting..WO_Detail d ON d.WODetail_Id = p.WoDetail_Id WHERE d.WO_No = @W", "@W", wo)))
        ' Consumed: the lines' amounts plus the taxes picked with the rate (150 each).
        Assert.Equal(-800D, o.Consumed(o.Wb1))
        ' One log row per event, matched on the order number as text.
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM AdminTool..Alert_Log WHERE GUID = @G AND Ref_Id = @W AND Event_Id IN (33, 133)", "@G", o.User.GUID, "@W", CStr(wo))))
    End Sub

    <Fact>
    Public Sub SaveRefusesRowsWithoutSelectionQuantityRateOrSchedule()
        Dim o As New Org(False, 100000)
        ' Only row 0 gets a rate, which leaves row 1 to trip the rate check.
        Dim page = o.PickRate(o.Load(), 0)
        ' Each post fails one check: no row, quantity 0, row 1 without a rate, then schedule 0 on
        ' an otherwise valid row.
        Assert.Contains(Alert("Please Select Record"), o.Post(page, SaveForm(o, {}, "4")))
        Assert.Contains(Alert("Please enter work order quantity"), o.Post(page, SaveForm(o, {0}, "0")))
        Assert.Contains(Alert("Invalid rate list"), o.Post(page, SaveForm(o, {1}, "4")))
        Dim f = SaveForm(o, {0}, "4")
        f(C & "gvWorkOrder$ctl02$ddlPaymentSchedule") = "0"
        Assert.Contains(Alert("Please Select payment schedule"), o.Post(page, f))
        ' None of the refused posts left a header.
        Assert.Equal(0, o.WoCount())
    End Sub

    <Fact>
    Public Sub WithTheBudgetLockAnOrderOverTheReleasedOrExpiredBudgetIsRefused()
        ' 300 released on each task's head, with the lock on.
        Dim o As New Org(True, 300)
        Dim page = o.PickRate(o.Load(), 1)
        ' Row 1 is Mason: 4 at 100 is already 400 before tax, over the 300 released.
        Assert.Contains(Alert("Insuficient Released Budget"), o.Post(page, SaveForm(o, {1}, "4")))
        Assert.Equal(0, o.WoCount())
        ' Lifting the amount leaves the past validity date as the only cause to refuse the same
        ' post.
        Scalar("UPDATE SyroTec..Budget_Header SET Released_Budget = 100000, ValidTill_Date = '2020-01-31' WHERE WB_Id = @W", "@W", o.Wb1)
        ' Only the start of the message is matched, without the date that follows it.
        Assert.Contains("Released Budget expired dated on", o.Post(page, SaveForm(o, {1}, "4")))
        Assert.Equal(0, o.WoCount())
        Assert.Equal(0D, o.Consumed(o.Wb1))
    End Sub

    <Fact>
    Public Sub WithoutTheBudgetLockTheOrderIsSavedWithoutConsumingTheBudget()
        ' The same 300 budget and the same order as the lock test, but without a Budget_Config row
        ' the save succeeds and nothing is consumed.
        Dim o As New Org(False, 300)
        Dim page = o.PickRate(o.Load(), 1)
        Assert.Contains("Work Order Saved Successfully!!!", o.Post(page, SaveForm(o, {1}, "4")))
        Assert.Equal(1, o.WoCount())
        Assert.Equal(0D, o.Consumed(o.Wb1))
    End Sub

    <Fact>
    Public Sub ReviseAddsLinesToTheOrderInANewRevision()
        Dim o As New Org(True, 100000)
        ' First order: 4 of Footings' Mason on row 1.
        o.Post(o.PickRate(o.Load(), 1), SaveForm(o, {1}, "4"))
        Dim wo = CInt(Scalar("SELECT WO_No FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", o.ProjNo))
        ' Row 3 is Columns' Mason, booked to the second budget head.
        Dim page = o.PickRate(o.Load(), 3)
        ' Quantity 2, with the existing order number and the revision box ticked.
        Dim saved = o.Post(page, SaveForm(o, {3}, "2", wo, True))
        ' The serial is unchanged, so the new line joins the existing order.
        Assert.Contains(Alert("Work Order Saved Successfully!!! WO No.:WO/" & o.ProjNo & "/1"), saved)
        Assert.Equal(1, o.WoCount())
        Assert.Equal(1, CInt(Scalar("SELECT Last_Revision FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", wo)))
        Assert.Equal("First order", CStr(Scalar("SELECT WORev_Remark FROM HighriseContracting..WOHeader_Revisions WHERE WO_No = @W AND Revision = 1", "@W", wo)))
        Assert.Equal(o.Task2, CInt(Scalar("SELECT Task_No FROM HighriseContracting..WO_Detail WHERE WO_No = @W AND Revision = 1", "@W", wo)))
        ' 2 at 100 plus the 150 of tax picked with the rate, taken from Wb2 because the line is
        ' under Columns.
        Assert.Equal(-(2 * 100 + 150D), o.Consumed(o.Wb2))
    End Sub

    <Fact>
    Public Sub PreviousOrdersOfATaskAreShownAndCheckedAgainstTheEstimate()
        Dim o As New Org(False, 100000)
        o.Post(o.PickRate(o.Load(), 1), SaveForm(o, {1}, "4"))
        Dim tasks = o.Load()
        ' Row 1's already-ordered total after the first order.
        Assert.Contains("lblTotalApprovedQty_1"">4<", tasks)
        ' Row 1's order list shows that order with quantity 4.
        Dim list = o.Post(tasks, New Dictionary(Of String, String), SiteClient.PostBackTarget(tasks, "gvWorkOrder$ctl03$lnkWODetails"))
        Assert.Contains(">WO/" & o.ProjNo & "/1<", list)
        Assert.Contains("lblQty_0"">4<", list)
        ' Est_Qty 10 is Footings' Mason requirement; with 4 already ordered, 7 makes 11 and draws
        ' the warning, while 6 makes exactly 10 and returns an empty d.
        Dim json = "{""Task_No"":" & o.Task1 & ",""Labour_No"":" & o.Mason & ",""Est_Qty"":10,""txt_WOQty"":7,""Project_Id"":" & o.ProjNo & "}"
        Assert.Contains("exceeds the estimated quantity", o.Site.PostJson(Page & "/CheckPreviousWO", json))
        Assert.Equal("{""d"":""""}", o.Site.PostJson(Page & "/CheckPreviousWO", json.Replace("""txt_WOQty"":7", """txt_WOQty"":6")))
    End Sub

    <Fact>
    Public Sub WithNothingToListTheWOsAndRatePopupsSayItInsteadOfFailing()
        Dim o As New Org(False, 100000)
        ' With no rates left for the contractor and no order yet, both popups have nothing to
        ' list.
        Scalar("DELETE FROM HighriseContracting..LRM_Detail WHERE Contractor_Id = @C", "@C", o.ContNo)
        Dim page = o.Load()
        Dim list = o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "gvWorkOrder$ctl02$lnkWODetails"))
        Assert.Contains("No work order yet.", list)
        Dim rates = o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "gvWorkOrder$ctl02$lblRate1"))
        Assert.Contains("No rate found.", rates)
        ' The task grid still renders beneath the empty popup.
        Assert.Contains(">Footings<", rates)
    End Sub

    <Fact>
    Public Sub LookupsGiveTheAccountsTypesStatesSchemesAndOrders()
        Dim o As New Org(False, 100000)
        o.Post(o.PickRate(o.Load(), 1), SaveForm(o, {1}, "4"))
        Dim wo = CInt(Scalar("SELECT WO_No FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", o.ProjNo))
        ' INSERT IGNORE keeps the shared state row from failing when it already exists; the
        ' registration and service tax scheme belong to this contractor and user.
        Scalar("INSERT IGNORE INTO Accounts..State (State_Id, State_Name) VALUES (27, 'Maharashtra');" &
               "INSERT INTO HighrisePurchase..Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Reg_No) VALUES (@C, 2, 27, 1, '27ABCDE');" &
               "INSERT INTO HighriseContracting..ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme) VALUES (@G, 2, 'Partnership 50/50')", "@C", o.ContNo, "@G", o.User.GUID)
        ' The web methods take JSON named as the page sends it, including the PRojNo casing.
        Assert.Contains("TDS 194C", o.Site.PostJson(Page & "/GetTDSAccountList", "{""projNo"":" & o.ProjNo & "}"))
        ' The result is a JSON string inside d, so its inner quotes come escaped; the WCT TDS list
        ' is empty here.
        Assert.Contains("\""Data\"":[]", o.Site.PostJson(Page & "/GetWCTTDSAccountList", "{""projNo"":" & o.ProjNo & "}"))
        Assert.Contains("Labour with Material", o.Site.PostJson(Page & "/GetWOType", "{}"))
        Assert.Contains("27ABCDE", o.Site.PostJson(Page & "/GetState", "{""contractorid"":" & o.ContNo & "}"))
        Assert.Contains("Partnership 50/50", o.Site.PostJson(Page & "/GetTaxContractorWise", "{""contractorid"":" & o.ContNo & "}"))
        Assert.Contains("WO/" & o.ProjNo & "/1", o.Site.PostJson(Page & "/GetWOList", "{""PRojNo"":" & o.ProjNo & ",""contractorid"":" & o.ContNo & ",""WoType"":1}"))
        ' The order picked to revise: its header, shown in the page's fields (dates as the page's boxes take them).
        Dim header = o.Site.PostJson(Page & "/GetWOListDetails", "{""Wo"":" & wo & "}")
        Assert.Contains("\""Contractor_Id\"":" & o.ContNo, header)
        ' The serial followed by the order date as two digits, two digits and four digits, the
        ' format the page's date boxes take.
        Assert.Matches("\\""WO_SrNo\\"":\\""WO/" & o.ProjNo & "/1\\"".*\\""Wo_Date\\"":\\""\d\d/\d\d/\d{4}\\""", header)
    End Sub

    <Fact>
    Public Sub GstButtonOpensTheContractorsRegistrationsAndAddRateGoesToTheRateMaster()
        Dim o As New Org(False, 100000)
        Scalar("INSERT IGNORE INTO Accounts..State (State_Id, State_Name) VALUES (27, 'Maharashtra');" &
               "INSERT INTO HighrisePurchase..Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Reg_No) VALUES (@C, 2, 27, 1, '27GSTIN')", "@C", o.ContNo)
        Dim page = o.Load()
        ' The GST button's response lists the contractor's registration number.
        Assert.Contains("27GSTIN", o.Post(page, New Dictionary(Of String, String) From {{C & "imgbtnGstRegistration", "GST"}}))
        o.Post(page, New Dictionary(Of String, String) From {{C & "btnAddRate", "Add Rate"}})
        ' LastUrl is the address reached after Add Rate, carrying the labour category in its
        ' query.
        Assert.Contains("LabourRateMaster.aspx?LabourCat=" & o.Cat & "&", o.Site.LastUrl.ToString())
    End Sub

    ' WOTaxEdit.aspx: a raised order's lines (Helper 4 at 50 = 2 units, Mason 4 at 100) edited.
    Private Const TaxPage As String = "WOTaxEdit.aspx"

    Private Shared Function Raise(o As Org) As Integer
        ' The same order as the raise test: rows 0 and 1, quantity 4; the project's only header
        ' gives its number.
        o.Post(o.PickRate(o.PickRate(o.Load(), 0), 1), SaveForm(o, {0, 1}, "4"))
        Return CInt(Scalar("SELECT WO_No FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", o.ProjNo))
    End Function

    Private Shared Function TaxLines(o As Org, wo As Integer) As String
        ' The date range spans SaveForm's order date, so the order's lines appear.
        Return o.Site.PostBack(TaxPage, o.Site.GetPage(TaxPage), New Dictionary(Of String, String) From {
            {C & "hdProjNo", CStr(o.ProjNo)}, {C & "hdContractor", CStr(o.ContNo)}, {C & "hdWONo", CStr(wo)},
            {C & "txtFromDate", "2026-01-01"}, {C & "txtToDate", "2027-12-31"}, {C & "imgbtnRefresh", "Show"}})
    End Function

    ''' <summary>Row 1 (Mason) selected with work tax 5% on 60% and the organisation's tax scheme.</summary>
    Private Shared Function TaxEdit(o As Org) As Dictionary(Of String, String)
        Dim p = C & "gvWoTaxEdit$ctl03$"
        ' VAT of 5% on 60% and no service tax; btnSave posts the line edit.
        Return New Dictionary(Of String, String) From {
            {p & "cbSelect", "on"}, {p & "txtVatPer", "5"}, {p & "txtVatOnPer", "60"}, {p & "txtSTPer", "0"}, {p & "txtSTOnPer", "0"},
            {p & "ddlTaxScheme", CStr(o.Scheme)}, {C & "btnSave", "Save"}}
    End Function

    <Fact>
    Public Sub TaxEditLoadsTheOrdersLinesWithTheirSchemesAndAccounts()
        Dim o As New Org(False, 100000)
        Dim wo = Raise(o)
        Dim lines = TaxLines(o, wo)
        ' One serial cell per line.
        Assert.Equal(2, Regex.Matches(lines, ">WO/" & o.ProjNo & "/1<").Count)
        Assert.Contains(">Mason<", lines)
        Assert.Contains("<option selected=""selected"" value=""" & o.Scheme & """>GST 15</option>", lines)
        Assert.Contains(">TDS 194C</option>", lines)
        Assert.Contains("value=""Tower masonry""", lines)
        ' Both lines are selected with the value 7; apply-all choice 0 is refused, and choice 1
        ' then writes 7.00 into each selected line's txtVatPer.
        Dim sel As New Dictionary(Of String, String) From {{C & "gvWoTaxEdit$ctl02$cbSelect", "on"}, {C & "gvWoTaxEdit$ctl03$cbSelect", "on"}, {C & "txtTaxValue", "7"}, {C & "ddlApplyAll", "0"}, {C & "imgbtnApplyAll", "x"}}
        Assert.Contains(Alert("Please Select Tax Type"), o.Site.PostBack(TaxPage, lines, sel))
        sel(C & "ddlApplyAll") = "1"
        Assert.Equal(2, Regex.Matches(o.Site.PostBack(TaxPage, lines, sel), "txtVatPer_\d"" [^>]*value=""7.00""|value=""7.00""[^>]*txtVatPer_\d""").Count)
    End Sub

    <Fact>
    Public Sub TaxEditSavesTheLineKeepsATrailAndConsumesTheBudget()
        Dim o As New Org(True, 100000)
        Dim wo = Raise(o)
        ' Mason's detail row, used to compare the line with its trail.
        Dim mason = CInt(Scalar("SELECT WODetail_Id FROM HighriseContracting..WO_Detail WHERE WO_No = @W AND Labour_No = @M", "@W", wo, "@M", o.Mason))
        Dim lines = TaxLines(o, wo)
        ' Saving with no line selected.
        Assert.Contains(Alert("Please select Work Order!"), o.Site.PostBack(TaxPage, lines, New Dictionary(Of String, String) From {{C & "btnSave", "Save"}}))
        Assert.Contains(Alert("Record Saved Successfully!!!"), o.Site.PostBack(TaxPage, lines, TaxEdit(o)))
        Assert.Equal(5.0, CDbl(Scalar("SELECT Work_Tax FROM HighriseContracting..WO_Detail WHERE WODetail_Id = @D", "@D", mason)))
        ' The trail row keeps the tax from before the edit, 0.
        Assert.Equal(0.0, CDbl(Scalar("SELECT Work_Tax FROM HighriseContracting..WODetail_Trail WHERE WODetail_Id = @D", "@D", mason)))
        ' 400 + 5% on 60% (12) + the scheme's 15% (60) consumed on top of the 800 of the order.
        Assert.Equal(-800D - 472D, o.Consumed(o.Wb1))
    End Sub

    <Fact>
    Public Sub TaxEditOverTheReleasedBudgetIsRefusedWithTheLock()
        Dim o As New Org(True, 1000)
        Dim wo = Raise(o)
        ' The raise consumed 800 of the 1000; the edit's 472 would bring it to 1272, so it is
        ' refused, no trail row is written and consumption stays at 800.
        Assert.Contains(Alert("Insuficient Released Budget"), o.Site.PostBack(TaxPage, TaxLines(o, wo), TaxEdit(o)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..WODetail_Trail t JOIN HighriseContracting..WO_Detail d ON d.WODetail_Id = t.WODetail_Id WHERE d.WO_No = @W", "@W", wo)))
        Assert.Equal(-800D, o.Consumed(o.Wb1))
    End Sub

    <Fact>
    Public Sub TaxEditSavesTheOrdersTaxesAndAccounts()
        Dim o As New Org(False, 100000)
        Scalar("INSERT IGNORE INTO Accounts..State (State_Id, State_Name) VALUES (27, 'Maharashtra');" &
               "INSERT INTO HighrisePurchase..Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Reg_No) VALUES (@C, 2, 27, 1, '27GSTIN');" &
               "INSERT INTO HighriseContracting..ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme) VALUES (@G, 2, 'Partnership 50/50')", "@C", o.ContNo, "@G", o.User.GUID)
        Dim wo = Raise(o)
        Dim lines = TaxLines(o, wo)
        ' Option values are read from the page's own dropdowns.
        Dim tds = Regex.Match(lines, "value=""(\d+)"">TDS 194C<").Groups(1).Value
        Dim st = Regex.Match(lines, "value=""(\d+)"">Partnership 50/50<").Groups(1).Value
        Dim saved = o.Site.PostBack(TaxPage, lines, New Dictionary(Of String, String) From {
            {C & "ddlTDSAccount", tds}, {C & "ddlSTScheme", st}, {C & "ddlState", "27"}, {C & "txtWCTOnPer", "60"}, {C & "txtWoTitle", "Tower masonry II"},
            {C & "txtPFEmplPer", "12"}, {C & "txtPFEmprPer", "13"}, {C & "txtESIEmployee", "1"}, {C & "txtESIEmployer", "3"}, {C & "txtInsuranceESI", "0"},
            {C & "txtLabourCessOn", "0"}, {C & "txtLabourCess", "1"}, {C & "btnSaveWO", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        ' Only some posted fields are compared; PF employer, ESI, insurance and cess base are
        ' posted but not read back.
        Assert.Equal(tds & "|" & st & "|27|60|12|Tower masonry II|1", CStr(Scalar("SELECT CONCAT(TDS_Account, '|', ServiceTax_Scheme_ID, '|', State_Id, '|', WCT_On_Per, '|', PF_Empl_Per, '|', WO_Title, '|', Labour_Cess_Per) FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", wo)))
        ' Reloading the lines shows state 27 selected.
        Assert.Contains("<option selected=""selected"" value=""27"">Maharashtra</option>", TaxLines(o, wo))
    End Sub

End Class
