' Drives AdvanceAndDebit.aspx and advanceanddebitentry.aspx through the running site and checks
' the results both in the returned HTML and in the database. Each test builds its own Org: a fresh
' project, contractor and work order under a new user's GUID, plus approval rights, so tests do
' not see each other's rows. List tests must call Browse before Act, because Act takes the
' checkbox names from the listed page's HTML. Entry tests call Loaded first to add a bank account
' and an approved RA bill and to show the order's figures. They then call Choose to pick a voucher
' type before posting Save, and finally read back the stored amount, its sign and its links
' through Scalar.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Advances, debits and credits: AdvanceAndDebit.aspx through the running site.
Public Class AdvanceTests

    Private Const Page As String = "AdvanceAndDebit.aspx"
    ''' <summary>
    ''' Prefix of the server-side names of the page's controls, so that field keys match the names
    ''' the form actually posts.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project, a contractor and a work order of 10 x 100 with a
    ''' 10 % advance limit, with the approval rights given (debit 281, credit 282, advance 214 by default).</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' ProjNo, ContNo and Wo are fixed once the constructor has inserted the rows, and every
        ''' later helper and query is scoped to them.
        ''' </summary>
        Public ReadOnly ProjNo, ContNo, Wo As Integer

        Public Sub New(Optional rights As Integer() = Nothing)
            Dim g = User.GUID
            ' Each insert is followed by SELECT MAX filtered on this user's GUID (or on the
            ' project), so the id read back is the row just inserted even while other tests add
            ' rows.
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm) VALUES (@G, 'Tower'); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            ' The order is inserted already approved, with Max_Advance_Per 10, and its serial
            ' number is built from the GUID so that it is unique.
            Wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Wo_Date, WOType_Id, Max_Advance_Per, Is_Approved) VALUES (@S, @C, @P, NOW(), 1, 10, 1);" &
                             "SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO" & g, "@C", ContNo, "@P", ProjNo))
            ' The single detail line is 10 at a rate of 100, which makes the order worth 1000.
            ' That is why a 200 debit fits, a 5000 debit exceeds the work balance, and the 10 %
            ' advance limit makes 50 acceptable and 500 too high.
            Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Qty, Original_Qty, Rate, WODetail_Status) VALUES (@W, 10, 10, 100, 2)", "@W", Wo)
            ' If(rights, ...) applies the three default rights only when rights is Nothing.
            ' Passing rights:={} therefore grants nothing, and the noRight cases depend on that.
            For Each r In If(rights, {281, 282, 214})
                Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, @Id, 1)", "@R", User.RoleId, "@P", ProjNo, "@Id", r)
            Next
            ' The user signs in only after the rights rows exist.
            Site = User.SignedIn()
        End Sub

        ''' <summary>A pending voucher of the given kind on the work order, dated today; narration names it in the grid.</summary>
        Public Function Voucher(type As Integer, amount As Double, narration As String, Optional approved As Integer = 0) As Integer
            ' The voucher is dated NOW(), which falls inside the Filter window. Approved defaults
            ' to 0, so unless a test asks otherwise the voucher is pending and can be approved or
            ' deleted.
            Return CInt(Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, CVoucher_No, Amount, Narration, WO_No, Proj_no, Is_Approved) " &
                               "VALUES (@T, NOW(), @C, @N, @A, @Nar, @W, @P, @Ap); SELECT MAX(CVoucher_Id) FROM HighriseContracting..Cont_Voucher WHERE WO_No = @W",
                               "@T", type, "@C", ContNo, "@N", narration, "@A", amount, "@Nar", narration, "@W", Wo, "@P", ProjNo, "@Ap", approved))
        End Function

        Private Function Filter() As Dictionary(Of String, String)
            ' The window runs from five days back to tomorrow in dd/MM/yyyy, so every voucher
            ' inserted today is listed.
            Return New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(ProjNo)}, {C & "txtFromDate", Date.Today.AddDays(-5).ToString("dd/MM/yyyy")},
                                                            {C & "txtToDate", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}}
        End Function

        Public Function Browse() As String
            Dim f = Filter()
            ' Naming imgbtnRefresh among the posted fields is what makes the page treat the post
            ' as a press of Show.
            f(C & "imgbtnRefresh") = "Show"
            Return Site.PostBack(Page, Site.GetPage(Page), f)
        End Function

        ''' <summary>The listed page posted back with the rows whose narration is given ticked and the button pressed.</summary>
        Public Function Act(list As String, button As String, ParamArray narrations() As String) As String
            Dim f = Filter()
            ' The lazy Singleline pattern cuts the page into single table rows even when a row
            ' spans several lines.
            For Each row As Match In Regex.Matches(list, "<tr.*?</tr>", RegexOptions.Singleline)
                ' A row matches only when a narration is the whole text of a cell (">dn-small<"),
                ' so one narration cannot tick another that merely contains it. The row's own
                ' cbSelect name is posted as "on", as a browser does for a ticked box.
                If narrations.Any(Function(n) row.Value.Contains(">" & n & "<")) Then f(Regex.Match(row.Value, "name=""([^""]*cbSelect)""").Groups(1).Value) = "on"
            Next
            ' Only the button's name matters for the postback; "x" is an arbitrary value.
            f(C & button) = "x"
            Return Site.PostBack(Page, list, f)
        End Function

        Public Function Field(id As Integer, column As String) As String
            ' The column name is joined into the SQL text, and every caller passes a fixed column
            ' name. CAST AS CHAR lets the asserts compare strings such as "1".
            Return CStr(Scalar("SELECT CAST(" & column & " AS CHAR) FROM HighriseContracting..Cont_Voucher WHERE CVoucher_Id = @V", "@V", id))
        End Function
    End Class

    <Fact>
    Public Sub BrowseListsTheProjectsVouchers()
        Dim o As New Org()
        o.Voucher(1, 200, "dn-small")
        o.Voucher(2, 300, "cn-one")
        ' A second organisation's voucher checks that the list is limited to the project in
        ' hdProjNo.
        Dim other As New Org()
        other.Voucher(1, 700, "dn-other")
        Dim list = o.Browse()
        Assert.Contains(">dn-small<", list)
        Assert.Contains(">cn-one<", list)
        Assert.Contains("Debit Note", list)
        Assert.Contains("Credit Note", list)
        Assert.DoesNotContain("dn-other", list)
    End Sub

    <Fact>
    Public Sub ApproveChecksTheWorkBalance()
        Dim o As New Org()
        Dim small = o.Voucher(1, 200, "dn-small")
        Dim big = o.Voucher(1, 5000, "dn-big")
        Dim list = o.Browse()
        ' PostsInFull is checked first so that the assertions below run on a full postback of the
        ' page.
        Assert.True(SiteClient.PostsInFull(list, C & "btnUpdateStatus"))
        ' Both rows are ticked in one post: the 200 debit fits within the order's 1000 and is
        ' approved, while the 5000 debit is refused with the work-balance message and stays at 0.
        Dim page = o.Act(list, "btnUpdateStatus", "dn-small", "dn-big")
        Assert.Contains("alert('Record Approve successfully')", page)
        Assert.Equal("1", o.Field(small, "Is_Approved"))
        Assert.Equal(o.User.Name, o.Field(small, "Approved_By"))
        Assert.Equal("0", o.Field(big, "Is_Approved"))
        Assert.Contains("This debit is higher than the work balance amount", page)
    End Sub

    <Fact>
    Public Sub ApproveChecksTheAdvanceLimitAndTheRight()
        Dim o As New Org()
        Dim ok = o.Voucher(3, 50, "adv-ok")
        Dim tooHigh = o.Voucher(3, 500, "adv-high")
        Dim recovery = o.Voucher(4, 10, "adv-rec")
        ' Against the 10 % limit on 1000, the 50 advance passes and the 500 fails. The recovery
        ' (type 4) fails because none of the default rights 281, 282 and 214 covers approving
        ' recoveries.
        Dim page = o.Act(o.Browse(), "btnUpdateStatus", "adv-ok", "adv-high", "adv-rec")
        Assert.Equal("1", o.Field(ok, "Is_Approved"))
        Assert.Equal("0", o.Field(tooHigh, "Is_Approved"))
        Assert.Equal("0", o.Field(recovery, "Is_Approved"))
        Assert.Contains("This Advance is higher or equal to the work order balance amount", page)
        Assert.Contains("You do not have authority to approve Contractor Advance Recovery voucher.", page)
    End Sub

    <Fact>
    Public Sub DeleteMarksPendingVouchersDeleted()
        Dim o As New Org()
        Dim pending = o.Voucher(2, 300, "cn-pending")
        Dim approved = o.Voucher(2, 100, "cn-approved", approved:=1)
        Dim list = o.Browse()
        Assert.True(SiteClient.PostsInFull(list, C & "btnDelete"))
        ' Deleting sets Status to 1 only on the pending voucher. The approved one keeps Status 0
        ' and gets the already-approved message.
        Dim page = o.Act(list, "btnDelete", "cn-pending", "cn-approved")
        Assert.Contains("alert('Record Deleted successfully')", page)
        Assert.Equal("1", o.Field(pending, "Status"))
        Assert.Equal("0", o.Field(approved, "Status"))
        Assert.Contains("Cannot delete this voucher. It is already approved.", page)
    End Sub

    <Fact>
    Public Sub GetDrCrListsTheKindsOfDebitNotes()
        Dim o As New Org()
        Dim debit = o.Site.PostJson(Page & "/GETDRCR", "{""Option_Id"":1}")
        ' The reply carries its data as an escaped string, so it is unescaped and HTML-decoded
        ' before searching for the kind's name.
        Assert.Contains("Penalty", WebUtility.HtmlDecode(Regex.Unescape(debit)))
        Dim recovered = o.Site.PostJson(Page & "/GETDRCR", "{""Option_Id"":4}")
        ' Option 4 has no kinds, so the escaped payload holds an empty Data array.
        Assert.Contains("\""Data\"":[]", recovered)
    End Sub

    <Fact>
    Public Sub PrintOpensTheVoucherReport()
        Dim o As New Org()
        Dim id = o.Voucher(1, 200, "dn-print")
        Dim list = o.Browse()
        Dim row = Regex.Matches(list, "<tr.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().First(Function(m) m.Value.Contains(">dn-print<")).Value
        Dim f As New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(o.ProjNo)}, {C & "txtFromDate", Date.Today.AddDays(-5).ToString("dd/MM/yyyy")},
                                                         {C & "txtToDate", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}, {Regex.Match(row, "name=""([^""]*btnPrintDebit)""").Groups(1).Value, "Print"}}
        ' The redirect URL in the page has its & encoded, so it is decoded before the query string
        ' is compared.
        Dim shown = WebUtility.HtmlDecode(o.Site.PostBack(Page, list, f))
        Assert.Contains("ViewWOBudgetReport.aspx?FileName=Advance&", shown)
        Assert.Contains("&cvoucher_Id=" & id & "&CVoucher_Type=1&ProjId=" & o.ProjNo & "&", shown)
    End Sub

    <Fact>
    Public Sub ExcelWritesTheVouchersWorkbook()
        Dim o As New Org()
        o.Voucher(3, 50, "adv-excel")
        Dim body = "{""ProjId"":""" & o.ProjNo & """,""ContractorID"":""0"",""WONo"":""0"",""dtFromDate"":""" & Date.Today.AddDays(-2).ToString("yyyy-MM-dd") &
                   """,""dtToDate"":""" & Date.Today.AddDays(1).ToString("yyyy-MM-dd") & """,""Pending"":""0"",""Approve"":""0"",""Status"":""0"",""Filter"":""0""}"
        ' Removing the backslashes before quotes turns the escaped payload into plain JSON text,
        ' so the FileNmae pattern can match it.
        Dim result = o.Site.PostJson(Page & "/Excel", body).Replace("\""", """")
        Dim file = Regex.Match(result, """FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Assert.NotEqual("", file)
        ' The workbook is looked for two levels above the test binaries, under Web/Temp, and the
        ' reply is shown if it is missing.
        Assert.True(IO.File.Exists(IO.Path.Combine(TestBin, "..", "..", "Web", "Temp", file)), result)
        ' Filter 7 selects no vouchers, so the same request is expected to answer "No Record".
        Dim none = o.Site.PostJson(Page & "/Excel", body.Replace("""Filter"":""0""", """Filter"":""7""")).Replace("\""", """")
        Assert.Contains("No Record", none)
    End Sub

    ' advanceanddebitentry.aspx

    Private Const Entry As String = "advanceanddebitentry.aspx"

    ''' <summary>The work order's position loaded (the pickers' hidden fields set, Show pressed), with the project's
    ''' company holding the account Bank and an approved RA bill of 800 on the order, whose advance limit is 90%.</summary>
    Private Shared Function Loaded(o As Org, ByRef bank As Integer, ByRef bill As Integer) As String
        ' The user's GUID is reused as the project's company number, so the account inserted for
        ' that company is offered on this project's pages.
        Dim company = o.User.GUID
        Scalar("UPDATE SyroTec..Project SET Company_No = @C WHERE Projno = @P", "@C", company, "@P", o.ProjNo)
        bank = CInt(Scalar("INSERT INTO Accounts..Account (Company_No, Account_Name) VALUES (@C, 'Bank'); SELECT MAX(Account_NO) FROM Accounts..Account WHERE Company_No = @C", "@C", company))
        ' The limit is raised to 90 % for the entry tests, and the approved RA bill of 800 gives
        ' the billed and RA-bill balance figures.
        Scalar("UPDATE HighriseContracting..WO_Header SET Max_Advance_Per = 90 WHERE WO_No = @W", "@W", o.Wo)
        bill = CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, Proj_No, Cont_No, WO_No, Tot_Amt, Is_Approved) VALUES (1, @P, @C, @W, 800, 1);" &
                           "SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W", "@P", o.ProjNo, "@C", o.ContNo, "@W", o.Wo))
        ' The hidden picker fields are posted together with Show, so the page loads this work
        ' order's position without going through the pickers.
        Return o.Site.PostBack(Entry, o.Site.GetPage(Entry), EntryFields(o, New Dictionary(Of String, String) From {{C & "imgbtnRefresh", "Show"}}))
    End Function

    ''' <summary>
    ''' The three picker fields are always posted, and entries in more are applied afterwards, so
    ''' they can add fields or override them.
    ''' </summary>
    Private Shared Function EntryFields(o As Org, more As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(o.ProjNo)}, {C & "hdContractor", CStr(o.ContNo)}, {C & "hdWONo", CStr(o.Wo)}}
        For Each m In more
            f(m.Key) = m.Value
        Next
        Return f
    End Function

    ''' <summary>The voucher type chosen (the list posts back).</summary>
    Private Shared Function Choose(o As Org, shown As String, type As Integer) As String
        ' The last argument names ddlFilter as the control that caused the postback, which is how
        ' the page sees a changed dropdown.
        Return o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", CStr(type)}}), C & "ddlFilter")
    End Function

    Private Shared Function Label(pageText As String, id As String) As String
        ' The label is found by an id ending in the given name, and its text up to the next tag is
        ' returned. If no element matches, the failed Match yields an empty string.
        Return Regex.Match(pageText, "id=""[^""]*" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    <Fact>
    Public Sub EntryLoadsTheWorkOrdersPosition()
        Dim o As New Org()
        o.Voucher(3, 30, "adv-taken", approved:=1)
        Dim bank, bill As Integer
        Dim shown = Loaded(o, bank, bill)
        ' The 1000 is the order line's 10 x 100, and 30 is the approved advance inserted above.
        Assert.Equal("1000", Label(shown, "Lbl_WoLabAmt"))
        Assert.Equal("30", Label(shown, "Lbl_AdvBal"))
        Assert.Equal("70.00", Label(shown, "Lbl_MaxAdv"))
        Assert.Equal("800.00", Label(shown, "lbl_BilledAmount_wo"))
        ' The approved 30 advance is offered for recovery, with its narration and amount in the
        ' option text.
        Assert.Contains(">Adv.adv-taken.Rs.30.00<", Choose(o, shown, 4))
        Assert.Contains("setExecBy();", shown)
        Assert.Contains("<option value=""" & bank & """>Bank</option>", Choose(o, shown, 3))
        ' Pressing New on a fresh page must load the same order figures as Show.
        Dim fresh = o.Site.PostBack(Entry, o.Site.GetPage(Entry), EntryFields(o, New Dictionary(Of String, String) From {{C & "imgbtnNew", "New"}}))
        Assert.Equal("1000", Label(fresh, "Lbl_WoLabAmt"))
        Assert.Equal("70.00", Label(fresh, "Lbl_MaxAdv"))
    End Sub

    <Fact>
    Public Sub EntryPaymentReleaseShowsTheRABillsBalance()
        Dim o As New Org()
        Dim bank, bill As Integer
        Dim shown = Loaded(o, bank, bill)
        shown = Choose(o, shown, 7)
        ' The bill is offered under its serial number 1. With nothing released yet, its balance
        ' equals the 800 billed.
        Assert.Contains("<option value=""" & bill & """>1</option>", shown)
        shown = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "7"}, {C & "ddlRabill", CStr(bill)}}), C & "ddlRabill")
        Assert.Equal("800.00", Label(shown, "lbl_BilledAmount_ra"))
        Assert.Equal("800.00", Label(shown, "lbl_BalBillAmt_ra"))
    End Sub

    <Fact>
    Public Sub EntrySavesADebitNoteAndRefusesOneAboveTheBalance()
        Dim o As New Org()
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 1)
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "1"}, {C & "ddlDebitCreditType", "2"},
                                                                                                       {C & "Txt_Amt", "200"}, {C & "Txt_Nar", "penalty-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!! Voucher No is ", saved)
        ' The 200 entered for a debit is stored as -200. The narration carries the work-order
        ' number so the query finds only this test's row.
        Assert.Equal("-200", CStr(Scalar("SELECT CAST(Amount AS CHAR) FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 1 AND DrCrType_Id = 2", "@N", "penalty-" & o.Wo)))
        Dim refused = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "1"}, {C & "Txt_Amt", "5000"}, {C & "Txt_Nar", "big-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("This debit is higher than the work balance amount", refused)
        ' A count of zero shows that the refused debit was not saved at all.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Cont_Voucher WHERE Narration = @N", "@N", "big-" & o.Wo)))
    End Sub

    <Fact>
    Public Sub EntrySavesAnAdvanceOnlyWithTheRightAndWithinTheLimit()
        ' Only right 213 is granted, so this user can add advances.
        Dim o As New Org(rights:={213})
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 3)
        Dim tooHigh = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "3"}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "150"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("This Advance should less than maximum allowed advance.", tooHigh)
        ' An amount of 60 is accepted where 150 was refused, and the chosen bank account is stored
        ' on the voucher.
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "3"}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "60"}, {C & "Txt_Nar", "adv-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!!", saved)
        Assert.Equal(bank, CInt(Scalar("SELECT Bank_Acc_No FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 3 AND Amount = 60", "@N", "adv-" & o.Wo)))
        ' rights:={} grants nothing, so the same save is refused for lack of authority.
        Dim noRight As New Org(rights:={})
        Dim shown2 = Choose(noRight, Loaded(noRight, bank, bill), 3)
        Dim refused = noRight.Site.PostBack(Entry, shown2, EntryFields(noRight, New Dictionary(Of String, String) From {{C & "ddlFilter", "3"}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "10"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("You do not have authority to add Contractor Advance voucher.", refused)
    End Sub

    <Fact>
    Public Sub EntryWebMethodsAnswerForTheProject()
        Dim o As New Org()
        Dim bank, bill As Integer
        Loaded(o, bank, bill)
        Dim supp = CInt(Scalar("INSERT INTO HighrisePurchase..Supplier (GUID, suppnm) VALUES (@G, 'Cement Co'); SELECT MAX(suppno) FROM HighrisePurchase..Supplier WHERE GUID = @G", "@G", o.User.GUID))
        Scalar("INSERT INTO HighriseContracting..Cont_Registered_Suppliers (Cont_No, Supp_No, Status) VALUES (@C, @S, 1)", "@C", o.ContNo, "@S", supp)
        Assert.Contains("Bank", o.Site.PostJson(Entry & "/GetAccountDetails", "{""ProjNo"":" & o.ProjNo & "}"))
        Assert.Contains("\""ra_Billno\"":" & bill, o.Site.PostJson(Entry & "/GetApproveRAbill", "{""ProjNo"":" & o.ProjNo & "}"))
        Assert.Contains("\""Data\"":1", o.Site.PostJson(Entry & "/GetWOtypeId", "{""WONO"":" & o.Wo & "}"))
        Assert.Contains("Cement Co", o.Site.PostJson(Entry & "/GEtREgisterSupplier", "{""ContNo"":" & o.ContNo & "}"))
    End Sub

    <Fact>
    Public Sub EntrySavesARecoveryAgainstTheChosenAdvance()
        Dim o As New Org()
        Dim adv = o.Voucher(3, 30, "adv-rec-" & o.User.GUID, approved:=1)
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 4)
        ' Recovering 50 against an advance of 30 exceeds its balance and is refused. Recovering 10
        ' is saved as -10 with Ref_Id pointing at the advance.
        Dim tooMuch = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "4"}, {C & "ddladvanceTaken", CStr(adv)}, {C & "Txt_Amt", "50"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Advance Recover Amount is greater than Balance Amount", tooMuch)
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "4"}, {C & "ddladvanceTaken", CStr(adv)}, {C & "Txt_Amt", "10"}, {C & "Txt_Nar", "rec-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!!", saved)
        Assert.Equal(adv, CInt(Scalar("SELECT Ref_Id FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 4 AND Amount = -10", "@N", "rec-" & o.Wo)))
    End Sub

    <Fact>
    Public Sub EntrySavesAPaymentReleaseWithinTheBillsBalance()
        Dim o As New Org(rights:={215})
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 7)
        shown = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "7"}, {C & "ddlRabill", CStr(bill)}}), C & "ddlRabill")
        ' 900 is more than the 800 billed and is refused. 300 is saved as -300, linked to the bill
        ' through RABill_Id.
        Dim tooMuch = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "7"}, {C & "ddlRabill", CStr(bill)}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "900"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Amount Realease Can not greater than billed Amount", tooMuch)
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "7"}, {C & "ddlRabill", CStr(bill)}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "300"}, {C & "Txt_Nar", "pra-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!!", saved)
        Assert.Equal(bill, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 7 AND Amount = -300", "@N", "pra-" & o.Wo)))
        Dim noRight As New Org(rights:={})
        Dim refused = noRight.Site.PostBack(Entry, Choose(noRight, Loaded(noRight, bank, bill), 7), EntryFields(noRight, New Dictionary(Of String, String) From {{C & "ddlFilter", "7"}, {C & "Txt_Amt", "10"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("You do not have right to add Payment Release Advice voucher.", refused)
    End Sub

    <Fact>
    Public Sub EntrySavesAnInvoiceWithItsLine()
        Dim o As New Org()
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 16)
        ' Choosing type 16 brings in the SAC code field, which an invoice needs for its detail
        ' line.
        Assert.Contains("txtSacCode", shown)
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "16"}, {C & "Txt_Amt", "400"}, {C & "txtSacCode", "995411"}, {C & "Txt_Nar", "inv-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!!", saved)
        Dim id = CInt(Scalar("SELECT CVoucher_Id FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 16 AND Amount = -400", "@N", "inv-" & o.Wo))
        ' The saved invoice gets a CV_Detail line of the same -400 carrying the SAC code.
        Assert.Equal("995411", CStr(Scalar("SELECT HSNSAC_Code FROM HighriseContracting..CV_Detail WHERE CV_Id = @V AND Amount = -400", "@V", id)))
    End Sub

    <Fact>
    Public Sub EntrySavesAMaterialAdvanceToTheSupplierAndRefusesAnUnretainedRelease()
        Dim o As New Org()
        Dim bank, bill As Integer
        Dim shown = Choose(o, Loaded(o, bank, bill), 13)
        ' The hidden hdExecby value is stored as Executed_By on the material advance.
        Dim saved = o.Site.PostBack(Entry, shown, EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "13"}, {C & "hdExecby", "77"}, {C & "Txt_Amt", "120"}, {C & "Txt_Nar", "mat-" & o.Wo}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Record Saved Successfully!!!", saved)
        Assert.Equal(77, CInt(Scalar("SELECT Executed_By FROM HighriseContracting..Cont_Voucher WHERE Narration = @N AND CVoucher_Type = 13", "@N", "mat-" & o.Wo)))
        ' No retention is held on this order, so releasing even 10 is refused.
        Dim release = o.Site.PostBack(Entry, Choose(o, shown, 5), EntryFields(o, New Dictionary(Of String, String) From {{C & "ddlFilter", "5"}, {C & "ddlBank", CStr(bank)}, {C & "Txt_Amt", "10"}, {C & "imgbtnSave", "Save"}}))
        Assert.Contains("Cannot release more retention than balance retention", release)
    End Sub

End Class
