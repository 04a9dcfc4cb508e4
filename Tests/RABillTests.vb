' Drives the RA bill pages of the running site end to end: each test builds a fresh organisation
' with Org, posts forms or calls page web methods through its SiteClient, then checks the returned
' HTML or JSON and the rows left behind, read back through Scalar. Org writes the whole chain a
' bill depends on (library, labour, project, task, contractor, work order, lines, payment stages,
' completions), so every test starts from one unapproved bill holding two completions. Postbacks
' are made on a page fetched earlier, so its view state and hidden fields travel along. Tests that
' need an unbilled completion first set that completion's RABill_Id to 0, and budget, workflow and
' alert tests add their configuration rows before posting.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' RA bills: RABillApprove.aspx, RABillBrowse.aspx and RABillGeneration.aspx through the running site.
Public Class RABillTests

    ''' <summary>
    ''' Name prefix of every control inside the master page's content area: C &amp; "hdProjNo" gives
    ''' the exact form field name the server binds, so a wrong prefix means the page silently
    ''' ignores the posted value.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project, a contractor, a work order (Mason 10 x 100 on a
    ''' stage of 100 %, Helper 20 x 50 on a stage of 50 %), an approved work completion of each line and RA bill 1 of the
    ''' work order holding both (unapproved: total 1250, retention 50).</summary>
    Private Class Org
        ''' <summary>
        ''' A new test user per Org, so its GUID keeps the organisation's rows apart from other
        ''' tests' rows in the shared databases.
        ''' </summary>
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Keys of the rows the constructor writes, kept so tests can post them into hidden fields
        ''' and query the rows afterwards; Wc1 is the Mason completion and Wc2 the Helper one.
        ''' </summary>
        Public ReadOnly ProjNo, ContNo, Wo, Bill, Wc1, Wc2 As Integer

        ''' <summary>
        ''' Rows go in dependency order. Bill is written before the completions because
        ''' NewCompletion stamps Bill, ContNo and Wo onto each line and completion, so those fields
        ''' must already hold their keys. Each insert reads its new key back with MAX over the rows
        ''' just filtered by this organisation's GUID, library, project or work order.
        ''' </summary>
        Public Sub New(Optional rights As Integer() = Nothing, Optional alertOnBill As Boolean = False)
            Dim g = User.GUID
            ' Scalar takes the SQL and then alternating parameter name and value pairs, as every
            ' call in this file does.
            Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Dim mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Mason'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            Dim helper = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Helper'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", libNo))
            Dim task = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm, Task_Type, Status, Start_dt) VALUES (@P, '1.', 'Footings', 4, 2, NOW()); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Wo_Date, WOType_Id, WO_Title, Is_Approved, User_Name) VALUES (@S, @C, @P, NOW(), 1, 'Masonry', 1, 'tests');" &
                             "SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO" & g, "@C", ContNo, "@P", ProjNo))
            ' Total 1250 is the sum of the two completions written below: Mason 10 x 100 at a 100
            ' % stage is 1000 and Helper 20 x 50 at a 50 % stage is 500. The retention of 50 is
            ' stored as given.
            Bill = CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Tot_Amt, Ret_Amt, Exec_By, User_Name) VALUES (1, NOW(), NOW(), @P, @C, @W, 1250, 50, @C, 'tests');" &
                               "SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W", "@P", ProjNo, "@C", ContNo, "@W", Wo))
            ' Mason carries a line retention of 10 and Helper none; both completions are attached
            ' to Bill, so with no change a generation load finds nothing unbilled.
            Wc1 = NewCompletion(task, mason, 10, 100, 100, 10)
            Wc2 = NewCompletion(task, helper, 20, 50, 50, 0)
            ' Nothing in rights falls back to {38}, the right the approve tests rely on; passing
            ' {37} alone is how the no-right test leaves it out. An empty array writes no right at
            ' all. Each right is scoped to this project (RefId) with right type 14.
            For Each r In If(rights, {38})
                Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, @Id, 1)", "@R", User.RoleId, "@P", ProjNo, "@Id", r)
            Next
            ' Registers event 81 for this user so that generating a bill writes an Alert_Log row;
            ' the workflow test counts that row.
            If alertOnBill Then
                Scalar("INSERT INTO AdminTool..Alert_Event (GUID, Event_Id, Event_Name, User_Name, Alert_Type) VALUES (@G, 81, 'RA Bill generated', @U, 1)", "@G", g, "@U", User.Name)
            End If
            ' Sign-in happens only after every row, including rights and alerts, is in place.
            Site = User.SignedIn()
        End Sub

        ''' <summary>
        ''' Writes one work order line, its single payment stage and one approved completion (Status
        ''' 1) of the full quantity, attached to Bill; returns the completion's WC_Id. Qty and
        ''' Original_Qty are both set to qty.
        ''' </summary>
        Private Function NewCompletion(task As Integer, labour As Integer, qty As Integer, rate As Integer, percent As Integer, retention As Integer) As Integer
            Dim line = CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Task_No, Labour_No, Qty, Original_Qty, Rate, Retaintion, WODetail_Status) VALUES (@W, @T, @L, @Q, @Q, @R, @Ret, 0);" &
                                   "SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", Wo, "@T", task, "@L", labour, "@Q", qty, "@R", rate, "@Ret", retention))
            ' The stage percent scales the line's amount: a 50 % stage on 20 x 50 gives 500.
            Dim ps = CInt(Scalar("INSERT INTO HighriseContracting..Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (@D, 'Stage', @P); SELECT MAX(PS_Id) FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D", "@D", line, "@P", percent))
            Return CInt(Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, PS_Id, WC_Date, Qty_Completed, RABill_Id, Exec_by, Status) VALUES (@D, @P, NOW(), @Q, @B, @C, 1);" &
                               "SELECT MAX(WC_Id) FROM HighriseContracting..Work_Completion WHERE WODetail_Id = @D", "@D", line, "@P", ps, "@Q", qty, "@B", Bill, "@C", ContNo))
        End Function

        ''' <summary>
        ''' Posts fields over pageText, the page last seen, so its view state and hidden inputs go
        ''' back with the request; target names the control raising the postback when no button is
        ''' posted.
        ''' </summary>
        Public Function Post(page As String, pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(page, pageText, fields, target)
        End Function

        ''' <summary>The string a WebMethod of page answers with (args: its JSON object).</summary>
        Public Function Method(page As String, name As String, Optional args As String = "{}") As String
            Dim answer = Site.PostJson(page & "/" & name, args)
            Return Regex.Unescape(Regex.Match(answer, """d"":""(.*)""}\s*$", RegexOptions.Singleline).Groups(1).Value)
        End Function

        ''' <summary>
        ''' 1 once the bill is approved, 0 while it is still pending.
        ''' </summary>
        Public Function Approved() As Integer
            Return CInt(Scalar("SELECT Is_Approved FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", Bill))
        End Function

        ''' <summary>The approve page with the bill shown (the pickers' hidden fields set as the page's script sets them).</summary>
        Public Function ApproveShown() As String
            ' Starts from a fresh GET so the page has valid view state, then posts the three
            ' picker keys with the refresh button as the submitting control.
            Return Post("RABillApprove.aspx", Site.GetPage("RABillApprove.aspx"), New Dictionary(Of String, String) From {
                        {C & "hdProjNo", CStr(ProjNo)}, {C & "hdWONO", CStr(Wo)}, {C & "hdWONORABillNo", CStr(Bill)}, {C & "imgbtnRefresh", "Show"}})
        End Function

        ''' <summary>
        ''' shown must be the page returned by ApproveShown, since the approve click works on the
        ''' bill that page has loaded; others goes to the Others amount and the remark is fixed.
        ''' </summary>
        Public Function Approve(shown As String, others As String) As String
            Return Post("RABillApprove.aspx", shown, New Dictionary(Of String, String) From {
                        {C & "txtOthers", others}, {C & "txtRemarks", "checked"}, {C & "btnApprove", "Approve"}})
        End Function

        ''' <summary>A second RA bill of the work order (number 2, approved, total 700) with no completions.</summary>
        Public Function SecondBill() As Integer
            ' Has no completions, so the WBS filter on the task leaves it out, and it gives the
            ' browse totals their second amount: 1250 + 700 = 1950 over two bills.
            Return CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Tot_Amt, Ret_Amt, Is_Approved, User_Name) VALUES (2, NOW(), NOW(), @P, @C, @W, 700, 0, 1, 'tests');" &
                               "SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W", "@P", ProjNo, "@C", ContNo, "@W", Wo))
        End Function

        ''' <summary>The browse page with the project's bills listed.</summary>
        Public Function Browse() As String
            ' Lists with the page's default dates, the ones the date test checks are in dd/MM/yyyy
            ' form.
            Return Post("RABillBrowse.aspx", Site.GetPage("RABillBrowse.aspx"), New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(ProjNo)}, {C & "imgbtnRefresh", "Show"}})
        End Function

        ''' <summary>The name prefix of the header grid row of bill (rows newest first).</summary>
        Public Shared Function RowOf(list As String, bill As Integer) As String
            Dim rows = Regex.Matches(list, "name=""([^""]*gvRABillHeaderBrowse\$ctl\d+\$)txtDate""").Cast(Of Match)().Select(Function(x) x.Groups(1).Value).ToList()
            Dim ids = Regex.Matches(list, "lblHRA_BillNo[^>]*>(\d+)<").Cast(Of Match)().Select(Function(x) CInt(x.Groups(1).Value)).ToList()
            Return rows(ids.IndexOf(bill))
        End Function
    End Class

    <Fact>
    Public Sub Approve_List_ShowsTheBillsCompletionsAndTotals()
        ' Out of the box the approve page shows both labour lines of bill 1 and its total of 1250,
        ' formatted with two decimals.
        Dim o As New Org()
        Dim page = o.ApproveShown()
        Assert.Contains(">Mason<", page)
        Assert.Contains(">Helper<", page)
        Assert.Contains("value=""1250.00"" name=""" & C & "txtTotalAmount""", page)
        ' net: 1250 - 50 retention
        Assert.Contains("value=""1200.00"" name=""" & C & "txtNetAmount""", page)
        ' The status label reads UnApproved, since the constructor leaves Is_Approved unset.
        Assert.Contains("UnApproved", page)
    End Sub

    <Fact>
    Public Sub Approve_ApprovesTheBillAndConsumesItsBudget()
        Dim o As New Org()
        ' Others of 25 is posted with the approve click and must be stored as it is.
        Dim page = o.Approve(o.ApproveShown(), "25")
        Assert.Contains("Approved Successfully", page)
        Assert.Equal(1, o.Approved())
        Assert.Equal(25.0, CDbl(Scalar("SELECT Others FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        ' Budget_Consumed is set to 1 on approval.
        Assert.Equal(1, CInt(Scalar("SELECT Budget_Consumed FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
    End Sub

    <Fact>
    Public Sub Approve_WithoutTheRight_LeavesTheBill()
        ' Only right 37 is granted here, so the check the approve button makes fails and the bill
        ' stays at 0.
        Dim o As New Org({37})
        Dim page = o.Approve(o.ApproveShown(), "0")
        Assert.Contains("You do not have rights to Approve RA Bill.", page)
        Assert.Equal(0, o.Approved())
    End Sub

    <Fact>
    Public Sub Approve_AnApprovedBill_IsRefused()
        Dim o As New Org()
        ' Approving directly in the database makes the page's own already-approved check the one
        ' that answers.
        Scalar("UPDATE HighriseContracting..RABills SET Is_Approved = 1 WHERE RA_BillNo = @B", "@B", o.Bill)
        Dim page = o.Approve(o.ApproveShown(), "0")
        Assert.Contains("Bill Already Approved", page)
    End Sub

    <Fact>
    Public Sub Approve_GetWONO_And_GetWONOANDRABillNo_ListTheProjectsWorkOrderAndPendingBill()
        Dim o As New Org()
        ' The work order list for the project holds the serial written as "WO" plus the GUID.
        Assert.Contains("WO" & o.User.GUID, o.Method("RABillApprove.aspx", "GetWONO", "{""projNo"":" & o.ProjNo & "}"))
        ' With Checked 1 the bill list holds only pending bills: bill 1 is listed while unapproved
        ' and drops out once it is approved.
        Dim bills = o.Method("RABillApprove.aspx", "GetWONOANDRABillNo", "{""projNo"":" & o.ProjNo & ",""WONo"":" & o.Wo & ",""Checked"":1}")
        Assert.Contains("""RA_BillNo"":" & o.Bill, bills)
        Scalar("UPDATE HighriseContracting..RABills SET Is_Approved = 1 WHERE RA_BillNo = @B", "@B", o.Bill)
        Assert.DoesNotContain("""RA_BillNo"":" & o.Bill, o.Method("RABillApprove.aspx", "GetWONOANDRABillNo", "{""projNo"":" & o.ProjNo & ",""WONo"":" & o.Wo & ",""Checked"":1}"))
    End Sub

    <Fact>
    Public Sub Browse_ListsTheProjectsBillsWithCountAndTotals()
        Dim o As New Org()
        ' Two bills now: bill 1 unapproved (1250, retention 50) and bill 2 approved (700,
        ' retention 0).
        o.SecondBill()
        Dim page = o.Browse()
        ' Summary count 2, amount 1250 + 700 = 1950, retention 50 + 0 = 50, and one row of each
        ' status.
        Assert.Matches("lblRABillSummaryHeading""[^>]*>2<", page)
        Assert.Matches("lblAmount""[^>]*>1950.00<", page)
        Assert.Matches("lblRetentionSum""[^>]*>50.00<", page)
        Assert.Contains(">UnApproved<", page)
        Assert.Contains(">Approved<", page)
        ' the page's dates in the form its validators take (dd/MM/yyyy)
        Assert.Matches("value=""\d\d/\d\d/\d{4}"" name=""" & Regex.Escape(C & "txtFromDate") & """", page)
    End Sub

    <Fact>
    Public Sub Browse_WithBothDatesEmptied_ListsTheBillsOfAnyDateAndTheirCompletions()
        Dim o As New Org()
        o.SecondBill()
        ' Both date boxes are posted empty; the list still holds both bills, so an empty range
        ' applies no date limit.
        Dim list = o.Post("RABillBrowse.aspx", o.Site.GetPage("RABillBrowse.aspx"), New Dictionary(Of String, String) From {
                          {C & "hdProjNo", CStr(o.ProjNo)}, {C & "txtFromDate", ""}, {C & "txtToDate", ""}, {C & "imgbtnRefresh", "Show"}})
        Assert.Matches("lblRABillSummaryHeading""[^>]*>2<", list)
        Assert.Matches("lblAmount""[^>]*>1950.00<", list)
        ' A row's bill number link raises a postback whose target PostBackTarget reads from the
        ' list page; posting it opens that bill's completions.
        Dim details = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String), SiteClient.PostBackTarget(list, o.RowOf(list, o.Bill) & "lnkRABillNo"))
        Assert.Contains(">Mason<", details)
    End Sub

    <Fact>
    Public Sub Browse_ApprovedOnly_ListsOneBill()
        Dim o As New Org()
        o.SecondBill()
        ' hdStatus 1 keeps only approved bills, which leaves bill 2 with its total of 700.
        Dim page = o.Post("RABillBrowse.aspx", o.Site.GetPage("RABillBrowse.aspx"), New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(o.ProjNo)}, {C & "hdStatus", "1"}, {C & "imgbtnRefresh", "Show"}})
        Assert.Matches("lblRABillSummaryHeading""[^>]*>1<", page)
        Assert.Matches("lblAmount""[^>]*>700.00<", page)
    End Sub

    <Fact>
    Public Sub Browse_Details_ShowTheClickedBillsCompletions()
        Dim o As New Org()
        o.SecondBill()
        Dim list = o.Browse()
        ' Targets the link of bill 1's row; bill 2 has no completions to show.
        Dim target = SiteClient.PostBackTarget(list, o.RowOf(list, o.Bill) & "lnkRABillNo")
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String), target)
        Assert.Contains(">Mason<", page)
        Assert.Contains(">Helper<", page)
        ' Line amounts: 10 x 100 at 100 % is 1000 and 20 x 50 at 50 % is 500.
        Assert.Contains(">1000<", page)
        Assert.Contains(">500<", page)
    End Sub

    <Fact>
    Public Sub Browse_Save_UpdatesTheBillNumberAndDates()
        Dim o As New Org()
        Dim list = o.Browse()
        Dim row = o.RowOf(list, o.Bill)
        ' Dates go in as dd/MM/yyyy, so 20/03/2026 is stored as 20 March 2026.
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {
                          {row & "txtContBillNo", "CB-17"}, {row & "txtDate", "05/03/2026"}, {row & "txtDueDate", "20/03/2026"}, {row & "btnSave", "Save"}})
        Assert.Contains("RA bill Updated successfully!", page)
        Assert.Equal("CB-17", CStr(Scalar("SELECT ContBill_No FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        Assert.Equal(New DateTime(2026, 3, 20), CDate(Scalar("SELECT Due_Date FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
    End Sub

    <Fact>
    Public Sub Browse_SaveAnApprovedBill_IsRefused()
        Dim o As New Org()
        Dim approved = o.SecondBill()
        Dim list = o.Browse()
        Dim row = o.RowOf(list, approved)
        ' Saving the approved bill 2 is refused, and its contractor bill number stays DBNull.
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{row & "txtContBillNo", "X"}, {row & "btnSave", "Save"}})
        Assert.Contains("You can update only Unapproved RA bill", page)
        Assert.True(IsDBNull(Scalar("SELECT ContBill_No FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", approved)))
    End Sub

    <Fact>
    Public Sub Browse_Delete_RemovesTheBillAndFreesItsCompletions()
        Dim o As New Org()
        Dim list = o.Browse()
        ' Deleting bill 1 removes its row and sets RABill_Id of its completions back to 0, so they
        ' can be billed again.
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{o.RowOf(list, o.Bill) & "btnRemove", "Delete"}})
        Assert.Contains("RA bill deleted successfully!", page)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        Assert.Equal(0, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", o.Wc1)))
    End Sub

    <Fact>
    Public Sub Browse_DeleteAnApprovedBill_IsRefused()
        Dim o As New Org()
        Dim approved = o.SecondBill()
        Dim list = o.Browse()
        ' Deleting the approved bill 2 is refused and the row stays; the page answers with the
        ' budget recovery message.
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{o.RowOf(list, approved) & "btnRemove", "Delete"}})
        Assert.Contains("Issue while Budget Recovery", page)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", approved)))
    End Sub

    <Fact>
    Public Sub Browse_Export_WritesTheListedBillsAsTabSeparatedRows()
        Dim o As New Org()
        ' Ten copies of bill 1 with total 5, then bill 2: twelve bills. They are written after
        ' bill 1, so they get larger numbers.
        For i = 1 To 10
            Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Tot_Amt, Ret_Amt, Exec_By, User_Name) " &
                   "SELECT 1, `Date`, Due_Date, Proj_No, Cont_No, WO_No, 5, 0, Exec_By, User_Name FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)
        Next
        o.SecondBill()
        Dim list = o.Browse()
        Dim sheet = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{C & "btnExport", "Export"}})
        ' Splitting on LF and dropping empty entries means a trailing newline adds no line.
        Dim lines = sheet.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("RA_BillNo" & vbTab & "RABill_SrNo", lines(0))
        Assert.Contains(vbTab & "700" & vbTab, lines(1))
        Assert.Equal(13, lines.Length)
        Assert.Contains(vbTab & "1250" & vbTab, lines(12))
    End Sub

    <Fact>
    Public Sub Browse_GETRAbillNo_ListsTheWorkOrdersBills()
        Dim o As New Org()
        Dim second = o.SecondBill()
        ' Lists every bill of the work order, pending or approved, each with its RA_BillNo
        ' followed by its serial.
        Dim answer = o.Method("RABillBrowse.aspx", "GETRAbillNo", "{""WONO"":" & o.Wo & "}")
        Assert.Contains("""RA_BillNo"":" & o.Bill & ",""RABill_SrNo"":1", answer)
        Assert.Contains("""RA_BillNo"":" & second & ",""RABill_SrNo"":2", answer)
    End Sub

    ''' <summary>The generation page with the work order's unbilled completions loaded (the pickers' hidden fields set).</summary>
    Private Shared Function Loaded(o As Org) As String
        Return o.Post("RABillGeneration.aspx", o.Site.GetPage("RABillGeneration.aspx"), New Dictionary(Of String, String) From {
                      {C & "hdProjNo", CStr(o.ProjNo)}, {C & "hdWONo", CStr(o.Wo)}, {C & "hdWOtype", "1"}, {C & "imgBtnLoadData", "Load"}})
    End Function

    <Fact>
    Public Sub Generation_Load_ShowsTheUnbilledCompletionsWithTheirAmounts()
        Dim o As New Org()
        ' Freeing only the Helper completion makes it the one unbilled completion; Mason stays on
        ' bill 1.
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        Dim page = Loaded(o)
        Assert.Contains(">Helper<", page)
        Assert.DoesNotContain(">Mason<", page)
        ' 20 x 50 at a 50 % stage
        Assert.Matches("lblCurrAmt[^>]*>500<", page)
        Assert.Contains("Gross Amt (Material + Labour)", page)
    End Sub

    <Fact>
    Public Sub Generation_Load_WithNothingUnbilled_ShowsNoCompletion()
        Dim o As New Org()
        ' Both completions still belong to bill 1, so the load finds no line to show.
        Dim page = Loaded(o)
        Assert.DoesNotContain(">Helper<", page)
        Assert.DoesNotContain(">Mason<", page)
    End Sub

    <Fact>
    Public Sub Generation_WebMethods_AnswerFromTheWorkOrder()
        Dim o As New Org()
        Const P As String = "RABillGeneration.aspx"
        ' Gives the work order a state and an employee PF percent for the web methods below to
        ' read.
        Scalar("UPDATE HighriseContracting..WO_Header SET State_Id = 27, PF_Empl_Per = 12 WHERE WO_No = @W", "@W", o.Wo)
        Assert.Contains("""WO_SrNo"":""WO" & o.User.GUID & """", o.Method(P, "GETWONO", "{""ProjNo"":" & o.ProjNo & ",""Cont"":" & o.ContNo & "}"))
        Assert.Contains("""Name"":""Alpha Builders""", o.Method(P, "GETExecutedBy", "{""WONO"":" & o.Wo & "}"))
        Assert.Contains("""PF_Empl_Per"":12.0", o.Method(P, "GETWOAcctAmountPer", "{""WONO"":" & o.Wo & "}"))
        Assert.Contains("""State_Id"":27", o.Method(P, "GetStateIdByWO", "{""hdWONo"":" & o.Wo & "}"))
        Assert.Contains("Running Bill", o.Method(P, "GetRABillType", "{""cat_id"":0}"))
        Assert.Contains("""Use_BudgetLock"":0", o.Method(P, "UseBudgetLock", "{""ProjNo"":" & o.ProjNo & "}"))
        ' No advance voucher exists for this work order, so the balance check answers False.
        Assert.Contains("""Data"":""False""", o.Method(P, "CheckAdvanceBalance", "{""WONo"":" & o.Wo & ",""TDSAmount"":0}"))
        ' With no state-wise registration row the contractor shows as unregistered in red; after a
        ' registered row for state 27 is added, the status carries its number.
        Assert.Contains("""Status"":""Unregistered"",""Color"":""R""", o.Method(P, "GetContractorRegStatus", "{""Ref_Id"":" & o.ContNo & ",""State_Id"":27}"))
        Scalar("INSERT INTO HighrisePurchase..Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Composit, Reg_No) VALUES (@C, 2, 27, 1, 0, 'GST27')", "@C", o.ContNo)
        Assert.Contains("""Status"":""Registered - GST27""", o.Method(P, "GetContractorRegStatus", "{""Ref_Id"":" & o.ContNo & ",""State_Id"":27}"))
        ' One account with a 2 % tax serves as both the TDS and the WCT account, so both answers
        ' read 2.0.
        Dim account = CInt(Scalar("INSERT INTO Accounts..Account (Company_No, Account_Name, Tax_Per) VALUES (1, 'TDS 2%', 2); SELECT MAX(Account_NO) FROM Accounts..Account"))
        Assert.Contains("""TDS_Per"":2.0", o.Method(P, "GetTDSAccountDetails", "{""TDSAC"":" & account & "}"))
        Assert.Contains("""WCT_Per"":2.0", o.Method(P, "GetWCTPercent", "{""WCTACNO"":" & account & "}"))
        Assert.Contains("""Result"":""Success""", o.Method(P, "GetLabourdata", "{""hdWONo"":" & o.Wo & "}"))
    End Sub

    ''' <summary>Save on the loaded page with the work rows ticked and the bill's amounts as the page's script fills them
    ''' (grdConf row A gross, F retention, P net).</summary>
    Private Shared Function Save(o As Org, loadedPage As String, contBillNo As String, Optional button As String = "btnSave", Optional other As String = "0") As String
        Dim f As New Dictionary(Of String, String) From {
            {C & "txtBillDate", "10/12/2026"}, {C & "txtDueDate", "25/12/2026"}, {C & "txtContBillDate", "09/12/2026"},
            {C & "txtSiteInvertDate", "10/12/2026"}, {C & "txtOfficeInvertDate", "11/12/2026"}, {C & "txtContBillNo", contBillNo},
            {C & "txtRemarkDone", "second bill"}, {C & button, "Save"}}
        ' Unchecked checkboxes are simply left out of the form, so only rows posted as "on" are
        ' selected.
        For Each m As Match In Regex.Matches(loadedPage, "name=""([^""]*gvWorkOrder\$ctl\d+\$chkSelect)""")
            f(m.Groups(1).Value) = "on"
        Next
        Dim amounts = Regex.Matches(loadedPage, "name=""([^""]*grdConf\$ctl\d+\$txtAmount)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        f(amounts(0)) = "500"
        f(amounts(4)) = other
        f(amounts(5)) = "0"
        f(amounts(15)) = "500"
        Return o.Post("RABillGeneration.aspx", loadedPage, f)
    End Function

    <Fact>
    Public Sub Generation_Save_WritesTheBillAndPutsTheCompletionOnIt()
        Dim o As New Org()
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        ' Bill 1 already has serial 1 on this work order, so the new bill gets serial 2; the test
        ' looks it up by that serial.
        Dim page = Save(o, Loaded(o), "CB-" & o.User.GUID)
        Assert.Contains("New RA Bill No is 2", page)
        Dim bill = CInt(Scalar("SELECT RA_BillNo FROM HighriseContracting..RABills WHERE WO_No = @W AND RABill_SrNo = 2", "@W", o.Wo))
        ' The freed Helper completion now points at the new bill.
        Assert.Equal(bill, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", o.Wc2)))
        Assert.Equal("CB-" & o.User.GUID, CStr(Scalar("SELECT ContBill_No FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", bill)))
        Assert.Equal(New DateTime(2026, 12, 25), CDate(Scalar("SELECT Due_Date FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", bill)))
    End Sub

    <Fact>
    Public Sub Generation_Save_WithAContractorBillNoAlreadyUsed_IsRefused()
        Dim o As New Org()
        ' Gives bill 1 the contractor bill number the save then reuses, so the save is refused and
        ' the work order keeps one bill.
        Scalar("UPDATE HighriseContracting..RABills SET ContBill_No = 'USED' WHERE RA_BillNo = @B", "@B", o.Bill)
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        Dim page = Save(o, Loaded(o), "USED")
        Assert.Contains("Contractor Bill No already Exist.", page)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE WO_No = @W", "@W", o.Wo)))
    End Sub

    <Fact>
    Public Sub Generation_SaveWithAdvanceBalanceAndNoTDS_AsksFirst_YesSaves()
        Dim o As New Org()
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        ' An approved advance voucher (type 3) of 300 on the work order; with no TDS posted,
        ' saving asks for confirmation before writing anything.
        Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, CVoucher_No, Amount, WO_No, Is_Approved, Proj_no) VALUES (3, NOW(), @C, 'ADV1', 300, @W, 1, @P)",
               "@C", o.ContNo, "@W", o.Wo, "@P", o.ProjNo)
        Dim asked = Save(o, Loaded(o), "")
        ' The confirmation panel is shown: the negative lookahead fails the match if its tag
        ' carries display:none.
        Assert.Matches("id=""ctl00_contentMain_pnlRABill""(?![^>]*display:\s*none)", asked)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE WO_No = @W", "@W", o.Wo)))
        ' Answering on the page that asked posts the same fields with btnYes, and this time bill 2
        ' is written.
        Dim page = Save(o, asked, "", "btnYes")
        Assert.Contains("New RA Bill No is 2", page)
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE WO_No = @W", "@W", o.Wo)))
    End Sub

    ''' <summary>
    ''' Asks for the item-wise summary of one project and work order, with zero for every other
    ''' filter and dates from 2000 to 2100, so any bill's date falls inside.
    ''' </summary>
    Private Shared Function Summary(o As Org, projId As Integer, woNo As Integer) As String
        Return o.Method("RABillBrowse.aspx", "ExcelSummary", "{""PrintSelectedItemWise"":""1"",""ProjId"":""" & projId & """,""TreeID"":"""",""ContNo"":""0"",""LabourNo"":""0"",""WONo"":""" & woNo &
                        """,""RevisionID"":""0"",""RaBillsNo"":""0"",""dtFromDate"":""2000-01-01"",""dtToDate"":""2100-01-01"",""Status"":""0""}")
    End Function

    <Fact>
    Public Sub Browse_ExcelSummary_WritesTheWorkOrdersBillsWorkbook()
        Dim o As New Org()
        o.SecondBill()
        Dim answer = Summary(o, o.ProjNo, o.Wo)
        Assert.Contains("""IsSuccess"":true", answer)
        ' FileNmae is the key as the method spells it; the file name is the part after Temp/.
        Dim file = Regex.Match(answer, """FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Assert.StartsWith("WORABills", file)
        ' The workbook is written under the site's Web/Temp folder, reached from TestBin two
        ' levels up.
        Dim path = IO.Path.Combine(TestBin, "..", "..", "Web", "Temp", file)
        Assert.True(IO.File.Exists(path))
    End Sub

    <Fact>
    Public Sub Browse_ExcelSummary_OfAProjectWithoutBills_SaysNoRecord()
        Dim o As New Org()
        ' A project with no work order or bill, so the summary has no row and answers No Record.
        Dim empty = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm) VALUES (@G, 'Empty'); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", o.User.GUID))
        Dim answer = Summary(o, empty, 0)
        Assert.Contains("""IsSuccess"":false", answer)
        Assert.Contains("""ClientMessage"":""No Record""", answer)
    End Sub

    <Fact>
    Public Sub Browse_WBSFilter_ListsOnlyTheBillsWithWorkOnTheChosenTask()
        Dim o As New Org()
        o.SecondBill()
        ' An image button posts its click point as .x and .y fields, as a browser does; posting
        ' them opens the WBS tree.
        Dim projField As New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(o.ProjNo)}, {C & "imgbtnWBSFilter.x", "1"}, {C & "imgbtnWBSFilter.y", "1"}}
        Dim page = o.Post("RABillBrowse.aspx", o.Site.GetPage("RABillBrowse.aspx"), projField)
        Assert.Contains("Footings", page)
        ' The tree: All (0), Footings (0_0).
        page = o.Post("RABillBrowse.aspx", page, New Dictionary(Of String, String) From {{"__EVENTARGUMENT", "sel|0_0"}}, C & "WBSTreePopUp$tvWBS$tvSyroTec")
        Assert.Matches("lblWBSFilterInfo""[^>]*>Footings", page)
        page = o.Post("RABillBrowse.aspx", page, New Dictionary(Of String, String) From {{C & "imgbtnRefresh", "Show"}})
        ' Only bill 1 has work on Footings, since bill 2 has no completions, so the count is 1 and
        ' the amount 1250.
        Assert.Matches("lblRABillSummaryHeading""[^>]*>1<", page)
        Assert.Matches("lblAmount""[^>]*>1250.00<", page)
    End Sub

    <Fact>
    Public Sub Generation_SitePhotos_WithNoUploads_SaysSo()
        Dim o As New Org()
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        Dim loadedPage = Loaded(o)
        ' PostsInFull confirms the link is not an async postback, so the script alert comes back
        ' in a full page.
        Dim link = SiteClient.PostBackTarget(loadedPage, "lnkViewAttachments")
        Assert.True(SiteClient.PostsInFull(loadedPage, link))
        Dim page = o.Post("RABillGeneration.aspx", loadedPage, New Dictionary(Of String, String), link)
        Assert.Contains("alert('No uploads found!')", page)
    End Sub

    <Fact>
    Public Sub Browse_ExcelSummary_OfOneBill_WritesItsLines()
        Dim o As New Org()
        ' RaBillsNo set to bill 1 switches the summary to that one bill.
        Dim answer = o.Method("RABillBrowse.aspx", "ExcelSummary", "{""PrintSelectedItemWise"":""1"",""ProjId"":""" & o.ProjNo & """,""TreeID"":"""",""ContNo"":""0"",""LabourNo"":""0"",""WONo"":""" & o.Wo &
                              """,""RevisionID"":""0"",""RaBillsNo"":""" & o.Bill & """,""dtFromDate"":""2000-01-01"",""dtToDate"":""2100-01-01"",""Status"":""0""}")
        Assert.Contains("""IsSuccess"":true", answer)
        Assert.Matches("""FileNmae"":""Temp/RABill\d", answer)
        ' One report row per completion of the bill: Mason and Helper give 2.
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABill_Rpt WHERE GUID = @G AND RABill_Id = @B", "@G", o.User.GUID, "@B", o.Bill)))
    End Sub

    <Fact>
    Public Sub Generation_Save_WithTheWorkFlowOn_WritesTheBillsWorkFlowDocumentAndAlerts()
        Dim o As New Org(alertOnBill:=True)
        ' A fresh folder per run; the trailing separator lets the expected file path be built by
        ' plain concatenation.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "rabdocs" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        ' Document type 3 points RA bill documents at that folder, and the workflow flag turns on
        ' document writing when a bill is generated.
        Scalar("INSERT INTO TeldarexAdmin..Document_Path (GUID, DocType_Id, DocType_Name, Default_Location) VALUES (@G, 3, 'RA Bill', @D);" &
               "INSERT INTO HighriseContracting..WorkFlow_Config (GUID, WorkFlow) VALUES (@G, 1)", "@G", o.User.GUID, "@D", dir)
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        Dim page = Save(o, Loaded(o), "WF-" & o.User.GUID)
        Assert.Contains("New RA Bill No is 2", page)
        Dim bill = CInt(Scalar("SELECT RA_BillNo FROM HighriseContracting..RABills WHERE WO_No = @W AND RABill_SrNo = 2", "@W", o.Wo))
        Dim file = dir & "RABILLWorkFlow" & bill & ".pdf"
        Assert.True(IO.File.Exists(file))
        ' The written file is read as text and must name the report it was made from.
        Assert.Contains("RABillNew.rpt", IO.File.ReadAllText(file))
        ' The alert log keeps the bill number as text, so the number is passed as a string.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM AdminTool..Alert_Log WHERE GUID = @G AND Event_Id = 81 AND Ref_Id = @B", "@G", o.User.GUID, "@B", CStr(bill))))
    End Sub

    <Fact>
    Public Sub Browse_DeleteUnderBudgetLock_BooksTheBillsNotesAndOtherAmountToTheBudget()
        Dim o As New Org()
        ' The task behind the Mason completion; the budget head is opened on it.
        Dim task = CInt(Scalar("SELECT d.Task_No FROM HighriseContracting..WO_Detail d JOIN HighriseContracting..Work_Completion w ON w.WODetail_Id = d.WODetail_Id WHERE w.WC_Id = @W", "@W", o.Wc1))
        ' Use_BudgetLock 4 turns the lock on for the project, and a head of 5000, valid for 30
        ' days, is released on the task.
        Dim head = CInt(Scalar("INSERT INTO SyroTec..Budget_Config (ProjNo, Use_BudgetLock) VALUES (@P, 4);" &
                               "INSERT INTO SyroTec..Budget_Header (ProjNo, TaskNo, Released_Budget, ValidTill_Date) VALUES (@P, @T, 5000, CURDATE() + INTERVAL 30 DAY);" &
                               "SELECT MAX(WB_Id) FROM SyroTec..Budget_Header WHERE ProjNo = @P", "@P", o.ProjNo, "@T", task))
        Scalar("UPDATE HighriseContracting..RABills SET Others = 100 WHERE RA_BillNo = @B", "@B", o.Bill)
        ' A debit note (type 1) of 200 attached to bill 1, with one detail line on the Mason
        ' completion, alongside an Others amount of 100.
        Dim note = CInt(Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, CVoucher_No, Amount, WO_No, Is_Approved, RABill_Id, Proj_no) VALUES (1, NOW(), @C, 'DN1', 200, @W, 1, @B, @P);" &
                               "SELECT MAX(CVoucher_Id) FROM HighriseContracting..Cont_Voucher WHERE WO_No = @W", "@C", o.ContNo, "@W", o.Wo, "@B", o.Bill, "@P", o.ProjNo))
        Scalar("INSERT INTO HighriseContracting..CV_Detail (CV_Id, WODetail_Id, Amount, WC_Id) SELECT @N, w.WODetail_Id, 200, w.WC_Id FROM HighriseContracting..Work_Completion w WHERE w.WC_Id = @W", "@N", note, "@W", o.Wc1)
        Dim list = o.Browse()
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{o.RowOf(list, o.Bill) & "btnRemove", "Delete"}})
        Assert.Contains("RA bill deleted successfully!", page)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        ' the debit note's amount and the bill's other amount, each against the task's budget head (notes as Contractor 15, the bill as RABill 16: their ids may be equal)
        Assert.Equal(-200D, CDec(Scalar("SELECT Amount FROM SyroTec..Budget_Consume WHERE WB_Id = @H AND Ref_Id = @N AND Ref_Type = 15", "@H", head, "@N", note)))
        ' Deleting books each amount as a negative consumption: the note's 200 as −200 and the
        ' Others 100 as −100.
        Assert.Equal(-100D, CDec(Scalar("SELECT Amount FROM SyroTec..Budget_Consume WHERE WB_Id = @H AND Ref_Id = @B AND Ref_Type = 16", "@H", head, "@B", o.Bill)))
        ' The note is detached from the deleted bill.
        Assert.Equal(0, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Cont_Voucher WHERE CVoucher_Id = @N", "@N", note)))
    End Sub

    ''' <summary>Budget lock on for the project and a budget head of released for the task of the work completions.</summary>
    Private Shared Function BudgetHead(o As Org, released As Integer) As Integer
        Dim task = CInt(Scalar("SELECT d.Task_No FROM HighriseContracting..WO_Detail d JOIN HighriseContracting..Work_Completion w ON w.WODetail_Id = d.WODetail_Id WHERE w.WC_Id = @W", "@W", o.Wc2))
        Return CInt(Scalar("INSERT INTO SyroTec..Budget_Config (ProjNo, Use_BudgetLock) VALUES (@P, 4);" &
                           "INSERT INTO SyroTec..Budget_Header (ProjNo, TaskNo, Released_Budget, ValidTill_Date) VALUES (@P, @T, @R, CURDATE() + INTERVAL 30 DAY);" &
                           "SELECT MAX(WB_Id) FROM SyroTec..Budget_Header WHERE ProjNo = @P", "@P", o.ProjNo, "@T", task, "@R", released))
    End Function

    <Fact>
    Public Sub Generation_SaveUnderBudgetLock_ConsumesTheOtherAmountFromTheTasksBudget()
        Dim o As New Org()
        Dim head = BudgetHead(o, 5000)
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        ' With 5000 released, saving with Others 50 consumes it from the head as −50, recorded
        ' against the new bill.
        Dim page = Save(o, Loaded(o), "BL-" & o.User.GUID, other:="50")
        Assert.Contains("New RA Bill No is 2", page)
        Dim bill = CInt(Scalar("SELECT RA_BillNo FROM HighriseContracting..RABills WHERE WO_No = @W AND RABill_SrNo = 2", "@W", o.Wo))
        Assert.Equal(-50D, CDec(Scalar("SELECT Amount FROM SyroTec..Budget_Consume WHERE WB_Id = @H AND Ref_Id = @B", "@H", head, "@B", bill)))
    End Sub

    <Fact>
    Public Sub Generation_SaveUnderBudgetLock_BeyondTheReleasedBudget_IsRefused()
        Dim o As New Org()
        Dim head = BudgetHead(o, 20)
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        ' A head of 20 cannot take the Others amount of 50. Refusal writes nothing: the work order
        ' keeps one bill, the Helper completion stays unbilled and the head has no consumption.
        Dim page = Save(o, Loaded(o), "BX-" & o.User.GUID, other:="50")
        Assert.Contains("Insuficient Released Budget", page)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE WO_No = @W", "@W", o.Wo)))
        Assert.Equal(0, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", o.Wc2)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM SyroTec..Budget_Consume WHERE WB_Id = @H", "@H", head)))
    End Sub

    ''' <summary>The fields of a postback the browser makes through the update panel (an async postback: the answer holds
    ''' only the panel, so a hidden field the server sets reaches the browser only from inside it).</summary>
    Private Shared Function InPanel(panel As String, button As String, label As String, ParamArray fields() As String) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String) From {{"ctl00$ScriptManager1", C & panel & "|" & C & button}, {"__ASYNCPOST", "true"}, {C & button, label}}
        For i = 0 To fields.Length - 1 Step 2
            f(C & fields(i)) = fields(i + 1)
        Next
        Return f
    End Function

    <Fact>
    Public Sub Approve_ShowInThePanel_SendsTheBillsContractorBack()
        Dim o As New Org()
        Dim part = o.Post("RABillApprove.aspx", o.Site.GetPage("RABillApprove.aspx"),
                          InPanel("UpPaymentSchedule", "imgbtnRefresh", "Show", "hdProjNo", CStr(o.ProjNo), "hdWONO", CStr(o.Wo), "hdWONORABillNo", CStr(o.Bill)))
        ' A partial answer lists the refreshed panel under its client id.
        Assert.Contains("|updatePanel|ctl00_contentMain_UpPaymentSchedule|", part)
        ' The bill's contractor comes back in hdRef, set on the server inside the panel.
        Assert.Contains("name=""" & C & "hdRef"" value=""" & o.ContNo & """", part)
        ' The filter Show collapsed opens again from its heading, for the next bill.
        Assert.Matches("id=""ctl00_contentMain_pnlFilter"" style=""display:none;""", part)
        Assert.Matches("id=""ctl00_contentMain_pnlFilterHead"" onclick=""var p=document.getElementById\(&#39;ctl00_contentMain_pnlFilter&#39;\)", part)
    End Sub

    <Fact>
    Public Sub Generation_LoadInThePanel_SendsTheWorkOrdersContractorBack()
        Dim o As New Org()
        Scalar("UPDATE HighriseContracting..Work_Completion SET RABill_Id = 0 WHERE WC_Id = @W", "@W", o.Wc2)
        ' The same load as Loaded, but async, so the work order's contractor must come back in
        ' hdContractor inside UpdatePanel1.
        Dim part = o.Post("RABillGeneration.aspx", o.Site.GetPage("RABillGeneration.aspx"),
                          InPanel("UpdatePanel1", "imgBtnLoadData", "Load", "hdProjNo", CStr(o.ProjNo), "hdWONo", CStr(o.Wo), "hdWOtype", "1"))
        Assert.Contains("|updatePanel|ctl00_contentMain_UpdatePanel1|", part)
        Assert.Contains("name=""" & C & "hdContractor"" value=""" & o.ContNo & """", part)
    End Sub

    <Fact>
    Public Sub Report_AChosenContractor_ListsItsWorkOrdersOnTheProject()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        ' Chooses a value in a search popup's dropdown and raises that dropdown's own postback,
        ' returning the page that answers.
        Dim choose = Function(text As String, control As String, value As Integer) o.Post(Page, text,
            New Dictionary(Of String, String) From {{C & control & "$ddlSearchDropDown", CStr(value)}}, C & control & "$ddlSearchDropDown")
        ' Picking the project and then the contractor fills the work order list with this work
        ' order under its serial.
        Dim shown = choose(choose(o.Site.GetPage(Page), "SearchPopupProject", o.ProjNo), "SearchPopContractor", o.ContNo)
        Assert.Contains("<option value=""" & o.Wo & """>WO" & o.User.GUID & "</option>", shown)
    End Sub

End Class
